Public Class frmTwoLineProg

    ''' <summary>
    ''' Max1 and Value1 touch pgbStatus directly, so use them only on the UI thread; worker threads
    ''' should call SetProcessValue1. Because Minimum is 1, setting Value1 to 0 or above Max1 throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Property Max1() As Integer
        Set(ByVal value As Integer)
            pgbStatus.Maximum = value
        End Set
        Get
            Max1 = pgbStatus.Maximum
        End Get
    End Property
    Public Property Value1() As Integer
        Set(ByVal value As Integer)
            pgbStatus.Value = value
        End Set
        Get
            Value1 = pgbStatus.Value
        End Get
    End Property

    ' The delegate through which SetProcessValue1 and SetProcessValue2 rerun on the UI thread.
    Private Delegate Sub SetProcessValueCallBack(ByVal Value As Integer)

    ''' <summary>
    ''' Sets the first bar's value from any thread.
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <remarks></remarks>
    Public Sub SetProcessValue1(ByVal Value As Integer)
        ' The delegate points back at this same method. Invoke reruns it on the UI thread, where
        ' InvokeRequired is false and the Else branch sets the value. Invoke blocks the worker
        ' until that finishes.
        Dim d As New SetProcessValueCallBack(AddressOf SetProcessValue1)
        Try
            If pgbStatus.InvokeRequired Then
                pgbStatus.Invoke(d, New Object() {Value})
            Else
                pgbStatus.Value = Value
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Property Max2() As Integer
        Set(ByVal value As Integer)
            pgbStatus2.Maximum = value
        End Set
        Get
            Max2 = pgbStatus2.Maximum
        End Get
    End Property
    Public Property Value2() As Integer
        Set(ByVal value As Integer)
            pgbStatus2.Value = value
            ' The label shows the raw value with a percent sign, so 45 shows "45%". It reads as a
            ' true percentage only when Max2 is 100.
            lblState2.Text = value & "%"
        End Set
        Get
            Value2 = pgbStatus2.Value
        End Get
    End Property

    ''' <summary>
    ''' Sets the second bar's value from any thread.
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <remarks></remarks>
    Public Sub SetProcessValue2(ByVal Value As Integer)
        ' This uses the same marshalling as SetProcessValue1. Only the bar changes, and lblState2
        ' keeps its last text.
        Dim d As New SetProcessValueCallBack(AddressOf SetProcessValue2)
        Try
            If pgbStatus2.InvokeRequired Then
                pgbStatus2.Invoke(d, New Object() {Value})
            Else
                pgbStatus2.Value = Value
            End If
        Catch ex As Exception

        End Try
    End Sub

    ' The delegate through which SetProcessPath reruns on the UI thread.
    Private Delegate Sub SetProcessPathCallBack(ByVal Value As String)

    ''' <summary>
    ''' Shows the folder path from any thread.
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <remarks></remarks>
    Public Sub SetProcessPath(ByVal Value As String)
        ' lblPath has AutoEllipsis set, so a long folder path is cut off with an ellipsis instead
        ' of overflowing the dialog.
        Dim d As New SetProcessPathCallBack(AddressOf SetProcessPath)
        Try
            If lblPath.InvokeRequired Then
                lblPath.Invoke(d, New Object() {Value})
            Else
                lblPath.Text = Value
            End If
        Catch ex As Exception

        End Try
    End Sub

    ' The delegate through which SetProcessFileName reruns on the UI thread.
    Private Delegate Sub SetProcessFileNameCallBack(ByVal Value As String)

    ''' <summary>
    ''' Shows the file name from any thread.
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <remarks></remarks>
    Public Sub SetProcessFileName(ByVal Value As String)
        Dim d As New SetProcessFileNameCallBack(AddressOf SetProcessFileName)
        Try
            If lblFileName.InvokeRequired Then
                lblFileName.Invoke(d, New Object() {Value})
            Else
                lblFileName.Text = Value
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Because btnCancel's DialogResult is Cancel, a ShowDialog caller receives Cancel.
        ' Stopping the actual work is left to that caller.
        Me.Close()
    End Sub
End Class
