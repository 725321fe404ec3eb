Imports System.Windows.Forms

''' <summary>
''' Dialog that asks which kinds of Word objects to remove and from where; the two type-check
''' functions turn its ticked boxes into a yes or no for each inline or floating shape.
''' </summary>
Public Class frmRemove
    ''' <summary>
    ''' Word 应用程序对象
    ''' </summary>
    ''' <remarks></remarks>
    Private m_objWord As Microsoft.Office.Interop.Word.Application = Globals.ThisAddIn.Application

    Public Sub New()
        InitializeComponent()
        ' btnOK has no DialogResult set in the designer, so its click is handled only by the
        ' handler wired here.
        AddHandler btnOK.Click, AddressOf btnOK_Click
    End Sub

    ''' <summary>
    ''' 获取Inline类型是否被选中类型
    ''' </summary>
    ''' <param name="objInlineShape"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsInlineShapeToRemove(ByRef objInlineShape As Microsoft.Office.Interop.Word.InlineShape)
        ' Returns True only when the inline shape's type matches a ticked box; any other type
        ' stays False.
        Dim blnRnS As Boolean

        blnRnS = False
        ' For example, an inline picture with ckbImage unticked falls into the picture case but
        ' leaves the result False, so the shape is kept.
        Select Case objInlineShape.Type
            Case Microsoft.Office.Interop.Word.WdInlineShapeType.wdInlineShapeChart
                If Me.ckbChat.Checked = True Then blnRnS = True
            Case Microsoft.Office.Interop.Word.WdInlineShapeType.wdInlineShapeEmbeddedOLEObject
                If Me.ckbEmbeFiles.Checked = True Then blnRnS = True
            Case Microsoft.Office.Interop.Word.WdInlineShapeType.wdInlineShapeLinkedOLEObject
                If Me.ckbLinkFiles.Checked = True Then blnRnS = True
            Case Microsoft.Office.Interop.Word.WdInlineShapeType.wdInlineShapePicture
                If Me.ckbImage.Checked = True Then blnRnS = True
            Case Microsoft.Office.Interop.Word.WdInlineShapeType.wdInlineShapeOLEControlObject
                If Me.ckbControl.Checked = True Then blnRnS = True
            Case Microsoft.Office.Interop.Word.WdInlineShapeType.wdInlineShapeSmartArt
                If Me.ckbSmartArt.Checked = True Then blnRnS = True
            Case Else

        End Select

        Return blnRnS
    End Function
    ''' <summary>
    ''' 获取Shape类型是否被选中类型
    ''' </summary>
    ''' <param name="objShape"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsShapeToRemove(ByRef objShape As Microsoft.Office.Interop.Word.Shape)
        Dim blnRnS As Boolean

        blnRnS = False
        ' ckbChat, ckbSmartArt, ckbImage, ckbControl and the file boxes are shared with
        ' IsInlineShapeToRemove, so one tick covers both inline and floating objects of that kind.
        Select Case objShape.Type
            Case Microsoft.Office.Core.MsoShapeType.msoAutoShape
                If Me.ckbShape.Checked = True Then blnRnS = True
            Case Microsoft.Office.Core.MsoShapeType.msoChart
                If Me.ckbChat.Checked = True Then blnRnS = True
            Case Microsoft.Office.Core.MsoShapeType.msoEmbeddedOLEObject
                If Me.ckbEmbeFiles.Checked = True Then blnRnS = True
            Case Microsoft.Office.Core.MsoShapeType.msoLinkedOLEObject
                If Me.ckbLinkFiles.Checked = True Then blnRnS = True
            ' ckbTextBox takes every text box. The empty-only check runs only when ckbTextBox is
            ' unticked, and ckbNullTextBox starts ticked in the designer.
            Case Microsoft.Office.Core.MsoShapeType.msoTextBox
                '是否包含文本框
                If Me.ckbTextBox.Checked = True Then
                    blnRnS = True
                    '是否检查空文本
                ElseIf Me.ckbNullTextBox.Checked = True Then
                    '是否空文本，true是空文本，回删除
                    If objShape.TextFrame2.HasText = Microsoft.Office.Core.MsoTriState.msoFalse Then
                        blnRnS = True
                    Else
                        ' A box holding only spaces reports HasText as true, but TrimText strips
                        ' the spaces, leaving length 0, so it still counts as empty.
                        If objShape.TextFrame2.TextRange.TrimText.Text.Length = 0 Then blnRnS = True
                    End If
                End If

            Case Microsoft.Office.Core.MsoShapeType.msoTextEffect
                If Me.ckbTextEffect.Checked = True Then blnRnS = True
            Case Microsoft.Office.Core.MsoShapeType.msoPicture
                If Me.ckbImage.Checked = True Then blnRnS = True
            Case Microsoft.Office.Core.MsoShapeType.msoFormControl, Microsoft.Office.Core.MsoShapeType.msoOLEControlObject
                If Me.ckbControl.Checked = True Then blnRnS = True
            Case Microsoft.Office.Core.MsoShapeType.msoSmartArt
                If Me.ckbSmartArt.Checked = True Then blnRnS = True
            Case Else

        End Select

        Return blnRnS
    End Function

    ''' <summary>
    ''' Sets Cancel so the caller of ShowDialog sees the dialog was dismissed without choosing.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Removes the ticked kinds of object from the whole document or from the selection, as one undo
    ''' step: inline and floating shapes by their type (IsInlineShapeToRemove, IsShapeToRemove) and, with
    ''' ckbHyperLink, the hyperlinks, whose text stays. The form stays open.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim rng As Microsoft.Office.Interop.Word.Range
        If Me.rbtnSheets.Checked Then
            rng = m_objWord.ActiveDocument.Content
        Else
            rng = m_objWord.Selection.Range
        End If
        m_objWord.UndoRecord.StartCustomRecord(Me.Text)
        Try
            For Each objInlineShape As Microsoft.Office.Interop.Word.InlineShape In rng.InlineShapes.Cast(Of Microsoft.Office.Interop.Word.InlineShape)().ToList()
                If IsInlineShapeToRemove(objInlineShape) Then objInlineShape.Delete()
            Next
            For Each objShape As Microsoft.Office.Interop.Word.Shape In rng.ShapeRange.Cast(Of Microsoft.Office.Interop.Word.Shape)().ToList()
                If IsShapeToRemove(objShape) Then objShape.Delete()
            Next
            If Me.ckbHyperLink.Checked Then
                For Each objHyperlink As Microsoft.Office.Interop.Word.Hyperlink In rng.Hyperlinks.Cast(Of Microsoft.Office.Interop.Word.Hyperlink)().ToList()
                    objHyperlink.Delete()
                Next
            End If
        Finally
            m_objWord.UndoRecord.EndCustomRecord()
        End Try
    End Sub
End Class
