Imports System.Windows.Forms

''' <summary>
''' Tracks every constructed window in a shared list of weak references and compacts out collected
''' ones only when the list is full. Show is hidden by a version that centres the window on the
''' monitor reported for its handle.
''' </summary>
Public Class WindowWrapper
    Inherits Form

    #Region " Static Reference Storage "

    ''' <summary>
    ''' Weak references let closed windows be collected; all instances share this list, guarded by
    ''' SyncLock.
    ''' </summary>
    Private Shared references As New List(Of WeakReference)

    Sub New()
        ' Perform static cleanup of references, only when the number of references is
        ' at the maximum capacity, so to avoid possible extra collection resizing..
        Call AddReference(Me)
    End Sub

    Private Shared Sub AddReference(ByVal c As Object)
        SyncLock references
            ' Only need to check and do cleanup if we're at the max capactiy of the collection
            If references.Count = references.Capacity Then
                Dim I As Integer = 0

                'Loop through the collection, moving the live ones to the beginning
                For x As Integer = 0 To references.Count - 1
                    Dim reference As WeakReference = references(x)
                    If reference.IsAlive Then
                        If (Not x = I) Then
                            references(I) = references(x)
                        End If
                        I += 1
                    End If
                Next

                'Remove everything at the end that we didn't find to be alive.
                ' This will be as many as we moved up in previous steps.
                references.RemoveRange(I, references.Count - I)
                ' Set the capactiy of the collection to the number things in it.
                references.Capacity = references.Count
            End If

            'Finally add the newly created WeakReference to the collection.
            references.Add(New WeakReference(c))
        End SyncLock
    End Sub

    #End Region

    ''' <summary>Bounds of a monitor, as GetMonitorWorkingArea fills them.</summary>
    Private Structure SYS_MONITOR
        Dim left As Integer
        Dim top As Integer
        Dim right As Integer
        Dim bottom As Integer
    End Structure

    ''' <summary>The working area of the monitor showing the window; 1 when it was found.</summary>
    Private Shared Function GetMonitorWorkingArea(ByVal hwnd As IntPtr, ByRef monitor As SYS_MONITOR) As Integer
        Dim area As System.Drawing.Rectangle = Screen.FromHandle(hwnd).WorkingArea
        monitor = New SYS_MONITOR With {.left = area.Left, .top = area.Top, .right = area.Right, .bottom = area.Bottom}
        Return 1
    End Function

    Public Shadows Sub Show()
        Try
            Dim monitor As SYS_MONITOR
            ' Only a result of 1 uses the bounds in monitor; anything else centres on the screen.
            Dim areaFound As Integer = GetMonitorWorkingArea(Me.Handle, monitor)
            If areaFound = 1 Then
                Dim aX, aY As Integer
                ' Integer assignment rounds the Double; left 0, right 1920, width 800 gives 0 +
                ' 960 - 400 = 560.
                aX = monitor.left + (monitor.right - monitor.left) / 2 - Me.Width / 2
                aY = monitor.top + (monitor.bottom - monitor.top) / 2 - Me.Height / 2
                ' Manual is required for Location to be honoured.
                Me.StartPosition = FormStartPosition.Manual
                Me.Location = New Drawing.Point(aX, aY)
            Else
                Me.StartPosition = FormStartPosition.CenterScreen
            End If
        Catch ex As Exception
            Me.StartPosition = FormStartPosition.CenterScreen
        Finally
            ' Runs whether centring succeeded, fell back or threw.
            MyBase.Show()
        End Try
    End Sub

End Class      '' class ends
