Partial Public Class frmBatchProgOnly
    Public Property Max As Integer
        Get
            Return Me.pgbStatus.Maximum
        End Get
        Set(ByVal Value As Integer)
            Me.pgbStatus.Maximum = Value
        End Set
    End Property
    Public Property Value As Integer
        Get
            Return Me.pgbStatus.Value
        End Get
        Set(ByVal Value As Integer)
            ' Zero is raised to 1 because the designer sets the bar's Minimum to 1, and a
            ' ProgressBar rejects values below its Minimum; other out-of-range values pass through
            ' unchanged.
            If Value = 0 Then
                Value = 1
            End If
            Me.pgbStatus.Value = Value
        End Set
    End Property
    Private Delegate Sub SetProcessValueDelegate(ByVal Value As Integer)
    ''' <summary>
    ''' From another thread, Invoke re-runs this method on the bar's UI thread, which then takes the
    ''' direct branch. Unlike Value, zero is not raised to 1, and any exception is swallowed.
    ''' </summary>
    Public Sub SetProcessValue(ByVal Value As Integer)
        Dim de As New SetProcessValueDelegate(AddressOf SetProcessValue)
        Try
            If Me.pgbStatus.InvokeRequired Then
                Me.pgbStatus.Invoke(de, Value)
            Else
                Me.pgbStatus.Value = Value
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Set when the window goes away; the batch loops stop when they see it. Each window clears
    ''' it as it loads, so a new batch starts uncancelled.
    ''' </summary>
    Public Shared lBatchProgCancel As Boolean

    Private Sub frmBatchProgOnly_Load(sender As Object, e As EventArgs) Handles Me.Load
        lBatchProgCancel = False
    End Sub

    ''' <summary>
    ''' Disposed, FormClosed and FormClosing all set the shared flag, so any way the dialog goes
    ''' away cancels the batch.
    ''' </summary>
    Private Sub frmBatchProgOnly_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        lBatchProgCancel = True
    End Sub

    Private Sub frmBatchProgOnly_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        lBatchProgCancel = True
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        If MsgBox(AddinCommon.CommonModule.GetLocalizedResource("AskStopBatch"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Globals.ThisAddIn.GetMsgTitle()) = MsgBoxResult.Yes Then
            lBatchProgCancel = True
            Me.Close()
        End If
    End Sub

    Private Sub frmBatchProgOnly_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        lBatchProgCancel = True
    End Sub
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' WM_SYSCOMMAND with SC_CLOSE is the title-bar close; on No, the message is dropped so the
        ' window stays open.
        If m.Msg = &H112 And m.WParam.ToInt32 = &HF060 Then
            If MsgBox(AddinCommon.CommonModule.GetLocalizedResource("AskStopBatch"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Globals.ThisAddIn.GetMsgTitle()) = MsgBoxResult.Yes Then
                lBatchProgCancel = True
                Me.Close()
            Else
                Exit Sub
            End If
        End If
        MyBase.WndProc(m)
    End Sub
End Class
