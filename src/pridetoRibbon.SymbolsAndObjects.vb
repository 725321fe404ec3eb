Imports System.Text.RegularExpressions
Imports Microsoft.Office.Core
Imports Office = Microsoft.Office.Core
Imports System.Windows.Forms
Imports Word = Microsoft.Office.Interop.Word
Imports System.Drawing
Imports System.Runtime.InteropServices

Imports System.Management
Imports System.Linq

Imports Microsoft.VisualBasic
Partial Public Class pridetoRibbon
    Implements Microsoft.Office.Core.IRibbonExtensibility


   

    '***********************************************************************************
    Dim ofrmTrimSpace As frmTrimSpace
    Dim sType As String
    Dim sTag As String


#Region "Định dạng"


    

   
    ''' <summary>
    ''' Shows the separator dialog and returns on Cancel before the undo record is opened. Otherwise
    ''' it builds a numeric format string and rewrites numbers in the selection. Table cells are
    ''' tried first, and the whole selected text is used as the fallback. All edits sit inside one
    ''' custom undo record.
    ''' </summary>
    Public Sub btnAddCurrencySymbol_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        If (Not (CommonFunctions.GetUserAuthLevel() > 0)) Then Exit Sub
        Dim frm As New frmCurrencySymbol()
        If frm.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Return

        Dim uRecord As Word.UndoRecord = Globals.ThisAddIn.Application.UndoRecord
        uRecord.StartCustomRecord(Globals.ThisAddIn.GetMsgTitle())
        With Globals.ThisAddIn.Application

            Dim R As Word.Range = .Selection.Range
            Dim bSpThousands As Boolean = frm.SpThousands
            Dim bSpDecimal As Boolean = frm.SpDecimal
            Dim iDecimalSpace As Integer = frm.DecimalSpace
            Dim strLastDec As String

            ' Example: thousands and decimal separators both on with DecimalSpace 2 give
            ' "#,##0.00", so 1234.5 becomes "1,234.50". With both off the format is "#0".
            If bSpDecimal Then
                strLastDec = New String("0"c, iDecimalSpace)
            Else
                strLastDec = ""
            End If

            Dim sFormat As String

            If bSpThousands Then
                sFormat = "#,##0"
            Else
                sFormat = "#0"
            End If

            If strLastDec.Length > 0 Then
                sFormat = sFormat & "." & strLastDec
            End If

            'In tables
            Try


                ' Any exception while enumerating or editing cells, such as a selection outside a
                ' table, sends control to the plain-text path in the Catch.
                For Each c As Word.Cell In R.Cells

                    ' Cell text ends with the end-of-cell pair Chr(13) Chr(7), so cells holding
                    ' only that marker are skipped.
                    If c.Range.Text.Replace(Chr(13) & Chr(7), "").Length > 0 Then

                        ' Drops the two marker characters so that writing the text back does not
                        ' duplicate them.
                        Dim s As String = c.Range.Text.Substring(0, c.Range.Text.Length - 2)
                        ' Matches runs of digits, '.', '(', ')' and ','. Only runs that IsNumeric
                        ' accepts are reformatted.
                        Dim numberPattern As Regex = New Regex("[0123456789.(),]+")
                        Dim mc As MatchCollection = numberPattern.Matches(s)
                        Dim bReplace As Boolean = False
                        For Each cas As Match In mc
                            If IsNumeric(cas.Value) Then
                                bReplace = True
                                Dim rp As String = Format(CDec(cas.Value), sFormat)
                                ' String.Replace rewrites every occurrence of the matched text in
                                ' the cell, not just this match.
                                s = s.Replace(cas.Value, rp)
                            End If
                        Next


                        ' The cell is rewritten only when some match was replaced, so unchanged
                        ' cells keep their content as is.
                        If bReplace Then
                            c.Range.Text = s
                        End If

                    End If
                Next
            Catch ex As Exception

                'Full text
                Try

                    ' Runs only when the selection has text. Errors here are swallowed, so the
                    ' undo record still closes.
                    If Len(R.Text) > 0 Then

                        Dim index As Integer
                        index = .Selection.Characters.Count

                        Dim CurencySymbol As String
                        Select Case Asc(.Selection.Characters(index).Text)

                            Case 13
                                CurencySymbol = Chr(163)
                            Case 11
                                CurencySymbol = Chr(36)
                            Case Else
                                CurencySymbol = ""
                        End Select
                        Dim s As String = R.Text
                        Dim numberPattern As Regex = New Regex("[0123456789.(),]+")
                        Dim mc As MatchCollection = numberPattern.Matches(s)
                        For Each c As Match In mc
                            If IsNumeric(c.Value) Then
                                Dim rp As String = Format(CDec(c.Value), sFormat)
                                s = s.Replace(c.Value, rp)
                            End If
                        Next
                        ' The whole range text is replaced by the rebuilt string, even when no
                        ' match changed.
                        R.Text = s
                    End If
                Catch exp As Exception

                End Try

            End Try


        End With
        ' Closing the record lets the user undo the whole reformatting as one step.
        uRecord.EndCustomRecord()
    End Sub
