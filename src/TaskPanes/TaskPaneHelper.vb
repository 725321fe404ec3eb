Option Strict Off
Option Explicit On


Imports melvavan
Namespace Global.TaskPanes
    Module TaskPaneHelper

        '声明API函数

        '获取鼠标位置
        Private Structure POINTAPI
            ''' <summary>
            ''' Fields stay in this order, X then Y, because GetCursorPos fills the structure by
            ''' memory layout.
            ''' </summary>
            Dim X As Integer
            Dim Y As Integer
        End Structure

        '取窗体位置
        Private Structure RECT
            ''' <summary>
            ''' Field order must stay Left, Top, Right, Bottom, because GetWindowRect writes the
            ''' four screen coordinates in that sequence.
            ''' </summary>
            Dim Left As Integer
            Dim Top As Integer
            Dim Right As Integer
            Dim Bottom As Integer
        End Structure

        ''' <summary>
        ''' Passing 0 as the parent searches top-level windows. Passing a previous child handle as
        ''' hWndChildAfter continues the search after that sibling. The result is 0 when nothing
        ''' matches, and every search loop below uses that to stop.
        ''' </summary>
        Private Declare Function FindWindowEx Lib "user32.dll" Alias "FindWindowExA" (ByVal hWndParent As Integer, ByVal hWndChildAfter As Integer, ByVal lpszClass As String, ByVal lpszWindow As String) As Integer

        Private Declare Function SetCursorPos Lib "user32.dll " (ByVal x As Integer, ByVal y As Integer) As Integer

        Private Declare Function GetCursorPos Lib "user32.dll" (ByRef lpPoint As POINTAPI) As Integer

        Private Declare Sub mouse_event Lib "user32.dll " (ByVal dwFlags As Integer, ByVal dx As Integer, ByVal dy As Integer, ByVal cButtons As Integer, ByVal dwExtraInfo As Integer)

        ''' <summary>
        ''' The rectangle is in screen coordinates, so its Left and Top can go straight into
        ''' SetCursorPos.
        ''' </summary>
        Private Declare Function GetWindowRect Lib "user32.dll" (ByVal hwnd As IntPtr, ByRef lpRect As RECT) As Integer
        ''' <summary>
        ''' One mouse_event call with both flags sends a press and then a release (2 Or 4 = 6),
        ''' which is a single click at the current cursor position.
        ''' </summary>
        Private Const MOUSEEVENTF_LEFTDOWN As Integer = 2
        Private Const MOUSEEVENTF_LEFTUP As Integer = 4
        ''' <summary>
        ''' These are combined the same way (8 Or 16 = 24) to send one right click.
        ''' </summary>
        Public Const MOUSEEVENTF_RIGHTDOWN As Integer = 8
        Public Const MOUSEEVENTF_RIGHTUP As Integer = 16

        Private Declare Function AccessibleObjectFromWindow Lib "oleacc" (ByVal hwnd As Integer, ByVal dwId As Integer, ByRef riid As System.Guid, <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IUnknown)> ByRef ppvObject As Object) As Integer
        ''' <summary>
        ''' Each slot of rgvarChildren receives either an IAccessible object or an integer child ID
        ''' for a simple element. That is why the callers test each slot with IsReference.
        ''' </summary>
        Public Declare Function AccessibleChildren Lib "oleacc.dll" (ByVal paccContainer As Microsoft.Office.Core.IAccessible, ByVal iChildStart As Integer, ByVal cChildren As Integer, <System.Runtime.InteropServices.OutAttribute()> ByVal rgvarChildren() As Object, ByRef pcObtained As Integer) As Integer

        Private Declare Function LockWindowUpdate Lib "user32" (ByVal hwndLock As Integer) As Integer

        Private Declare Function WindowFromAccessibleObject Lib "oleacc.dll" (ByVal pacc As Microsoft.Office.Core.IAccessible, ByRef phwnd As IntPtr) As Integer

        ''' <summary>
        ''' Returns 0 when no top-level window matches both the class and the built caption. Every
        ''' caller then searches from handle 0.
        ''' </summary>
        Public Function GetWordWindowHandle() As Integer
            Dim wordApp As Microsoft.Office.Interop.Word.Application

            wordApp = Globals.ThisAddIn.Application

            Dim windowCaption As String

            ' With no document open, the caption is a fixed string. Otherwise it is the active
            ' window's caption plus a suffix, so the lookup follows whichever document window is
            ' active.
            If wordApp.Documents.Count = 0 Then
                windowCaption = StringProtection.StringTable.GetString(17964)
            Else
                windowCaption = wordApp.ActiveWindow.Caption & StringProtection.StringTable.GetString(17996)
            End If

            GetWordWindowHandle = FindWindowEx(0, 0, StringProtection.StringTable.GetString(18034), windowCaption)
        End Function
        ''' <summary>
        ''' Finds a pane window under Word's window, takes its accessibility tree, and runs the
        ''' default action of one named element inside a named group. Every failure ends the method
        ''' silently, either by an early Exit Sub or through the empty Catch.
        ''' </summary>
        Public Sub ToggleFormattingPaneOption()
            ' When IsSet(152) is True, the method returns before it touches Word.
            If StringProtection.StringTable.IsSet(152) = True Then
                Exit Sub
            End If
            Dim wordApp As Microsoft.Office.Interop.Word.Application
            Dim paneVisible As Boolean
            Dim paneChildren() As Object
            Dim groupChildren() As Object
            Dim paneAccessible As Microsoft.Office.Core.IAccessible = Nothing
            Dim groupAccessible As Microsoft.Office.Core.IAccessible = Nothing

            wordApp = Globals.ThisAddIn.Application
            ' The window search only makes sense while the formatting task pane is shown, so a
            ' hidden pane ends the method at once.
            paneVisible = wordApp.TaskPanes(Microsoft.Office.Interop.Word.WdTaskPanes.wdTaskPaneFormatting).Visible
            If paneVisible = False Then
                Exit Sub
            End If
            Dim groupName As String
            groupName = AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(18052))
            Dim buttonName As String
            buttonName = AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(18060))

            Try
                Dim hParent As Integer
                Dim hChild As Integer
                Dim hCurrent As Integer
                Dim hNext As Integer
                Dim hTarget As Integer
                ' hChild starts at 0, so the first FindWindowEx call returns the first child of
                ' the given class, and each later pass resumes after the previous sibling.
                hParent = GetWordWindowHandle()
                Do
                    hChild = FindWindowEx(hParent, hChild, StringProtection.StringTable.GetString(18072), vbNullString)
                    hCurrent = hChild
                    hNext = 0
                    ' Each pass descends three levels, from the child to a named window, then to a
                    ' named grandchild, and then to the target. Each level must match its class
                    ' and its name from GetLocalizedResource.
                    hNext = FindWindowEx(hCurrent, hNext, StringProtection.StringTable.GetString(18110), AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(18140)))
                    If hNext <> 0 Then
                        hCurrent = hNext
                        hNext = 0
                        hNext = FindWindowEx(hCurrent, hNext, StringProtection.StringTable.GetString(18148), AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(18174)))
                        If hNext <> 0 Then
                            hCurrent = hNext
                            hNext = 0
                            hTarget = FindWindowEx(hCurrent, hNext, StringProtection.StringTable.GetString(18182), AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(18216)))
                            ' Only a full three-level match stops the sibling scan. A partial
                            ' match moves on to the next sibling.
                            If hTarget > 0 Then
                                Exit Do
                            End If
                        End If
                    End If
                Loop While hChild > 0

                ' If the scan ran out, hChild is 0 again, so this search starts at the first child
                ' under a different class and name. It then descends only two levels.
                If hTarget = 0 Then
                    hChild = FindWindowEx(hParent, hChild, StringProtection.StringTable.GetString(18224), AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(18254)))
                    If hChild <> 0 Then
                        hCurrent = hChild
                        hNext = 0
                        hNext = FindWindowEx(hCurrent, hNext, StringProtection.StringTable.GetString(18262), AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(18288)))
                        If hNext <> 0 Then
                            hCurrent = hNext
                            hNext = 0
                            hTarget = FindWindowEx(hCurrent, hNext, StringProtection.StringTable.GetString(18296), AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(18330)))
                        End If
                    End If
                End If
                ' With no target window, nothing is clicked.
                If hTarget = 0 Then Exit Sub

                Dim accessibleGuid As System.Guid
                accessibleGuid = New System.Guid(StringProtection.StringTable.GetString(18338))
                Dim lReturn As Integer
                ' The window's accessible object is returned in paneAccessible. lReturn is not
                ' checked, so a failure shows up only as an exception on the next member call.
                lReturn = AccessibleObjectFromWindow(hTarget, 0, accessibleGuid, paneAccessible)

                Dim childCount As Integer
                childCount = paneAccessible.accChildCount
                ' The array length equals the reported child count. For example, a count of 5
                ' gives indexes 0 to 4.
                ReDim paneChildren(childCount - 1)
                Dim obtainedCount As Integer
                lReturn = AccessibleChildren(paneAccessible, 0, childCount, paneChildren, obtainedCount)
                Dim paneIndex As Integer
                For paneIndex = 0 To obtainedCount - 1
                    ' Only object children can be groups, so integer child IDs are skipped.
                    If IsReference(paneChildren(paneIndex)) = True Then
                        If paneChildren(paneIndex).accName = groupName Then
                            groupAccessible = paneChildren(paneIndex)
                            ' childCount is reused to size the group's array. If no child matches
                            ' groupName, it keeps the pane's count and groupAccessible stays
                            ' Nothing. The following call then raises an exception, and the Catch
                            ' ends the method quietly.
                            childCount = groupAccessible.accChildCount
                            Exit For
                        End If
                    End If
                Next

                ReDim groupChildren(childCount - 1)
                lReturn = AccessibleChildren(groupAccessible, 0, childCount, groupChildren, obtainedCount)
                Dim groupIndex As Integer
                ' The loop runs over childCount, the group's reported count, rather than
                ' obtainedCount.
                For groupIndex = 0 To childCount - 1
                    ' Here only integer child IDs are examined, because a simple element is
                    ' queried through its parent, as in groupAccessible.accRole(childId).
                    If IsReference(groupChildren(groupIndex)) = False Then
                        ' The element must match buttonName through the group's default member and
                        ' must have role 44.
                        If (groupAccessible(groupChildren(groupIndex)) = buttonName) And (groupAccessible.accRole(groupChildren(groupIndex)) = 44) Then
                            ' The default action runs only for the three accepted state values, 0,
                            ' 1048576 and 1048580. Any other state leaves the element as it is.
                            If (groupAccessible.accState(groupChildren(groupIndex)) = 0) Or (groupAccessible.accState(groupChildren(groupIndex)) = 1048576) Or (groupAccessible.accState(groupChildren(groupIndex)) = 1048580) Then
                                groupAccessible.accDoDefaultAction(groupChildren(groupIndex))
                            End If
                            ' The loop stops at the first element whose name and role match,
                            ' whether or not its state allowed the action.
                            Exit For
                        End If
                    End If
                Next
            Catch ex As Exception
            End Try
        End Sub
        ''' <summary>
        ''' Finds a control window under Word's window and double-clicks it with real mouse input.
        ''' The user's cursor position is restored afterwards.
        ''' </summary>
        Public Sub ClickFormattingPaneButton()
            If StringProtection.StringTable.IsSet(156) = True Then
                Exit Sub
            End If
            Dim wordApp As Microsoft.Office.Interop.Word.Application
            Dim paneVisible As Boolean

            wordApp = Globals.ThisAddIn.Application
            ' A hidden formatting pane ends the method before any window search.
            paneVisible = wordApp.TaskPanes(Microsoft.Office.Interop.Word.WdTaskPanes.wdTaskPaneFormatting).Visible
            If paneVisible = False Then
                Exit Sub
            End If
            Dim paneName As String
            paneName = AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(18432))

            Try
                Dim hParent As Integer
                Dim hChild As Integer
                Dim hCurrent As Integer
                Dim hButton As Integer
                Dim clicked As Integer
                hParent = GetWordWindowHandle()
                Do
                    hChild = FindWindowEx(hParent, hChild, StringProtection.StringTable.GetString(18440), vbNullString)
                    hCurrent = hChild
                    hButton = 0
                    ' Unlike the accessibility version, this descends only one level under each
                    ' matching child.
                    hButton = FindWindowEx(hCurrent, hButton, StringProtection.StringTable.GetString(18478), AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(18508)))
                    If hButton <> 0 Then
                        Dim cursorPos As POINTAPI
                        Dim buttonRect As RECT

                        Call GetCursorPos(cursorPos)
                        Dim rectResult As Integer
                        ' rectResult is not checked. If the call fails, buttonRect stays zeroed
                        ' and the click lands near the screen's top-left corner.
                        rectResult = GetWindowRect(hButton, buttonRect)
                        ' The click point is 10 pixels inside the control's top-left corner. For
                        ' example, a rectangle at Left 800 and Top 200 is clicked at (810, 210).
                        Call SetCursorPos(buttonRect.Left + 10, buttonRect.Top + 10)
                        ' Two back-to-back press-and-release calls make a double click.
                        Call mouse_event(MOUSEEVENTF_LEFTDOWN Or MOUSEEVENTF_LEFTUP, 0, 0, 0, 0)
                        Call mouse_event(MOUSEEVENTF_LEFTDOWN Or MOUSEEVENTF_LEFTUP, 0, 0, 0, 0)
                        ' The cursor goes back to where GetCursorPos found it, so the user's
                        ' pointer seems not to move.
                        Call SetCursorPos(cursorPos.X, cursorPos.Y)
                        ' The clicked flag stops the fallback search below from clicking a second
                        ' time.
                        clicked = 1
                        Exit Do
                    End If
                Loop While hChild > 0
                If clicked = 0 Then
                    ' hChild is 0 after an exhausted scan, so this fallback looks at the first
                    ' direct child of another class and name, with no deeper descent.
                    hChild = FindWindowEx(hParent, hChild, StringProtection.StringTable.GetString(18516), AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(18546)))

                    If hChild <> 0 Then
                        Dim cursorPos As POINTAPI
                        Dim buttonRect As RECT

                        Call GetCursorPos(cursorPos)
                        Dim rectResult As Integer
                        rectResult = GetWindowRect(hChild, buttonRect)
                        Call SetCursorPos(buttonRect.Left + 10, buttonRect.Top + 10)
                        Call mouse_event(MOUSEEVENTF_LEFTDOWN Or MOUSEEVENTF_LEFTUP, 0, 0, 0, 0)
                        Call mouse_event(MOUSEEVENTF_LEFTDOWN Or MOUSEEVENTF_LEFTUP, 0, 0, 0, 0)

                        Call SetCursorPos(cursorPos.X, cursorPos.Y)
                    End If
                End If
            Catch ex As Exception
            End Try
        End Sub
        ''' <summary>
        ''' Finds a window under Word's navigation pane, right-clicks a fixed offset inside it,
        ''' waits, and then left-clicks a second fixed offset. The cursor is restored afterwards.
        ''' </summary>
        Public Sub ClickNavigationPaneItem()
            If StringProtection.StringTable.IsSet(160) = True Then
                Exit Sub
            End If
            Dim wordApp As Microsoft.Office.Interop.Word.Application
            Dim paneVisible As Boolean

            wordApp = Globals.ThisAddIn.Application
            ' This checks the navigation pane rather than the formatting pane. The method does
            ' nothing while that pane is hidden.
            paneVisible = wordApp.TaskPanes(Microsoft.Office.Interop.Word.WdTaskPanes.wdTaskPaneNav).Visible
            If paneVisible = False Then
                Exit Sub
            End If
            Dim paneName As String
            paneName = AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(18554))

            Try
                Dim hParent As Integer
                Dim hChild As Integer
                Dim hCurrent As Integer
                Dim hButton As Integer
                Dim clicked As Integer
                hParent = GetWordWindowHandle()
                Do
                    hChild = FindWindowEx(hParent, hChild, StringProtection.StringTable.GetString(18562), vbNullString)
                    hCurrent = hChild
                    hButton = 0
                    hButton = FindWindowEx(hCurrent, hButton, StringProtection.StringTable.GetString(18600), AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(18630)))
                    If hButton <> 0 Then
                        Dim cursorPos As POINTAPI
                        Dim buttonRect As RECT

                        Call GetCursorPos(cursorPos)
                        Dim rectResult As Integer
                        rectResult = GetWindowRect(hButton, buttonRect)
                        ' The right click lands 100 pixels right and 120 pixels down from the
                        ' window's top-left corner.
                        Call SetCursorPos(buttonRect.Left + 100, buttonRect.Top + 120)
                        Call mouse_event(MOUSEEVENTF_RIGHTDOWN Or MOUSEEVENTF_RIGHTUP, 0, 0, 0, 0)
                        ' The 100 ms pause gives whatever the right click opens time to appear
                        ' before the second click.
                        System.Threading.Thread.Sleep(100)
                        ' The second point is measured from the same rectangle, not from the first
                        ' click. For Left 0 and Top 100, the right click lands at (100, 220) and
                        ' the left click at (180, 470).
                        Call SetCursorPos(buttonRect.Left + 180, buttonRect.Top + 370)
                        Call mouse_event(MOUSEEVENTF_LEFTDOWN Or MOUSEEVENTF_LEFTUP, 0, 0, 0, 0)
                        Call SetCursorPos(cursorPos.X, cursorPos.Y)
                        clicked = 1
                        Exit Do
                    End If
                Loop While hChild > 0
                ' The fallback repeats the same two clicks on a direct child found by class and
                ' name, only when the sibling scan clicked nothing.
                If clicked = 0 Then
                    hChild = FindWindowEx(hParent, hChild, StringProtection.StringTable.GetString(18638), AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(18668)))

                    If hChild <> 0 Then
                        Dim cursorPos As POINTAPI
                        Dim buttonRect As RECT

                        Call GetCursorPos(cursorPos)
                        Dim rectResult As Integer
                        rectResult = GetWindowRect(hChild, buttonRect)
                        Call SetCursorPos(buttonRect.Left + 100, buttonRect.Top + 120)
                        Call mouse_event(MOUSEEVENTF_RIGHTDOWN Or MOUSEEVENTF_RIGHTUP, 0, 0, 0, 0)
                        System.Threading.Thread.Sleep(100)
                        Call SetCursorPos(buttonRect.Left + 180, buttonRect.Top + 370)
                        Call mouse_event(MOUSEEVENTF_LEFTDOWN Or MOUSEEVENTF_LEFTUP, 0, 0, 0, 0)
                        Call SetCursorPos(cursorPos.X, cursorPos.Y)
                    End If
                End If
            Catch ex As Exception
            End Try
        End Sub
    End Module
End Namespace
