''' <summary>The main window, frmSecurAttachUI, and its registration dialog, as the toolbar button opens them.</summary>
Public Class MainWindowTests
    Inherits WindowTest

    ''' <summary>
    ''' Open sets this window, and every helper below reads its controls.
    ''' </summary>
    Private window As SecurAttach.frmSecurAttachUI

    ''' <summary>Opens a new main window; returns the trial message it shows first.</summary>
    Private Function Open() As String
        ' Answering clicks OK on the trial box that Show raises, and Texts.Last is that box's
        ' message.
        window = New SecurAttach.frmSecurAttachUI
        Answering(AddressOf window.Show)
        Return Texts.Last()
    End Function

    ''' <summary>
    ''' The Controls indexer finds a direct child by Name and gives Nothing for an unknown name, so
    ''' a misspelt name fails at the cast's first use.
    ''' </summary>
    Private Function Control(Of T As System.Windows.Forms.Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls(name), T)
    End Function

    ''' <summary>
    ''' Queued answers go to the message boxes in order, and any box after them gets OK.
    ''' </summary>
    Private Sub Click(ByVal name As String, ParamArray ByVal buttons As String())
        Answering(AddressOf Control(Of Button)(window, name).PerformClick, buttons)
    End Sub

    Private ReadOnly Property List As CheckedListBox
        Get
            Return Control(Of CheckedListBox)(window, "listExt")
        End Get
    End Property

    Private Sub Check(ParamArray ByVal extensions As String())
        For Each extension As String In extensions
            ' IndexOf returns -1 for an extension that isn't listed, and SetItemChecked then
            ' throws, so a typo fails the test.
            List.SetItemChecked(List.Items.IndexOf(extension), True)
        Next
    End Sub

    ''' <summary>
    ''' Nothing means either no key or no value, which keeps "never written" apart from the empty
    ''' string that allows nothing.
    ''' </summary>
    Private Function Allowed(ByVal version As String) As Object
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & version & "\Outlook\Security")
        Return If(key Is Nothing, Nothing, key.GetValue("Level1Remove"))
    End Function

    <Fact>
    Public Sub FirstOpeningStartsTheTrial()
        Assert.Contains("fully-functional for 15 days", Open())
        Assert.NotNull(Registry.LocalMachine.OpenSubKey(StatusKey).GetValue("SAID100"))
        Assert.True(Control(Of Button)(window, "btnRegister").Visible)
        Assert.True(List.Enabled)
        ' Opening alone leaves an empty Level1Remove for 10.0, with no click on Apply.
        Assert.Equal("", Allowed("10.0"))
    End Sub

    <Fact>
    Public Sub ActiveTrialNamesItsExpiryDate()
        ' Fourteen days ago is inside the 15-day trial: installed 14 days ago, it expires
        ' tomorrow, shown as a short date.
        Dim installed As Date = Now.AddDays(-14)
        ' The install stamp is stored as Ticks in decimal text.
        Registry.LocalMachine.CreateSubKey(StatusKey).SetValue("SAID100", installed.Ticks.ToString)
        Assert.Contains("This trial will expire on " & installed.AddDays(15).ToShortDateString, Open())
        Assert.True(Control(Of Button)(window, "btnRegister").Visible)
        Assert.True(List.Enabled)
    End Sub

    <Theory>
    <InlineData(16, Nothing)>
    <InlineData(Nothing, Nothing)>
    <InlineData(1, "refused by the key library")>
    Public Sub ExpiredTrialShowsTheSettingsButLocksThem(ByVal daysAgo As Object, ByVal registrationNumber As String)
        Dim status As RegistryKey = Registry.LocalMachine.CreateSubKey(StatusKey)
        ' A single space is a stamp that holds no tick count, and the trial still counts as
        ' expired.
        status.SetValue("SAID100", If(daysAgo Is Nothing, " ", Now.AddDays(-CInt(daysAgo)).Ticks.ToString))
        ' A recent stamp with a number the key library refuses also counts as expired.
        If registrationNumber IsNot Nothing Then status.SetValue("SAAU100", registrationNumber)
        ' While locked, the window still reads the allowed extensions and checks them.
        Registry.CurrentUser.CreateSubKey(SecurityKey).SetValue("Level1Remove", ".exe")

        Assert.Contains("This trial has expired", Open())
        Assert.Equal({".exe"}, List.CheckedItems.Cast(Of String))
        For Each name As String In {"listExt", "btnSelectAll", "btnDeSelectAll", "btnApplyChanges"}
            Assert.False(window.Controls(name).Enabled, name)
        Next
        Assert.True(Control(Of Button)(window, "btnRegister").Visible)
    End Sub

    <Fact>
    Public Sub ListChecksTheAllowedExtensions()
        ' Only .bat and .exe come back checked, so .zip is not among the 46 items. The checked
        ' items follow list order.
        Registry.CurrentUser.CreateSubKey(SecurityKey).SetValue("Level1Remove", ".exe;.bat;.zip")
        Open()
        Assert.Equal(46, List.Items.Count)
        Assert.Equal({".bat", ".exe"}, List.CheckedItems.Cast(Of String))
        ' Checks loaded from the registry are no change, so Apply stays disabled.
        Assert.False(window.Controls("btnApplyChanges").Enabled)
    End Sub

    <Fact>
    Public Sub AllowAllAndBlockAllCheckEveryItemAndEnableApply()
        Open()
        Click("btnSelectAll")
        Assert.Equal(46, List.CheckedItems.Count)
        Assert.True(window.Controls("btnApplyChanges").Enabled)
        Click("btnDeSelectAll")
        Assert.Equal(0, List.CheckedItems.Count)
    End Sub

    <Fact>
    Public Sub ApplyWritesTheCheckedExtensionsWhereOfficeIsInstalled()
        ' Only 9.0 exists beforehand. Afterwards 9.0 and 10.0 hold the list and 11.0 is still
        ' absent, so 10.0 is written whether or not its key was there.
        Registry.CurrentUser.CreateSubKey("Software\Microsoft\Office\9.0")
        Open()
        ' The order of checking doesn't matter: the value is written in list order as ".bat;.exe".
        Check(".exe", ".bat")
        Assert.True(window.Controls("btnApplyChanges").Enabled)
        Click("btnApplyChanges")
        Assert.StartsWith("Changes have been applied", Texts.Last())
        Assert.Equal(".bat;.exe", Allowed("10.0"))
        Assert.Equal(".bat;.exe", Allowed("9.0"))
        Assert.Null(Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\11.0"))
        ' Apply disables itself once the values are written.
        Assert.False(window.Controls("btnApplyChanges").Enabled)
    End Sub

    <Fact>
    Public Sub ApplyWithNothingCheckedBlocksEverything()
        Registry.CurrentUser.CreateSubKey("Software\Microsoft\Office\11.0")
        Registry.CurrentUser.CreateSubKey(SecurityKey).SetValue("Level1Remove", ".exe")
        Open()
        Click("btnDeSelectAll")
        Click("btnApplyChanges")
        ' An empty value blocks every extension, for each version whose key exists.
        Assert.Equal("", Allowed("10.0"))
        Assert.Equal("", Allowed("11.0"))
        Assert.Null(Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\9.0"))
    End Sub

    <Theory>
    <InlineData("Yes", ".exe")>
    <InlineData("No", "")>
    Public Sub CloseAsksToSaveUnappliedChanges(ByVal answer As String, ByVal saved As String)
        Open()
        Check(".exe")
        ' The answer goes to the save prompt, and Yes writes the checked extensions before the
        ' window hides.
        Click("btnCancel", answer)
        Assert.Contains("Do you wish to save them?", Texts.Last())
        Assert.Equal(saved, Allowed("10.0"))
        Assert.False(window.Visible)
    End Sub

    <Fact>
    Public Sub VersionInfoShowsTheFileVersion()
        Open()
        Click("btnVerInfo")
        Assert.Equal("SecurAttach: Version #1.0", Texts.Last())
    End Sub

    <Fact>
    Public Sub RegistrationDialogShowsTheSystemIdKey()
        Dim shown As String = Nothing
        ' The registration dialog is modal but not a message box, so WindowTest hands it here.
        ' Register Later closes it, which lets the click on btnRegister return.
        OnDialog = Sub(dialog)
                       shown = dialog.Controls("txtCK").Text
                       Control(Of Button)(dialog, "btnRegLater").PerformClick()
                   End Sub
        Open()
        Click("btnRegister")
        ' The dialog shows the same digest the key library computes for this machine and user.
        Assert.Equal(New SerialKeyValidator.SerKeyVal().getSystemChallengeKey(), shown)
    End Sub

    <Fact>
    Public Sub RefusedRegistrationNumberIsNotStored()
        Dim stillOpen As Boolean
        OnDialog = Sub(dialog)
                       ' The spaces around the number change nothing, since the key library
                       ' refuses every number.
                       dialog.Controls("txtAK").Text = " 1234-5678 "
                       Control(Of Button)(dialog, "btnReg").PerformClick()
                       ' Read before closing: a refused number leaves the dialog open.
                       stillOpen = dialog.Visible
                       Control(Of Button)(dialog, "btnRegLater").PerformClick()
                   End Sub
        Open()
        Click("btnRegister")
        Assert.Equal("Sorry, Invalid Key!!", Texts.Last())
        Assert.True(stillOpen)
        ' A refused number stores no SAAU100, so the Register button stays visible.
        Assert.Null(Registry.LocalMachine.OpenSubKey(StatusKey).GetValue("SAAU100"))
        Assert.True(window.Controls("btnRegister").Visible)
    End Sub

End Class
