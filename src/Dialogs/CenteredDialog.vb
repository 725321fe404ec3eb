Option Strict Off
Option Explicit On


Imports melvavan
Namespace Global.Dialogs
    Module CenteredDialog


        ''' <summary>
        ''' Passed to GetWindowLong, this reads the module instance handle of Word's window. That
        ''' handle is then given to SetWindowsHookEx.
        ''' </summary>
        Private Const GWL_HINSTANCE As Integer = (-6)

        ''' <summary>
        ''' SWP_NOSIZE, SWP_NOZORDER and SWP_NOACTIVATE together let SetWindowPos move a dialog
        ''' without resizing, reordering or activating it.
        ''' </summary>
        Private Const SWP_NOSIZE As Integer = 1

        Private Const SWP_NOZORDER As Integer = 4

        Private Const SWP_NOACTIVATE As Integer = 16

        Private Const WH_CBT As Integer = 5

        ''' <summary>
        ''' A CBT hook receives this code just before a window is activated, with that window's
        ''' handle in wParam.
        ''' </summary>
        Private Const HCBT_ACTIVATE As Integer = 5
        Private Delegate Function HookProcDelegate(ByVal lMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        ''' <summary>
        ''' The single handle shared by both dialog functions and the hook procedures. A second
        ''' install before the first dialog activates overwrites it.
        ''' </summary>
        Private hHook As Integer
        ''' <summary>
        ''' Keeping the delegate in a module field holds a reference to it while native code still
        ''' has its pointer.
        ''' </summary>
        Private hookProc As HookProcDelegate = Nothing

        Private Declare Function UnhookWindowsHookEx Lib "user32" (ByVal hhk As Integer) As Integer

        Private Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hwnd As Integer, ByVal nIndex As Integer) As Integer
        Private Declare Function GetCurrentThreadId Lib "kernel32" () As Integer
        Private Declare Function SetWindowsHookEx Lib "user32" Alias "SetWindowsHookExA" (ByVal idHook As Integer, ByVal lpfn As HookProcDelegate, ByVal hmod As IntPtr, ByVal dwThreadId As System.UInt32) As IntPtr
        Private Declare Function SetWindowPos Lib "user32" (ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
        Private Declare Function GetWindowRect Lib "user32" (ByVal hwnd As Integer, ByRef lpRect As AddinCommon.CommonModule.RECT) As Integer


        ''' <summary>
        ''' On activation, moves the window in wParam to screen point (0, 0) while keeping its size,
        ''' and then removes the hook. Returning 0 lets the activation go ahead.
        ''' </summary>
        Private Function ResetDialogHookProc(ByVal nCode As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

            If nCode = HCBT_ACTIVATE Then
                Call SetWindowPos(wParam, 0, 0, 0, 0, 0, SWP_NOSIZE Or SWP_NOZORDER Or SWP_NOACTIVATE)
                ' 将按钮移动到原设定的坐标
                Call UnhookWindowsHookEx(hHook)
            End If
            ResetDialogHookProc = 0
        End Function

        ''' <summary>
        ''' The return value is never set, so it is always 0 and activation is never blocked.
        ''' </summary>
        Private Function CenterDialogHookProc(ByVal nCode As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
            Dim ownerRect As AddinCommon.CommonModule.RECT
            Dim dialogRect As AddinCommon.CommonModule.RECT
            Dim newLeft As Integer
            Dim newTop As Integer
            Dim ownerFound As Boolean

            ' When IsSet(164) is True, ownerFound stays False. The move is skipped, but
            ' the hook is still removed below.
            If StringProtection.StringTable.IsSet(164) = False Then
                If nCode <> HCBT_ACTIVATE Then
                    ' Earlier CBT events leave the hook in place, so it waits for the first
                    ' activation.
                    Exit Function
                End If

                ownerFound = GetWindowRect(TaskPanes.TaskPaneHelper.GetWordWindowHandle(), ownerRect) <> 0

                Call GetWindowRect(wParam, dialogRect)

                ' The dialog's half-width is subtracted from the owner's midpoint. If ownerRect
                ' spans 100 to 1100 on Left and Right, and the dialog spans 300 to 700,
                ' the result is 100 + 500 - 200 = 400.
                newLeft = CInt(ownerRect.Left + (ownerRect.Right - ownerRect.Left) / 2 - (dialogRect.Right - dialogRect.Left) / 2)
                newTop = CInt(ownerRect.Top + (ownerRect.Bottom - ownerRect.Top) / 2 - (dialogRect.Bottom - dialogRect.Top) / 2)
            End If

            ' When the Word window was not found, the dialog stays where the system put it. A
            ' negative position is kept, for a Word window on a monitor left of or above the primary.
            If ownerFound Then
                Call SetWindowPos(wParam, 0, newLeft, newTop, 0, 0, SWP_NOSIZE Or SWP_NOZORDER Or SWP_NOACTIVATE)
            End If
            ' Unhooking after the first activation means only the dialog opened by the caller is
            ' moved.
            Call UnhookWindowsHookEx(hHook)
        End Function
        Public Function CenteredMsgBox(ByVal prompt As Object, Optional ByVal buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal title As Object = Nothing) As MsgBoxResult
            ' 得到调用Msgbox的窗口句柄; where Windows' hooks are missing the box shows uncentred.
            Try
                Dim hInstance As Integer = GetWindowLong(TaskPanes.TaskPaneHelper.GetWordWindowHandle(), GWL_HINSTANCE)
                ' 得到Msgbox窗口的线程ID
                Dim threadId As Int32 = GetCurrentThreadId()
                ' 为新窗口创建消息钩子
                hookProc = AddressOf CenterDialogHookProc
                ' The hook must be in place before MsgBox runs, because MsgBox blocks until it is
                ' closed and its window is activated inside that call. Binding the hook to the current
                ' thread limits it to that dialog.
                hHook = SetWindowsHookEx(WH_CBT, hookProc, hInstance, threadId)
            Catch ex As Exception
            End Try
            ' A missing title is replaced by the add-in's title.
            If title Is Nothing Then title = Globals.ThisAddIn.GetMsgTitle()
            Return MsgBox(prompt, buttons, title)
        End Function
        Public Function CenteredInputBox(ByVal prompt As String, Optional ByVal title As String = "", Optional ByVal defaultResponse As String = "", Optional ByVal xPos As Integer = -1, Optional ByVal yPos As Integer = -1) As String

            Dim hInstance As Integer

            Dim threadId As Int32

            ' Installs the same centring hook as CenteredMsgBox. Wherever Word's window is found,
            ' the centred position replaces the placement set by xPos and yPos.
            Try
                hInstance = GetWindowLong(TaskPanes.TaskPaneHelper.GetWordWindowHandle(), GWL_HINSTANCE)
                threadId = GetCurrentThreadId()

                hookProc = AddressOf CenterDialogHookProc
                hHook = SetWindowsHookEx(WH_CBT, hookProc, hInstance, threadId)
            Catch ex As Exception
            End Try

            ' The title defaults to an empty string, so the add-in's title applies only when a
            ' caller passes Nothing explicitly.
            If title Is Nothing Then title = Globals.ThisAddIn.GetMsgTitle()

            CenteredInputBox = InputBox(prompt, title, defaultResponse, xPos, yPos)

        End Function

    End Module
End Namespace
