' Stand-in for Word (Microsoft.Office.Interop.Word) and Office (Microsoft.Office.Core): members that the
' text clean-ups, super paste, object removal and name cards call, on the same text model.
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.Word

    Partial Public Class Shape
        ''' <summary>Turns the shape by increment degrees, kept within 0-360.</summary>
        Public Sub IncrementRotation(ByVal Increment As Single)
            Rotation = ((Rotation + Increment) Mod 360 + 360) Mod 360
            doc.Saved = False
        End Sub

        Public ReadOnly Property TextFrame2 As TextFrame2
            Get
                Return New TextFrame2(TextFrame.TextRange)
            End Get
        End Property
    End Class

    Partial Public Class Options
        Public Property UseCharacterUnit As Boolean = True
    End Class

    Partial Public Class PageSetup
        Public ReadOnly Property LineNumbering As New LineNumbering
        Public Property FirstPageTray As WdPaperTray = WdPaperTray.wdPrinterDefaultBin
        Public Property OtherPagesTray As WdPaperTray = WdPaperTray.wdPrinterDefaultBin
        Public Property SuppressEndnotes As Integer
        Public Property TwoPagesOnOne As Boolean
        Public Property BookFoldPrinting As Boolean
        Public Property BookFoldRevPrinting As Boolean
        Public Property BookFoldPrintingSheets As Integer = 1
    End Class

    Partial Public Class LineNumbering
        Public Property Active As Integer
    End Class


    Partial Public Class ColorFormat
        Public Property Brightness As Single
            Get
                Return GetV("Brightness", 0!)
            End Get
            Set(ByVal value As Single)
                SetV("Brightness", value)
            End Set
        End Property
    End Class

    Public Enum WdPasteDataType
        wdPasteEnhancedMetafile = 9
    End Enum

End Namespace

Namespace Microsoft.Office.Core

    ''' <summary>The text of a shape as Office's text frame sees it.</summary>
    Partial Public Class TextFrame2
        Private ReadOnly r As Microsoft.Office.Interop.Word.Range

        Friend Sub New(ByVal text As Microsoft.Office.Interop.Word.Range)
            r = text
        End Sub

        Public ReadOnly Property HasText As MsoTriState
            Get
                Return If(r.Text.TrimEnd(ChrW(13)) <> "", MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Get
        End Property

        Public ReadOnly Property TextRange As TextRange2
            Get
                Return New TextRange2(r.Text)
            End Get
        End Property
    End Class

    Partial Public Class TextRange2
        Friend Sub New(ByVal s As String)
            Text = s
        End Sub

        Public ReadOnly Property Text As String

        ''' <summary>The text without the spaces and marks around it.</summary>
        Public ReadOnly Property TrimText As TextRange2
            Get
                Return New TextRange2(Text.Trim())
            End Get
        End Property
    End Class

End Namespace
