Imports System.Drawing
Imports System.Windows.Forms

Namespace Global.SplitButton

    ''' <summary>
    ''' A button with a split part on its right: a click on the main part raises ButtonClick, a
    ''' click on the split part drops down the button's ContextMenuStrip (its split menu).
    ''' </summary>
    Public Class SplitButton
        Inherits Button

        Private Const SplitWidth As Integer = 18

        Public Event ButtonClick As EventHandler
        Private splitDown As Boolean

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            splitDown = ContextMenuStrip IsNot Nothing AndAlso e.Button = MouseButtons.Left AndAlso e.X >= Width - SplitWidth
            If splitDown Then
                ContextMenuStrip.Show(Me, New Point(0, Height))
            Else
                MyBase.OnMouseDown(e)
            End If
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            ' The click that ends on the split part only dropped the menu down.
            If Not splitDown Then RaiseEvent ButtonClick(Me, e)
            splitDown = False
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim x As Integer = Width - SplitWidth
            e.Graphics.DrawLine(SystemPens.ControlDark, x, 4, x, Height - 5)
            Dim mid As New Point(x + SplitWidth \ 2, Height \ 2 + 1)
            e.Graphics.FillPolygon(SystemBrushes.ControlText, New Point() {New Point(mid.X - 4, mid.Y - 2), New Point(mid.X + 4, mid.Y - 2), New Point(mid.X, mid.Y + 2)})
        End Sub

    End Class

End Namespace
