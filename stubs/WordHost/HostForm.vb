' Host example: a stand-in for Word's window. It shows the add-in's ribbon (tabs, groups, controls
' from the ribbon XML, asking the add-in's callbacks for labels, visibility, state and menus), the
' active document's text, and a log of what Word was asked to do. Nothing here is the add-in.
Imports System.Drawing
Imports Word = Microsoft.Office.Interop.Word


Public Class HostForm
    Inherits Form

    Private ReadOnly host As RibbonHost
    Private ReadOnly app As Word.Application
    Private ReadOnly tabs As New TabControl With {.Dock = DockStyle.Top, .Height = 400}
    Private ReadOnly docText As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Font = New Font(FontFamily.GenericMonospace, 10)}
    Private ReadOnly log As New ListBox With {.Dock = DockStyle.Bottom, .Height = 110}
    Private ReadOnly docs As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 300}
    Private seen As Integer

    Public Sub New(ByVal h As RibbonHost)
        host = h
        app = h.App
        Text = "Word (stand-in)"
        Size = New Size(1200, 850)
        Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 30}
        Dim openBtn As New Button With {.Text = "Open...", .AutoSize = True}
        Dim newBtn As New Button With {.Text = "New", .AutoSize = True}
        Dim saveBtn As New Button With {.Text = "Save", .AutoSize = True}
        AddHandler openBtn.Click, Sub()
                                      Using dlg As New OpenFileDialog With {.Filter = "Word|*.docx;*.docm;*.dotx;*.dotm;*.doc;*.dot|Text|*.txt|All|*.*"}
                                          If dlg.ShowDialog(Me) = DialogResult.OK Then Run(Sub() app.Documents.Open(dlg.FileName))
                                      End Using
                                  End Sub
        AddHandler newBtn.Click, Sub() Run(Sub() app.Documents.Add())
        AddHandler saveBtn.Click, Sub() Run(Sub() app.ActiveDocument.Save())
        AddHandler docs.SelectionChangeCommitted, Sub() Run(Sub() app.Documents(docs.SelectedIndex + 1).Activate())
        bar.Controls.AddRange(New Control() {openBtn, newBtn, saveBtn, New Label With {.Text = "Document:", .AutoSize = True, .Padding = New Padding(0, 6, 0, 0)}, docs})
        Controls.Add(docText)
        Controls.Add(log)
        Controls.Add(tabs)
        Controls.Add(bar)
        Refresh2()
    End Sub

    ''' <summary>Runs an action of the user's; an error is logged, then everything is shown again.</summary>
    Private Sub Run(ByVal action As Action)
        Try
            action()
        Catch ex As Exception
            Note("error: " & ex.GetType().Name & ": " & ex.Message)
        End Try
        If app.HasQuit Then Close() : Return
        Refresh2()
    End Sub

    Private Sub Note(ByVal line As String)
        log.Items.Add(line)
        log.TopIndex = Math.Max(0, log.Items.Count - 1)
    End Sub

    ''' <summary>Asks a callback; an error counts as Office's default and is logged.</summary>
    Private Function Safe(Of T)(ByVal f As Func(Of T), ByVal dflt As T) As T
        Try
            Return f()
        Catch ex As Exception
            Note("callback error: " & ex.Message)
            Return dflt
        End Try
    End Function

    ''' <summary>
    ''' The ribbon is rebuilt and every callback is asked again after each action, whereas Word
    ''' keeps callback results until the add-in invalidates the ribbon or a control.
    ''' </summary>
    Private Sub Refresh2()
        Dim selected As Integer = tabs.SelectedIndex
        ' The ribbon stays scrolled where the user left it.
        Dim scrolled As Point = If(tabs.SelectedTab Is Nothing, Point.Empty, CType(tabs.SelectedTab.Controls(0), ScrollableControl).AutoScrollPosition)
        tabs.TabPages.Clear()
        For Each tab As XElement In host.Xml.Descendants(RibbonHost.CustomUI + "tab")
            Dim e As XElement = tab
            Dim visible As Boolean = Safe(Function() host.Visible(e), True)
            ' A hidden tab still appears here, marked in its title and left empty, whereas Word
            ' does not show hidden tabs at all.
            Dim page As New TabPage(Safe(Function() host.Label(e), "?") & If(visible, "", " (hidden)"))
            Dim flow As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True}
            If visible Then
                For Each g As XElement In tab.Elements(RibbonHost.CustomUI + "group")
                    flow.Controls.Add(GroupBox(g))
                Next
            End If
            page.Controls.Add(flow)
            tabs.TabPages.Add(page)
        Next
        If selected >= 0 AndAlso selected < tabs.TabPages.Count Then tabs.SelectedIndex = selected
        If tabs.SelectedTab IsNot Nothing Then CType(tabs.SelectedTab.Controls(0), ScrollableControl).AutoScrollPosition = New Point(-scrolled.X, -scrolled.Y)
        docs.Items.Clear()
        For Each d As Word.Document In app.Documents
            docs.Items.Add(d.FullName)
        Next
        If app.Windows.Count > 0 Then
            docs.SelectedIndex = app.Documents.ToList().IndexOf(app.ActiveDocument)
            Dim d As Word.Document = app.ActiveDocument
            Text = d.Name & " - Word (stand-in), page count " & CStr(d.Content.Information(Word.WdInformation.wdNumberOfPagesInDocument))
            docText.Text = ShowMarks(d.Content.Text)
        Else
            Text = "Word (stand-in)"
            docText.Text = ""
        End If
        For Each line As String In app.CommandBars.Executed.Skip(seen)
            Note("Word command: " & line)
        Next
        seen = app.CommandBars.Executed.Count
    End Sub

    ''' <summary>Word's text with its marks made visible.</summary>
    Public Shared Function ShowMarks(ByVal t As String) As String
        Return t.Replace(ChrW(13) & ChrW(7), "¤").Replace(ChrW(7), "").Replace(ChrW(11), "↵" & vbCrLf).Replace(ChrW(12), vbCrLf & "──── break ────" & vbCrLf).Replace(ChrW(1), "[picture]").Replace(vbCr, "¶" & vbCrLf)
    End Function

    Private Function GroupBox(ByVal g As XElement) As Control
        Dim box As New GroupBox With {.Text = Safe(Function() host.Label(g), "?")}
        ' Columns of controls, as wide as they need: the group grows to hold them all.
        Dim flow As New FlowLayoutPanel With {.Location = New Point(3, 16), .Size = New Size(4000, 150), .FlowDirection = FlowDirection.TopDown, .WrapContents = True}
        AddControls(flow, g)
        flow.PerformLayout()
        flow.Width = flow.Controls.Cast(Of Control)().Select(Function(c) c.Right + c.Margin.Right).DefaultIfEmpty(0).Max()
        box.Controls.Add(flow)
        box.Size = New Size(flow.Right + 3, flow.Bottom + 3)
        Return box
    End Function

    Private Sub AddControls(ByVal flow As FlowLayoutPanel, ByVal parent As XElement)
        For Each e As XElement In parent.Elements()
            Dim c As XElement = e
            If Not Safe(Function() host.Visible(c), True) Then Continue For
            ' Control kinds not named below, such as comboBox, dropDown and editBox, are not drawn
            ' here, though Word shows them.
            Select Case e.Name.LocalName
                Case "box", "buttonGroup"
                    AddControls(flow, e)
                Case "separator", "menuSeparator"
                Case "button"
                    Dim b As New Button With {.Text = Safe(Function() host.Label(c), "?"), .AutoSize = True, .Enabled = Safe(Function() host.Enabled(c), True)}
                    AddHandler b.Click, Sub() Run(Sub() host.Click(host.Control(c).Id))
                    flow.Controls.Add(b)
                Case "toggleButton", "checkBox"
                    Dim b As New CheckBox With {.Text = Safe(Function() host.Label(c), "?"), .AutoSize = True, .Checked = Safe(Function() host.Pressed(c), False), .Enabled = Safe(Function() host.Enabled(c), True)}
                    If e.Name.LocalName = "toggleButton" Then b.Appearance = Appearance.Button
                    AddHandler b.Click, Sub() Run(Sub() host.Click(host.Control(c).Id, b.Checked))
                    flow.Controls.Add(b)
                Case "labelControl"
                    flow.Controls.Add(New Label With {.Text = Safe(Function() host.Label(c), ""), .AutoSize = True})
                Case "menu", "splitButton", "dynamicMenu", "gallery"
                    Dim b As New Button With {.Text = Safe(Function() host.Label(If(c.Name.LocalName = "splitButton", If(c.Elements().FirstOrDefault(), c), c)), "?") & " ▾", .AutoSize = True}
                    AddHandler b.Click, Sub() Safe(Function() ShowMenu(b, c), False)
                    flow.Controls.Add(b)
            End Select
        Next
    End Sub

    Private Function ShowMenu(ByVal owner As Control, ByVal e As XElement) As Boolean
        Dim strip As New ContextMenuStrip
        If e.Name.LocalName = "gallery" Then
            ' Only static item elements are listed, so a gallery filled through getItemCount and
            ' getItemLabel callbacks shows empty here, unlike in Word.
            For Each item As XElement In e.Elements(RibbonHost.CustomUI + "item")
                Dim it As XElement = item
                strip.Items.Add(If(CStr(it.Attribute("label")), CStr(it.Attribute("id"))), Nothing, Sub() Run(Sub() host.Choose(CStr(e.Attribute("id")), CStr(it.Attribute("id")))))
            Next
        Else
            Dim menu As XElement = If(e.Name.LocalName = "dynamicMenu", host.Content(CStr(e.Attribute("id"))), e)
            ' Every descendant with onAction goes into one flat list, so submenus and separators
            ' are not nested as Word shows them.
            For Each item As XElement In menu.Descendants().Where(Function(x) x.Attribute("onAction") IsNot Nothing)
                Dim it As XElement = item
                Dim toggle As Boolean = it.Name.LocalName = "toggleButton" OrElse it.Name.LocalName = "checkBox"
                If Not Safe(Function() host.Visible(it), True) Then Continue For
                Dim mi As New ToolStripMenuItem(Safe(Function() host.Label(it), "?")) With {.Enabled = Safe(Function() host.Enabled(it), True)}
                If toggle Then mi.Checked = Safe(Function() host.Pressed(it), False)
                Dim pressed As Boolean? = If(toggle, New Boolean?(Not mi.Checked), Nothing)
                AddHandler mi.Click, Sub() Run(Sub() host.ClickIn(menu, CStr(it.Attribute("id")), pressed))
                strip.Items.Add(mi)
            Next
        End If
        strip.Show(owner, New Point(0, owner.Height))
        Return True
    End Function
End Class

Public Module Program
    ''' <summary>WordHost [document]: opens the document (or a new one) and starts the add-in.</summary>
    <STAThread()>
    Public Sub Main(ByVal args() As String)
        Application.EnableVisualStyles()
        Dim app As New Word.Application()
        If args.Length > 0 Then app.Documents.Open(args(0)) Else app.Documents.Add()
        Dim host As New RibbonHost(app)
        Application.Run(New HostForm(host))
    End Sub
End Module
