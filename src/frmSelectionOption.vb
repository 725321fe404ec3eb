''' <summary>
''' Holds the page and zoom choices for the dialog: the setters push values into the controls,
''' while all six fields are refreshed from the controls only in btnOK_Click, so the caller should
''' read them after an OK result. While the lock box is checked, the two zoom spinners mirror each
''' other.
''' </summary>
Public Class frmSelectionOption
    Private miShowType As Integer '0 Page ,1 zoom
    Private miPageType As Integer '0 all ,1 current,2 specify
    Private miStartPage As Integer
    Private miEndPage As Integer
    Private miZoomHeight As Integer
    Private miZoomWidth As Integer
#Region "Properties"
    Property ShowType() As Integer
        Get
            Return miShowType
        End Get
        Set(ByVal value As Integer)
            miShowType = value
            ' Only 0 disables the zoom group; any other value enables it.
            If value = 0 Then
                Me.gpbZoom.Enabled = False
            Else
                Me.gpbZoom.Enabled = True
            End If
        End Set
    End Property
    Property PageType() As Integer
        Get
            Return miPageType
        End Get
        Set(ByVal value As Integer)
            ' Checks the matching radio button, from which btnOK_Click reads the value back.
            miPageType = value
            Me.rbtnAllPage.Checked = (value = 0)
            Me.rbtnCurPage.Checked = (value = 1)
            Me.rbtnSetPage.Checked = (value = 2)
        End Set
    End Property
    Property StartPage() As Integer
        Get
            Return miStartPage
        End Get
        Set(ByVal value As Integer)
            miStartPage = value
            ' Must lie within nudStart's Minimum and Maximum, or NumericUpDown throws.
            Me.nudStart.Value = value
        End Set
    End Property
    Property EndPage() As Integer
        Get
            Return miEndPage
        End Get
        Set(ByVal value As Integer)
            miEndPage = value
            ' Maximum is set before Value so a larger page count fits: for EndPage 250, Maximum
            ' becomes 250 and then Value 250 is accepted.
            Me.nudEnd.Maximum = value
            Me.nudEnd.Value = value
        End Set
    End Property
    Property ZoomHeight() As Integer
        Get
            Return miZoomHeight
        End Get
        Set(ByVal value As Integer)
            miZoomHeight = value
            Me.nudHeight.Value = value
        End Set
    End Property
    Property ZoomWidth() As Integer
        Get
            Return miZoomWidth
        End Get
        Set(ByVal value As Integer)
            miZoomWidth = value
            Me.nudWidth.Value = value
        End Set
    End Property
#End Region
#Region "Events"
    Private Sub nudHeight_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudHeight.ValueChanged
        If Me.chbLock.Checked Then
            ' Setting width fires nudWidth_ValueChanged, which writes back the same value;
            ' NumericUpDown raises ValueChanged only on a real change, so the echo stops there.
            Me.nudWidth.Value = Me.nudHeight.Value
        End If
    End Sub
    Private Sub nudWidth_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudWidth.ValueChanged
        If Me.chbLock.Checked Then
            Me.nudHeight.Value = Me.nudWidth.Value
        End If
    End Sub
    Private Sub rbtnSetPage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnSetPage.CheckedChanged
        ' Runs on both checking and unchecking, so the range panel follows the option.
        Me.palPage.Enabled = Me.rbtnSetPage.Checked
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If Me.rbtnAllPage.Checked Then
            Me.miPageType = 0
        End If
        If Me.rbtnCurPage.Checked Then
            Me.miPageType = 1
        End If
        If Me.rbtnSetPage.Checked Then
            Me.miPageType = 2
        End If
        ' The range and zoom values are read whatever page type is chosen.
        Me.miStartPage = Me.nudStart.Value
        Me.miEndPage = Me.nudEnd.Value
        Me.miZoomHeight = Me.nudHeight.Value
        Me.miZoomWidth = Me.nudWidth.Value
        ' btnOK has no designer DialogResult, so this line is what closes the modal dialog with
        ' OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
#End Region
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    Private Sub frmSelectionOption_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
