''' <summary>
''' Options for reformatting the numbers of the selection: a thousands separator, and a decimal part
''' of DecimalSpace places. OK closes with DialogResult.OK, Cancel with DialogResult.Cancel.
''' </summary>
Public Class frmCurrencySymbol
    Inherits WindowWrapper

    Private ReadOnly chbThousands As New CheckBox With {.Text = "千位分隔符", .Checked = True, .Location = New Drawing.Point(16, 16), .AutoSize = True}
    Private ReadOnly chbDecimal As New CheckBox With {.Text = "小数位数", .Checked = True, .Location = New Drawing.Point(16, 46), .AutoSize = True}
    ''' <summary>
    ''' The count runs from 0 to 10 and starts at 2; with no decimal places shown on the control, it
    ''' only holds whole numbers.
    ''' </summary>
    Private ReadOnly nudDecimal As New NumericUpDown With {.Minimum = 0, .Maximum = 10, .Value = 2, .Location = New Drawing.Point(110, 44), .Width = 60}
    Private ReadOnly btnOK As New Button With {.Text = "确定", .DialogResult = DialogResult.OK, .Location = New Drawing.Point(16, 84)}
    Private ReadOnly btnCancel As New Button With {.Text = "取消", .DialogResult = DialogResult.Cancel, .Location = New Drawing.Point(100, 84)}

    Public Sub New()
        Text = "数字格式"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Drawing.Size(192, 120)
        ' Enter presses OK and Esc presses Cancel, and each button's DialogResult closes a modal
        ' showing with that result.
        AcceptButton = btnOK
        CancelButton = btnCancel
        Controls.AddRange(New Control() {chbThousands, chbDecimal, nudDecimal, btnOK, btnCancel})
        ' The count is enabled only while the decimal box is checked; both start checked, so the
        ' initial state already matches.
        AddHandler chbDecimal.CheckedChanged, Sub() nudDecimal.Enabled = chbDecimal.Checked
    End Sub

    Public ReadOnly Property SpThousands As Boolean
        Get
            Return chbThousands.Checked
        End Get
    End Property

    Public ReadOnly Property SpDecimal As Boolean
        Get
            Return chbDecimal.Checked
        End Get
    End Property

    ''' <summary>
    ''' Reports the count even while SpDecimal is False, so a caller reads both together.
    ''' </summary>
    Public ReadOnly Property DecimalSpace As Integer
        Get
            Return CInt(nudDecimal.Value)
        End Get
    End Property

End Class
