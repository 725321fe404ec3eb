Imports System.Windows.Forms

Public Class frmFileEncrypt
    Const def_passphrase As String = "WhsRV3QRRzO83i4W70Biv4bzC"

    '加密解密的处理方式:3解密,其它加密
    Private _type As Integer = 0
    Private _FileName As List(Of String)
    Private _CloseCurrent As Boolean = False
    Property ShowType() As Integer
        Get
            Return _type
        End Get
        Set(ByVal value As Integer)
            _type = value
        End Set
    End Property
    Property FileName() As List(Of String)
        Get
            Return _FileName
        End Get
        Set(ByVal value As List(Of String))
            _FileName = value
        End Set
    End Property
    Property CloseCurrent() As Boolean
        Get
            Return _CloseCurrent
        End Get
        Set(ByVal value As Boolean)
            _CloseCurrent = value
        End Set
    End Property

    '取消,直接关闭窗体
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    '确定
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim ns As Integer
        Application.DoEvents()
        Dim tmppwd As String = txtPwd.Text.Trim

        If tmppwd.Length = 0 Then
            tmppwd = def_passphrase
        End If
        '选择了加密或解密方式的处理
        If ((ShowType = 0) Or (ShowType = 2)) And (tmppwd <> def_passphrase) And (Not (chbActKey.Checked)) Then
            Dim str As String

            str = txtConfirm.Text.Trim
            If (str.CompareTo(tmppwd) <> 0) Then
                MsgBox(StringProtection.StringTable.GetString(10000), MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
                Exit Sub
            End If
        End If

        Dim retstr As String = ""

        If CloseCurrent Then
            With Globals.ThisAddIn.Application.ActiveDocument
                .Close(False)
            End With
        End If

        Me.Hide()

        Dim Outstr As String = ""
        Dim fn As List(Of String) = New List(Of String)
        Dim frm As frmTwoLineProg = New frmTwoLineProg
        Dim ifcancel As Boolean = False
        frm.Max1 = 100
        frm.Show()
        ' 对每个文件进行处理
        Dim filePath As String
        For Each filePath In _FileName
            frm.lblState1.Text = (ns + 1) & "/" & _FileName.Count
            frm.SetProcessPath(IO.Path.GetDirectoryName(filePath))
            frm.SetProcessFileName(IO.Path.GetFileName(filePath))
            If Not frm.Visible Then
                ifcancel = True
                Exit For
            End If
            Try
                ' ShowType 3 decrypts the files; the other types encrypt them.
                If Not If(ShowType = 3, CommonFunctions.BreakFileConverToNewFormat(filePath, tmppwd, False, retstr, "", True, frm),
                          CommonFunctions.FileConverToBreakFormat(filePath, tmppwd, chbEncFileName.Checked, _
                                                                False, retstr, "", True, frm)) Then
                    fn.Add(filePath)
                    Outstr = Outstr & filePath & StringProtection.StringTable.GetString(10090) & vbCrLf & vbCrLf
                End If
            Catch ex As Exception
                fn.Add(filePath)
                Outstr = Outstr & StringProtection.StringTable.GetString(10140) & filePath & "(" & ex.Message & ")"
                ex.Data.Clear()

            End Try
            ns = ns + 1
            frm.Value1 = CInt(ns / _FileName.Count * 100)
        Next
        frm.Value1 = frm.Max1
        frm.Close()

        If ifcancel Then
            Exit Sub
        End If

        If Outstr = "" Then
            Select Case MsgBox(StringProtection.StringTable.GetString(20167), MsgBoxStyle.YesNo Or MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
                Case MsgBoxResult.Yes
                    System.Diagnostics.Process.Start("explorer.exe", "/select," & """" & retstr & """")
                Case Else
            End Select
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MsgBox(Outstr, MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
            _FileName = fn
            Me.Show()
        End If

    End Sub

    '刚开始显示时,将密码框设置为焦点
    Private Sub frmFileEncrypt_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        txtPwd.Focus()
    End Sub

    Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    Private Sub chbActKey_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbActKey.CheckedChanged

        If chbActKey.Checked Then
            Dim ui As PowerToolCenter.Register.UserInfo
            Dim lev As Integer

            ui = New PowerToolCenter.Register.UserInfo
            PowerToolCenter.Register.GetRegInfo(ui)
            lev = CInt(CommonFunctions.GetUserAuthLevel)
            If ui.RegKey.Length > 8 Then
                txtPwd.Text = ui.RegKey.Substring(ui.RegKey.Length - 8, 8)
            Else
                txtPwd.Text = ui.RegKey
            End If
            txtConfirm.Text = txtPwd.Text
        Else
            txtPwd.Text = ""
            txtConfirm.Text = ""
        End If


    End Sub

    Private Sub txtConfirm_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConfirm.Validated

    End Sub

End Class
