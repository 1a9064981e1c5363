' Adds a toolbar button to the host's active explorer window when the add-in starts and removes it
' when the add-in is unloaded. Each click on the button opens a new frmSecurAttachUI window.
' OnConnection stores the application object. If the host is still starting up, the host's later
' OnStartupComplete call builds the button; otherwise OnConnection builds it at once.
' OnDisconnection reuses OnBeginShutdown to delete the button. A button left from an earlier
' session is found by its Tag and reused rather than added twice.
#Region " Add-in Menu Integration "

Imports System
Imports Extensibility
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Core

<GuidAttribute("E0067FE9-9C44-4290-8233-E732FF77D6D5"), ProgIdAttribute("SecurAttach.Connect")> _
Public Class Connect
    Implements Extensibility.IDTExtensibility2

    Private applicationObject As Object
    Private addInInstance As Object
    ''' <summary>
    ''' WithEvents ties MyButton_Click to whichever button object is currently assigned here.
    ''' </summary>
    Private WithEvents MyButton As Microsoft.Office.Core.CommandBarButton

    Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown
        ' Delete errors are swallowed, for example when MyButton is Nothing because startup never
        ' created it.
        Try
            'delete commandbarbutton on main toolbar
            MyButton.Delete()

        Catch ex As System.Exception

        End Try

        MyButton = Nothing
    End Sub

    Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate
    End Sub

    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete

        ' Any failing step, such as no active explorer window, is skipped silently, which can
        ' leave MyButton as Nothing.
        On Error Resume Next

        Dim oCommandBars As Microsoft.Office.Core.CommandBars = _
             applicationObject.ActiveExplorer.CommandBars

        Dim oStandardBar As Microsoft.Office.Core.CommandBar = oCommandBars.Item("Standard")

        'tests whether toolbar button has been deleted
        MyButton = CType(oStandardBar.FindControl(, , "SecurAttachButton", , ), CommandBarButton)

        If MyButton Is Nothing Then

            'add to standard toolbar
            MyButton = CType(oStandardBar.Controls.Add(1), _
                     CommandBarButton)

            'set properties and icon

            With MyButton

                .Style = MsoButtonStyle.msoButtonIcon

                'form which contains buttonface icon
                Dim tForm As New frmSecurAttachUI
                'set icon
                System.Windows.Forms.Clipboard.SetDataObject(tForm.Icon.ToBitmap())
                ' PasteFace takes its image from the clipboard, so SetDataObject must run first;
                ' the user's clipboard contents are replaced.
                .PasteFace()
                tForm.Dispose()

                .Tag = "SecurAttachButton"
                ' OnAction names this add-in by its ProgId.
                .OnAction = "!<SecurAttach.Connect>"
                .Visible = True

            End With

        End If

        'release objects
        oStandardBar = Nothing
        oCommandBars = Nothing

    End Sub
    Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnDisconnection

        On Error Resume Next

        ' The host calls OnBeginShutdown itself when it closes, so it is called here only for
        ' other kinds of removal.
        If RemoveMode <> Extensibility.ext_DisconnectMode.ext_dm_HostShutdown Then
            OnBeginShutdown(custom)
        End If

        applicationObject = Nothing

    End Sub

    Public Sub OnConnection(ByVal application As Object, ByVal connectMode As Extensibility.ext_ConnectMode, ByVal addInInst As Object, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnConnection

        applicationObject = application
        addInInstance = addInInst

        ' After host startup the host raises no OnStartupComplete for this add-in, so it is called
        ' directly.
        If connectMode <> Extensibility.ext_ConnectMode.ext_cm_Startup Then
            OnStartupComplete(custom)
        End If

    End Sub

    Private Sub MyButton_Click(ByVal Ctrl As Microsoft.Office.Core.CommandBarButton, ByRef CancelDefault As Boolean) Handles MyButton.Click
        Dim frmMain As New frmSecurAttachUI
        frmMain.Show()
    End Sub

End Class
#End Region