#End Region


#Region "Word Symbol Fonts"


    ''' <summary>
    ''' Parses the gallery item id. Part 2 of the underscore split becomes the character code after
    ''' "MaskedItem" is removed. Part 1 becomes the font name after "SEPARATOR" is
    ''' replaced. Example: "g_Wingdings_MaskedItem74" gives code 74 and font "Wingdings". Fewer than
    ''' three parts throw IndexOutOfRangeException, and a non-numeric code throws FormatException.
    ''' </summary>
    Public Sub glyAddSymbol_Click(ByVal control As Microsoft.Office.Core.IRibbonControl, ByVal id As String, ByVal index As Integer)
        If (Not (CommonFunctions.GetUserAuthLevel() > 0)) Then Exit Sub
        Dim arr() As String
        arr = id.Split(New Char() {"_"c})
        Dim strCharCode As String = arr(2)
        strCharCode = strCharCode.Replace("MaskedItem", "")

        Dim iCharCode As Integer = Convert.ToInt32(strCharCode)
        Dim uRecord As Word.UndoRecord = Globals.ThisAddIn.Application.UndoRecord
        uRecord.StartCustomRecord(Globals.ThisAddIn.GetMsgTitle())
        ' The third argument makes Word treat the code as Unicode.
        Globals.ThisAddIn.Application.Selection.InsertSymbol(iCharCode, arr(1).Replace("SEPARATOR", "REPLACEMENT"), _
         True)
        uRecord.EndCustomRecord()
    End Sub
#End Region

    
    

#Region "Hyperlinks"

    

    Public Sub btnRepHyperlink_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim frm As New frmReplaceHyperlink()
        frm.ShowDialog()
    End Sub

#End Region


#Region "Remove Object"

    Public Sub btnRemoveObjectDialog_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Application.DoEvents()
        Dim frm As New frmRemove()
        frm.Show()
    End Sub

    ''' <summary>
    ''' Mirrors Word's built-in ObjectSelect state, so the toggle shows Word's real mode rather than
    ''' its own.
    ''' </summary>
    Public Function btnSelectShapes_getPressed(ByVal control As Microsoft.Office.Core.IRibbonControl) As Boolean


        Return Globals.ThisAddIn.Application.CommandBars.GetPressedMso("ObjectSelect")
    End Function

    Public Sub btnSelectShapes_Click(ByVal control As Microsoft.Office.Core.IRibbonControl, ByVal Value As Boolean)

        ' The passed Value is ignored. Word's command is toggled, and both controls are
        ' invalidated so Office calls their getPressed callbacks again.
        Globals.ThisAddIn.Application.CommandBars.ExecuteMso("ObjectSelect")
        ribbon.InvalidateControl("btnSelectShapes")
        ribbon.InvalidateControl("btnSelectionPane")

    End Sub


    Public Sub btnRemoveObject_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim frm As New frmRemove()
        ' Show is non-modal, so screen updating is turned back on as soon as the form opens.
        Globals.ThisAddIn.Application.ScreenUpdating = False
        frm.Show()
        Globals.ThisAddIn.Application.ScreenUpdating = True
    End Sub
#End Region

    ''' <summary>
    ''' Opens the selection pane and then presses TogglePaneViewGridlines only if it is not already
    ''' pressed, so it is never switched off here.
    ''' </summary>
    Public Sub btnSelectionPane_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Globals.ThisAddIn.Application.CommandBars.ExecuteMso("SelectionPane")
        If Not Globals.ThisAddIn.Application.CommandBars.GetPressedMso("TogglePaneViewGridlines") Then
            Globals.ThisAddIn.Application.CommandBars.ExecuteMso("TogglePaneViewGridlines")
        End If
    End Sub

#Region "Button Trim Space"
    Public Sub btnTrimSpace_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Application.DoEvents()

        ' Other controls that share this callback record their Id and Tag for the text button
        ' (m_sSettingType and m_sLabel).
        If control.Id <> "btnTrimSpace" Then
            m_sLabel = control.Tag
            m_sSettingType = control.Id
        End If
        ribbon.InvalidateControl("btnTrimSpace")

        ' One form instance is kept in the field and reused across clicks. Activate brings it to
        ' the front if it is already open.
        If IsNothing(ofrmTrimSpace) OrElse Globals.ThisAddIn.IsFormClosed(ofrmTrimSpace) Then
            ofrmTrimSpace = New frmTrimSpace()
        End If


        ofrmTrimSpace.Show()
        ofrmTrimSpace.Activate()
        

    End Sub

    Public Sub btnSaveAs_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Application.DoEvents()
        ' Runs Word's built-in Save As command.
        Globals.ThisAddIn.Application.CommandBars.ExecuteMso("FileSaveAsDefaultXmlWordDocument")
    End Sub

#End Region


End Class
