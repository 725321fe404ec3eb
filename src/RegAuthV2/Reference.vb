' Describes in .NET types what the registration service sends and receives, so that XmlSerializer
' can map its messages and asynchronous calls can report back. The three data classes are filled
' element by element from the service's XML. Each asynchronous call pairs a handler delegate with
' an arguments class that wraps the object array the call answers with, together with its error
' and cancel state. Reading Result first rethrows a failed or cancelled call, and only then casts
' the element at a fixed index of that array.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

'The generated reference part of the RegAuthV2 web-service client: the data classes the service
'exchanges, the completed-event arguments of each asynchronous call and their delegates.
Namespace RegAuthV2

    ''' <summary>
    ''' The XML namespace must match the service's own, or the elements do not bind and every
    ''' property stays Nothing. GetUserInfoCompletedEventArgs hands back an instance of this class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.225"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://authws.prideto.example/")>  _
    Public Class UserRegInfo

        ''' <summary>
        ''' Each property maps to an element of the same name. A name that differs, even only in
        ''' case, leaves that property Nothing instead of raising an error.
        ''' </summary>
        Public Property FirstName() As String
        Public Property LastName() As String
        Public Property Province() As String
        Public Property City() As String
        Public Property Tel() As String
        Public Property Email() As String
    End Class

    ''' <summary>
    ''' One update record: the GetUpdateNoteRecord call returns an array of these, and
    ''' GetUpdateState returns a single one.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.225"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://authws.prideto.example/")>  _
    Public Class UpdateNoteItem

        ''' <summary>
        ''' Kept as text, so no numeric ordering of versions applies here.
        ''' </summary>
        Public Property UpdateVersion() As String
        ''' <summary>
        ''' An absent element leaves 0, while a non-numeric value makes deserialisation of the whole
        ''' answer fail.
        ''' </summary>
        Public Property UpdateFlag() As Integer
        ''' <summary>
        ''' The URL and note properties come in pairs by suffix, and each URL belongs with the note
        ''' that has the same suffix.
        ''' </summary>
        Public Property UpdateUrlCHS() As String
        Public Property UpdateUrlCHT() As String
        Public Property NoteCHS() As String
        Public Property NoteCHT() As String
    End Class

    ''' <summary>
    ''' With no members, any child elements are skipped when reading, so a record carries no data
    ''' and only the length of the returned array tells anything.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.225"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://authws.prideto.example/")>  _
    Public Class ActivatedRecord
    End Class

    ''' <summary>
    ''' Each handler delegate of this kind receives the client object as sender and the matching
    ''' arguments class, which it must read before the call's result is known.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub RegUpdateInfoV3CompletedEventHandler(ByVal sender As Object, ByVal e As RegUpdateInfoV3CompletedEventArgs)

    ''' <summary>
    ''' The attributes keep the debugger stepping over these members and open the class in code view
    ''' rather than in a designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RegUpdateInfoV3CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the caller's array itself, so a later change to that array shows through Result.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend, so only code in this assembly creates these arguments. The error and cancel flag
        ''' go to the base class, where Result checks them.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' Throws TargetInvocationException wrapping the error when the call failed, and
                ' InvalidOperationException when it was cancelled, so Result never returns a value
                ' from a failed call.
                Me.RaiseExceptionIfNecessary
                ' A missing element gives Nothing, which a handler must test before using the
                ' string.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub RegUpdateInfoV2CompletedEventHandler(ByVal sender As Object, ByVal e As RegUpdateInfoV2CompletedEventArgs)

    ''' <summary>
    ''' Serves the asynchronous form of RegUpdateInfoV2, the call that Register.SetRegInfo makes
    ''' synchronously.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RegUpdateInfoV2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Unlike SetRegInfo, nothing here treats a short answer as a refusal; the raw
                ' string is returned as it came.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub RegUpdateInfoNoInfoV2CompletedEventHandler(ByVal sender As Object, ByVal e As RegUpdateInfoNoInfoV2CompletedEventArgs)

    ''' <summary>
    ''' Same shape as the other string-returning arguments: one result at index 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RegUpdateInfoNoInfoV2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Reading results(0) needs a non-empty array, and an empty one throws
                ' IndexOutOfRangeException after the error check passes.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub RegUpdateInfoNoInfoV3CompletedEventHandler(ByVal sender As Object, ByVal e As RegUpdateInfoNoInfoV3CompletedEventArgs)

    ''' <summary>
    ''' The V3 counterpart of the call above, with the same single string result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RegUpdateInfoNoInfoV3CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Converts with CType, so any value the array holds that cannot become a String
                ' throws InvalidCastException here.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub SetUpdateLogV2CompletedEventHandler(ByVal sender As Object, ByVal e As SetUpdateLogV2CompletedEventArgs)

    ''' <summary>
    ''' Reports the outcome of an update-log call as a single Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SetUpdateLogV2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing element converts to False, so a missing value reads the same as a
                ' refusal.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub SetUpdateLogV3CompletedEventHandler(ByVal sender As Object, ByVal e As SetUpdateLogV3CompletedEventArgs)

    ''' <summary>
    ''' The V3 counterpart of the update-log arguments, with the same Boolean result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SetUpdateLogV3CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' As with V2, False here cannot tell a refusal from an absent value.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub RegAuthCompletedEventHandler(ByVal sender As Object, ByVal e As RegAuthCompletedEventArgs)

    ''' <summary>
    ''' The only arguments in this namespace besides RegAuthV3 with two results: a number and a
    ''' string returned through a parameter of the call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RegAuthCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' The call's return value sits at index 0, so a Nothing element becomes 0.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property

        ''' <summary>
        ''' Index 1 holds the second value the call hands back. Each getter runs the error check on
        ''' its own, so either one throws for a failed call, and this one needs an array of at least
        ''' two elements.
        ''' </summary>
        Public ReadOnly Property RtnString() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub RegAuthV3CompletedEventHandler(ByVal sender As Object, ByVal e As RegAuthV3CompletedEventArgs)

    ''' <summary>
    ''' Same layout as RegAuthCompletedEventArgs: a number at index 0 and a string at index 1.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RegAuthV3CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing element becomes 0, so 0 cannot be told apart from an absent value.
                Return CType(Me.results(0),Integer)
            End Get
        End Property

        Public ReadOnly Property RtnString() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns Nothing when the second element is Nothing.
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub RegQueryCompletedEventHandler(ByVal sender As Object, ByVal e As RegQueryCompletedEventArgs)

    ''' <summary>
    ''' Asynchronous form of RegQuery, the call that Register.GetActNums makes synchronously.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RegQueryCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' GetActNums turns exceptions into -1; here a failure instead throws when Result
                ' is read.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetUserInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserInfoCompletedEventArgs)

    ''' <summary>
    ''' Carries one UserRegInfo object as a whole.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetUserInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As UserRegInfo
            Get
                Me.RaiseExceptionIfNecessary
                ' Gives Nothing when the service sends no user, so its properties must not be read
                ' unchecked.
                Return CType(Me.results(0),UserRegInfo)
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetServiceDateCompletedEventHandler(ByVal sender As Object, ByVal e As GetServiceDateCompletedEventArgs)

    ''' <summary>
    ''' Carries the service's date as a single value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetServiceDateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Date
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing element converts to Date.MinValue rather than throwing.
                Return CType(Me.results(0),Date)
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub DeleteUserLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteUserLicenseCompletedEventArgs)

    ''' <summary>
    ''' Reports as a single Boolean whether the service removed the licence.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DeleteUserLicenseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' As with the other Boolean results, a Nothing element reads as False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetActivatedRecordCompletedEventHandler(ByVal sender As Object, ByVal e As GetActivatedRecordCompletedEventArgs)

    ''' <summary>
    ''' Carries an array of ActivatedRecord, whose length is the only information it holds.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetActivatedRecordCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As ActivatedRecord()
            Get
                Me.RaiseExceptionIfNecessary
                ' The array can be Nothing or empty, so check it before taking its length or
                ' indexing it.
                Return CType(Me.results(0),ActivatedRecord())
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetUpdateNoteRecordCompletedEventHandler(ByVal sender As Object, ByVal e As GetUpdateNoteRecordCompletedEventArgs)

    ''' <summary>
    ''' Carries every update record the service returns, as an array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetUpdateNoteRecordCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As UpdateNoteItem()
            Get
                Me.RaiseExceptionIfNecessary
                ' Casts the whole array at once, so an element of another type makes the cast
                ' fail.
                Return CType(Me.results(0),UpdateNoteItem())
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetUpdateStateCompletedEventHandler(ByVal sender As Object, ByVal e As GetUpdateStateCompletedEventArgs)

    ''' <summary>
    ''' Carries the single update record of GetUpdateState.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetUpdateStateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As UpdateNoteItem
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing when the service sends no record, so a handler must test for it before
                ' reading UpdateVersion or UpdateFlag.
                Return CType(Me.results(0),UpdateNoteItem)
            End Get
        End Property
    End Class

End Namespace
