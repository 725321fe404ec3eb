' Builds the settings window in code, fills it from the stored registration and reads that
' registration again after each attempt to register. The constructor lays out the controls, wires
' the register button and calls ShowRegistration. A click sends the trimmed name and key through
' Register.SetRegInfo, reports the outcome in a centred message box and calls ShowRegistration
' again, so the label always follows what the registry holds.
Imports melvavan

Namespace Global.PowerToolCenter

    ''' <summary>
    ''' The settings centre: shows the stored registration and lets the user register a name and key
    ''' with the registration service.
    ''' </summary>
    Public Class frmPowerToolCenter
        Inherits melvavan.WindowWrapper

        Private ReadOnly lblState As New System.Windows.Forms.Label With {.Location = New System.Drawing.Point(12, 12), .Size = New System.Drawing.Size(320, 20)}
        Private ReadOnly txtName As New System.Windows.Forms.TextBox With {.Location = New System.Drawing.Point(90, 40), .Size = New System.Drawing.Size(240, 21)}
        ''' <summary>
        ''' Never prefilled, so the stored key stays hidden and has to be typed again to register
        ''' once more.
        ''' </summary>
        Private ReadOnly txtKey As New System.Windows.Forms.TextBox With {.Location = New System.Drawing.Point(90, 70), .Size = New System.Drawing.Size(240, 21)}
        Private ReadOnly btnRegister As New System.Windows.Forms.Button With {.Text = "注册", .Location = New System.Drawing.Point(170, 104)}
        ''' <summary>
        ''' Its DialogResult closes a modally shown form, and as CancelButton it also answers Esc.
        ''' </summary>
        Private ReadOnly btnClose As New System.Windows.Forms.Button With {.Text = "关闭", .DialogResult = System.Windows.Forms.DialogResult.Cancel, .Location = New System.Drawing.Point(255, 104)}

        ''' <summary>tFlag and OfficePath say where the centre was opened from and where Office is.</summary>
        Public Sub New(ByVal tFlag As String, ByVal OfficePath As String)
            Text = Globals.ThisAddIn.GetMsgTitle()
            ClientSize = New System.Drawing.Size(344, 140)
            FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            Controls.AddRange(New System.Windows.Forms.Control() {lblState, New System.Windows.Forms.Label With {.Text = "用户名", .Location = New System.Drawing.Point(12, 43), .AutoSize = True}, txtName,
                New System.Windows.Forms.Label With {.Text = "注册码", .Location = New System.Drawing.Point(12, 73), .AutoSize = True}, txtKey, btnRegister, btnClose})
            CancelButton = btnClose
            AddHandler btnRegister.Click, AddressOf btnRegister_Click
            ' Runs after the field initialisers, so every control it writes already exists.
            ShowRegistration()
        End Sub

        Private Sub ShowRegistration()
            Dim info As Register.UserInfo = Nothing
            ' An empty registration string counts as unregistered, even when a user name is still
            ' stored.
            If Register.GetRegInfo(info) = "" Then
                lblState.Text = "未注册"
            Else
                lblState.Text = "已注册: " & info.UserName
                txtName.Text = info.UserName
            End If
        End Sub

        Private Sub btnRegister_Click(ByVal sender As Object, ByVal e As EventArgs)
            ' Only name and key are sent; the six other details go as empty strings.
            If Register.SetRegInfo(txtName.Text.Trim(), txtKey.Text.Trim(), "", "", "", "", "", "") Then
                Dialogs.CenteredDialog.CenteredMsgBox("注册成功", MsgBoxStyle.Information, Text)
            Else
                Dialogs.CenteredDialog.CenteredMsgBox("注册失败: 注册服务未接受此注册码", MsgBoxStyle.Exclamation, Text)
            End If
            ' A failed attempt stores nothing, so the label returns to the state it had before the
            ' click.
            ShowRegistration()
        End Sub

    End Class

End Namespace
