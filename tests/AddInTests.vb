''' <summary>SecurAttach.Connect as Outlook, the stand-in in stubs/Outlook, loads it by its ProgId.</summary>
Public Class AddInTests
    Inherits WindowTest

    Private Const ProgId As String = "SecurAttach.Connect"

    ''' <summary>
    ''' The Explorer constructor makes the Standard toolbar. Item indexes a dictionary, so an
    ''' unknown name throws.
    ''' </summary>
    Private Shared Function Standard(ByVal outlook As Outlook.MainWindow) As CommandBar
        Return outlook.Application.ActiveExplorer.CommandBars.Item("Standard")
    End Function

    <Fact>
    Public Sub StartupPutsOneButtonOnTheStandardToolbar()
        Dim outlook As New Outlook.MainWindow({ProgId})
        ' FindControl matches on Tag alone and returns Nothing when no button carries it.
        Dim button As CommandBarButton = Standard(outlook).FindControl(Tag:="SecurAttachButton")
        Assert.Equal(1, Standard(outlook).Controls.Count)
        Assert.Equal("!<SecurAttach.Connect>", button.OnAction)
        Assert.Equal(MsoButtonStyle.msoButtonIcon, button.Style)
        Assert.True(button.Visible)

        ' Started again, it finds its button by the Tag and adds none.
        Dim again As IDTExtensibility2 = CType(CreateObject(ProgId), IDTExtensibility2)
        ' A second instance on the same Application must find the existing button by its Tag and
        ' reuse it, so the count stays at 1.
        again.OnConnection(outlook.Application, ext_ConnectMode.ext_cm_Startup, Nothing, New Object() {})
        again.OnStartupComplete(New Object() {})
        Assert.Equal(1, Standard(outlook).Controls.Count)
    End Sub

    <Fact>
    Public Sub LoadedAfterStartupMakesTheButtonAtOnce()
        ' No add-in is loaded at startup, so the button can come only from LoadAddIn in
        ' after-startup mode, where OnStartupComplete is never called.
        Dim outlook As New Outlook.MainWindow({})
        outlook.LoadAddIn(ProgId, ext_ConnectMode.ext_cm_AfterStartup)
        Assert.NotNull(Standard(outlook).FindControl(Tag:="SecurAttachButton"))
    End Sub

    <Fact>
    Public Sub EachClickOnTheButtonOpensAMainWindow()
        Dim outlook As New Outlook.MainWindow({ProgId})
        ' MenuStrip derives from ToolStrip, so it is excluded to reach the toolbar that ShowState
        ' fills.
        Dim toolbar As ToolStrip = outlook.Controls.OfType(Of ToolStrip).First(Function(bar) Not TypeOf bar Is MenuStrip)
        Answering(AddressOf toolbar.Items(0).PerformClick)
        Answering(AddressOf toolbar.Items(0).PerformClick)
        ' Two clicks must leave two visible windows, not one window reused.
        Assert.Equal(2, Application.OpenForms.OfType(Of SecurAttach.frmSecurAttachUI).Count(Function(window) window.Visible))
    End Sub

    <Fact>
    Public Sub UnloadingTakesTheButtonOff()
        Dim outlook As New Outlook.MainWindow({ProgId})
        outlook.UnloadAddIn(ProgId)
        Assert.Equal(0, Standard(outlook).Controls.Count)
    End Sub

    <Fact>
    Public Sub OutlookShuttingDownTakesTheButtonOff()
        Dim outlook As New Outlook.MainWindow({ProgId})
        ' Shown first, the form has a window for Close to close, so FormClosed runs and
        ' disconnects every loaded add-in.
        outlook.Show()
        outlook.Close()
        Assert.Equal(0, Standard(outlook).Controls.Count)
    End Sub

End Class
