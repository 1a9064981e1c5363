' Stand-in for Microsoft Outlook, which can't be had here. It plays Outlook's part for COM
' add-ins and no more: it loads each add-in named on its command line by ProgId, shows the
' Standard toolbar of its one explorer, unloads and loads add-ins as the COM Add-ins dialog
' does, and shuts them down when its window closes.
'   mono Outlook.exe SecurAttach.Connect
Namespace Outlook

    ''' <summary>Outlook's application object, as add-ins read it late-bound.</summary>
    Public Class Application
        Public ReadOnly Property ActiveExplorer As New Explorer
    End Class

    Public Class Explorer
        Public ReadOnly Property CommandBars As New CommandBars

        Public Sub New()
            CommandBars.Add("Standard")
        End Sub
    End Class

    ''' <summary>Outlook's main window: the Standard toolbar, and the COM Add-ins menu.</summary>
    Public Class MainWindow
        Inherits Form

        Public ReadOnly Application As New Application
        Private ReadOnly loaded As New Dictionary(Of String, IDTExtensibility2)
        Private ReadOnly toolbar As New ToolStrip
        Private ReadOnly addInsMenu As New ToolStripMenuItem("COM Add-ins")

        ''' <summary>Starts Outlook: each add-in is connected, then told that startup is complete.</summary>
        Public Sub New(ByVal progIds As String())
            Text = "Outlook"
            ClientSize = New Size(480, 200)
            Dim menu As New MenuStrip
            menu.Items.Add(addInsMenu)
            Controls.Add(toolbar)
            Controls.Add(menu)
            For Each progId As String In progIds
                Dim item As New ToolStripMenuItem(progId)
                AddHandler item.Click, Sub() If item.Checked Then UnloadAddIn(progId) Else LoadAddIn(progId, ext_ConnectMode.ext_cm_AfterStartup)
                addInsMenu.DropDownItems.Add(item)
                LoadAddIn(progId, ext_ConnectMode.ext_cm_Startup)
            Next
            For Each addIn As IDTExtensibility2 In loaded.Values
                addIn.OnStartupComplete(New Object() {})
            Next
            ShowState()
        End Sub

        Public Sub LoadAddIn(ByVal progId As String, ByVal mode As ext_ConnectMode)
            loaded(progId) = CType(CreateObject(progId), IDTExtensibility2)
            loaded(progId).OnConnection(Application, mode, Nothing, New Object() {})
            ShowState()
        End Sub

        Public Sub UnloadAddIn(ByVal progId As String)
            loaded(progId).OnDisconnection(ext_DisconnectMode.ext_dm_UserClosed, New Object() {})
            loaded.Remove(progId)
            ShowState()
        End Sub

        ''' <summary>Shows the Standard toolbar as it is now, and which add-ins are loaded.</summary>
        Private Sub ShowState()
            toolbar.Items.Clear()
            For Each button As CommandBarButton In Application.ActiveExplorer.CommandBars.Item("Standard").Controls
                If button.Visible Then
                    ' A button with no face shows its Tag instead, so that it can still be seen.
                    Dim item As New ToolStripButton(If(button.Picture Is Nothing, button.Tag, ""), button.Picture)
                    AddHandler item.Click, Sub() button.Execute()
                    toolbar.Items.Add(item)
                End If
            Next
            For Each item As ToolStripMenuItem In addInsMenu.DropDownItems
                item.Checked = loaded.ContainsKey(item.Text)
            Next
        End Sub

        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            For Each addIn As IDTExtensibility2 In loaded.Values
                addIn.OnBeginShutdown(New Object() {})
            Next
            For Each addIn As IDTExtensibility2 In loaded.Values
                addIn.OnDisconnection(ext_DisconnectMode.ext_dm_HostShutdown, New Object() {})
            Next
            loaded.Clear()
            MyBase.OnFormClosed(e)
        End Sub
    End Class

    Module Program
        <STAThread()> _
        Sub Main(ByVal args As String())
            System.Windows.Forms.Application.Run(New MainWindow(args))
        End Sub
    End Module

End Namespace
