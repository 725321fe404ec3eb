Imports System.Windows.Forms
Imports WordHost
Imports Word = Microsoft.Office.Interop.Word

' The add-in keeps its ribbon and settings in shared state, as in Word: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Starts Word's stand-in on a document and the add-in in it, as the host example does.</summary>
Public Class Session
    Implements IDisposable

    Public ReadOnly App As New Word.Application
    Public ReadOnly Host As RibbonHost
    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "melvavan-" & Guid.NewGuid().ToString("N"))

    ''' <summary>A document holding the text (paragraphs split at vbCr), saved as doc.docx in a new folder.</summary>
    Public Sub New(Optional ByVal text As String = "", Optional ByVal save As Boolean = True)
        ' Each test starts as a new user: none of the add-in's settings or registration is stored.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\melvavan", False)
        IO.Directory.CreateDirectory(Folder)
        Dim d As Word.Document = App.Documents.Add()
        If text <> "" Then d.Content.Text = text
        If save Then d.SaveAs2(IO.Path.Combine(Folder, "doc.docx"))
        Host = New RibbonHost(App)
    End Sub

    Public ReadOnly Property Doc As Word.Document
        Get
            Return App.ActiveDocument
        End Get
    End Property

    ''' <summary>The document's text without the final paragraph mark.</summary>
    Public ReadOnly Property Text As String
        Get
            Return Doc.Content.Text.TrimEnd(ChrW(13))
        End Get
    End Property

    Public Function Path(ByVal name As String) As String
        Return IO.Path.Combine(Folder, name)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            IO.Directory.Delete(Folder, True)
        Catch ex As Exception
        End Try
    End Sub
End Class

''' <summary>
''' Answers the dialogs a job opens, in order, as a user would: a string clicks the button of that
''' text (Yes, OK, No, Cancel...) or, on a box with a text field, types it and clicks OK; an action
''' fills a form of the add-in's. Dialogs left unanswered are cancelled.
''' </summary>
Public Class Answers
    Implements IDisposable

    Private ReadOnly pending As New Queue(Of Object)
    Private ReadOnly timer As New Timer With {.Interval = 60}
    Private ReadOnly seen As New HashSet(Of Form)
    Public ReadOnly Shown As New List(Of String)

    Public Sub New(ParamArray script() As Object)
        For Each s As Object In script
            pending.Enqueue(s)
        Next
        AddHandler timer.Tick, AddressOf Tick
        timer.Start()
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Modal OrElse Not f.Visible OrElse seen.Contains(f) Then Continue For
            seen.Add(f)
            Shown.Add(f.Text & ": " & String.Join(" | ", f.Controls.Cast(Of Control)().Select(Function(c) c.Text)))
            Dim answer As Object = If(pending.Count > 0, pending.Dequeue(), "Cancel")
            ' The answer runs once this tick is over, so a dialog it opens gets answered in turn.
            f.BeginInvoke(New Action(Sub() Reply(f, answer)))
        Next
    End Sub

    Private Shared Sub Reply(ByVal f As Form, ByVal answer As Object)
        If TypeOf answer Is [Delegate] Then
            CType(answer, [Delegate]).DynamicInvoke(f)
            Return
        End If
        Dim text As String = CStr(answer)
        Dim buttons As List(Of Button) = All(f).OfType(Of Button)().ToList()
        Dim b As Button = buttons.FirstOrDefault(Function(x) x.Text.Replace("&", "") = text)
        If b Is Nothing Then
            Dim box As TextBox = All(f).OfType(Of TextBox)().FirstOrDefault()
            If box IsNot Nothing Then box.Text = text
            b = buttons.FirstOrDefault(Function(x) x.Text.Replace("&", "") = "OK")
        End If
        If b IsNot Nothing Then b.PerformClick() Else f.Close()
    End Sub

    Public Shared Function All(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(All(x)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Stop()
        timer.Dispose()
    End Sub
End Class

''' <summary>Finds the controls of the add-in's forms by name, for every test class.</summary>
Public Module FormControls
    ''' <summary>The control of that name anywhere within f.</summary>
    Public Function Ctl(Of T As Control)(ByVal f As Control, ByVal name As String) As T
        Return CType(Answers.All(f).First(Function(c) c.Name = name), T)
    End Function
End Module
