Imports Microsoft.Win32
Imports extensibility
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Text

''' <summary>
''' Main window. A checked item in listExt is an extension the user allows, and it is written to
''' Outlook's Level1Remove value. An unchecked item stays blocked.
''' </summary>
Public Class frmSecurAttachUI

#Region "Vars Section"
    ''' <summary>
    ''' Trial and registration states returned by userRegistered. Callers compare them as plain
    ''' integers, so the numeric values are what matter.
    ''' </summary>
    Private Enum regStatus
        REG_STATUS_TRIAL_NEW = 0
        REG_STATUS_TRIAL_ACTIVE = 100
        REG_STATUS_TRIAL_EXPIRED = 110
        REG_STATUS_REGISTERED = 200
    End Enum
#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "Private Functions Section"
    Private Function userRegistered() As Integer
        Dim dttmLocalTime As Date = Now
        With Registry.LocalMachine
            ' Opening this key for writing and creating it both need write access to HKLM. If the
            ' key is missing, this is treated as a first run.
            Dim regkey As RegistryKey = .OpenSubKey("SYSTEM\SystemSASettings\StatusSASettings\", True)
            If regkey Is Nothing Then
                regkey = Registry.LocalMachine.CreateSubKey("SYSTEM\SystemSASettings\StatusSASettings\")
                ' Install time is stored as a tick count string. Every later trial check rebuilds
                ' the install date from this value.
                regkey.SetValue("SAID100", dttmLocalTime.Ticks.ToString)
                userRegistered = regStatus.REG_STATUS_TRIAL_NEW
            Else
                Dim userKey As Object = regkey.GetValue("SAAU100")
                ' User is not registered
                If userKey Is Nothing Then
                    Dim objUniqID As Object = regkey.GetValue("SAID100")
                    ' An install stamp that is missing or blank counts as expired, not as a new
                    ' trial.
                    If objUniqID Is Nothing OrElse objUniqID.ToString.Trim = "" Then
                        Return regStatus.REG_STATUS_TRIAL_EXPIRED
                    Else
                        ' In case that a user has chopped away the registration key, check install time and compare that with 15 days of trial period.
                        Dim dttmInstalledOn As Date
                        ' This adds the stored ticks to a zero Date, which rebuilds the install
                        ' moment. Text that is not an integer makes Convert.ToInt64 throw.
                        dttmInstalledOn = dttmInstalledOn.AddTicks(Convert.ToInt64(objUniqID.ToString.Trim))
                        Dim dttmTrialExpiresOn As Date
                        ' 15 days is 12,960,000,000,000 ticks. The trial ends on the same clock
                        ' time 15 days after install.
                        dttmTrialExpiresOn = dttmInstalledOn.AddDays(15)
                        ' The test is a strict less-than, so the trial is still active at the
                        ' exact expiry moment.
                        If dttmTrialExpiresOn < dttmLocalTime Then
                            userRegistered = regStatus.REG_STATUS_TRIAL_EXPIRED
                        Else
                            userRegistered = regStatus.REG_STATUS_TRIAL_ACTIVE
                        End If
                    End If
                Else
                    ' Once a key is present, the install date is not checked at all. Only the
                    ' key's validation decides between registered and expired.
                    Dim oValidator As New SerialKeyValidator.SerKeyVal()
                    If oValidator.validateAuthenticateKey(userKey.ToString) Then
                        userRegistered = regStatus.REG_STATUS_REGISTERED
                    Else
                        userRegistered = regStatus.REG_STATUS_TRIAL_EXPIRED
                    End If
                End If
            End If
        End With
    End Function

    Private Sub initDataForForm()
        Dim keyVal As String
        'Need to get the text from the registry so that we can initialize the string, and the checked list 
        'State of the text fields.
        With Registry.CurrentUser
            ' Only the 10.0 key is read to set up the list. The key and an empty Level1Remove are
            ' created here, which applyChanges relies on later.
            Dim regkey As RegistryKey = .OpenSubKey("Software\Microsoft\Office\10.0\Outlook\Security", True)

            If regkey Is Nothing Then
                regkey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Office\10.0\Outlook\Security")
            End If
            Dim objAllowedVal As Object = regkey.GetValue("Level1Remove")
            If objAllowedVal Is Nothing Then
                regkey.SetValue("Level1Remove", "")
                keyVal = ""
            Else
                keyVal = objAllowedVal.ToString
            End If
            regkey.Close()
        End With
        'Convert the current definition into the pieces that are checked.
        loadListBox(keyVal)
        ' All settings are loaded.  User has to click any of the buttons to make any further changes.
        btnApplyChanges.Enabled = False

    End Sub
#End Region

#Region "Event Handler Section"
    Private Sub frmSecurAttachUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iRetVal As Integer = userRegistered()
        If iRetVal = regStatus.REG_STATUS_TRIAL_NEW Then
            MessageBox.Show("Thank you for trying SecureAttach." & vbCrLf & vbCrLf & _
                            "This program will be fully-functional for 15 days.  Please register" & _
                            vbCrLf & "to enjoy unlimited use." & vbCrLf & vbCrLf & "GaldaTra Software", _
                            "GaldaTra Software", MessageBoxButtons.OK)
            btnRegister.Visible = True
            initDataForForm()
        ElseIf iRetVal = regStatus.REG_STATUS_TRIAL_ACTIVE Then
            ' This reads SAID100 again. It relies on userRegistered having just found it present
            ' and numeric in this branch.
            Dim regkey As RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\SystemSASettings\StatusSASettings\", False)
            Dim expVal As Object = regkey.GetValue("SAID100")
            Dim dttmTrialExpiresOn As Date
            dttmTrialExpiresOn = dttmTrialExpiresOn.AddTicks(Convert.ToInt64(expVal.ToString.Trim))
            dttmTrialExpiresOn = dttmTrialExpiresOn.AddDays(15)
            MessageBox.Show("Thank you for trying SecureAttach." & vbCrLf & vbCrLf & _
                                "This trial will expire on " & dttmTrialExpiresOn.ToShortDateString & _
                                ".  Please register" & vbCrLf & "to enjoy unlimited use." _
                                & vbCrLf & vbCrLf & "GaldaTra Software", _
                                "GaldaTra Software", MessageBoxButtons.OK)
            btnRegister.Visible = True
            initDataForForm()
        ElseIf iRetVal = regStatus.REG_STATUS_TRIAL_EXPIRED Then
            ' The controls are disabled before the list loads, so an expired trial still shows the
            ' current settings but cannot change them.
            listExt.Enabled = False
            btnSelectAll.Enabled = False
            btnDeSelectAll.Enabled = False
            btnApplyChanges.Enabled = False
            MessageBox.Show("Thank you for trying SecureAttach." & vbCrLf & vbCrLf & _
                          "This trial has expired.  To continue using this product, please register." _
                          & vbCrLf & vbCrLf & "GaldaTra Software", _
                          "GaldaTra Software", MessageBoxButtons.OK)
            btnRegister.Visible = True
            initDataForForm()
        ElseIf iRetVal = regStatus.REG_STATUS_REGISTERED Then
            initDataForForm()
        End If
        Me.Show()
    End Sub

    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        Dim dlg As New frmRegisterUI
        dlg.ShowDialog()
        ' The status is checked again after the dialog closes. The Register button hides only if
        ' the check now returns registered.
        Dim iRetVal As Integer = userRegistered()
        If iRetVal = regStatus.REG_STATUS_REGISTERED Then
            btnRegister.Visible = False
        End If

    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' An enabled Apply button is the only sign of unsaved changes.
        If btnApplyChanges.Enabled = True Then
            If MsgBox("You have made changes to the settings." & vbCrLf & "Do you wish to save them?", _
               MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                applyChanges()
            End If
        End If
        Me.Close()
    End Sub


    ''' <summary>
    ''' Takes and Array datatype and populates an ArrayList object with the array elements
    ''' </summary>
    ''' <param name="arr">Data converted into an array datatype</param>
    ''' <returns>Data that is converted in ArrayList data type</returns>
    ''' <remarks>Many APIs use the Array datatype, and this is not the best datatyope for easy
    ''' manipulation so we convert it to a more friendly data format</remarks>
    Private Function getArrayListFromArray(ByVal arr As Array) As ArrayList
        Dim myArr As New ArrayList()
        For i As Integer = 0 To arr.Length - 1
            myArr.Add(arr(i))
        Next
        Return myArr
    End Function

    ''' <summary>
    ''' Displays the list of extensions and checks those items that are currently
    ''' allowed within Outlook
    ''' </summary>
    ''' <param name="allowed">Semi-colon delimited string that indicates the current file extensions
    ''' allowed within Outlook</param>
    ''' <returns>bool indicating success or failure.  Since we are not implementing any real 
    ''' failure points yet, the value is always false</returns>
    ''' <remarks>This is where the actual initialization and display to the users screen
    ''' occurs</remarks>
    Private Function loadListBox(ByVal allowed As String) As Boolean
        'Let's model this on something you already heard of ... ;-)
        Dim a As Array = allowed.Split(New Char() {";"})

        'This function gives us a way to find out which values has already been blocked
        'since we don't want to re-block them.
        Dim allowedArray As ArrayList
        allowedArray = getArrayListFromArray(a)

        ' Only these extensions are listed. Any other entry already in Level1Remove is not shown,
        ' and applyChanges drops it because it rebuilds the value from the checked items alone.
        listExt.Items.Add(".ade", allowedArray.Contains(".ade"))
        listExt.Items.Add(".adp", allowedArray.Contains(".adp"))
        listExt.Items.Add(".asx", allowedArray.Contains(".asx"))
        listExt.Items.Add(".bas", allowedArray.Contains(".bas"))
        listExt.Items.Add(".bat", allowedArray.Contains(".bat"))
        listExt.Items.Add(".chm", allowedArray.Contains(".chm"))
        listExt.Items.Add(".cmd", allowedArray.Contains(".cmd"))
        listExt.Items.Add(".com", allowedArray.Contains(".com"))
        listExt.Items.Add(".cpl", allowedArray.Contains(".cpl"))
        listExt.Items.Add(".crt", allowedArray.Contains(".crt"))
        listExt.Items.Add(".exe", allowedArray.Contains(".exe"))
        listExt.Items.Add(".hlp", allowedArray.Contains(".hlp"))
        listExt.Items.Add(".hta", allowedArray.Contains(".hta"))
        listExt.Items.Add(".inf", allowedArray.Contains(".inf"))
        listExt.Items.Add(".ins", allowedArray.Contains(".ins"))
        listExt.Items.Add(".isp", allowedArray.Contains(".isp"))
        listExt.Items.Add(".js", allowedArray.Contains(".js"))
        listExt.Items.Add(".jse", allowedArray.Contains(".jse"))
        listExt.Items.Add(".lnk", allowedArray.Contains(".lnk"))
        listExt.Items.Add(".mda", allowedArray.Contains(".mda"))
        listExt.Items.Add(".mdb", allowedArray.Contains(".mdb"))
        listExt.Items.Add(".mde", allowedArray.Contains(".mde"))
        listExt.Items.Add(".mdt", allowedArray.Contains(".mdt"))
        listExt.Items.Add(".mdw", allowedArray.Contains(".mdw"))
        listExt.Items.Add(".mdz", allowedArray.Contains(".mdz"))
        listExt.Items.Add(".msc", allowedArray.Contains(".msc"))
        listExt.Items.Add(".msi", allowedArray.Contains(".msi"))
        listExt.Items.Add(".msp", allowedArray.Contains(".msp"))
        listExt.Items.Add(".mst", allowedArray.Contains(".mst"))
        listExt.Items.Add(".ops", allowedArray.Contains(".ops"))
        listExt.Items.Add(".pcd", allowedArray.Contains(".pcd"))
        listExt.Items.Add(".pif", allowedArray.Contains(".pif"))
        listExt.Items.Add(".prf", allowedArray.Contains(".prf"))
        listExt.Items.Add(".reg", allowedArray.Contains(".reg"))
        listExt.Items.Add(".scf", allowedArray.Contains(".scf"))
        listExt.Items.Add(".scr", allowedArray.Contains(".scr"))
        listExt.Items.Add(".sct", allowedArray.Contains(".sct"))
        listExt.Items.Add(".shb", allowedArray.Contains(".shb"))
        listExt.Items.Add(".shs", allowedArray.Contains(".shs"))
        listExt.Items.Add(".url", allowedArray.Contains(".url"))
        listExt.Items.Add(".vb", allowedArray.Contains(".vb"))
        listExt.Items.Add(".vbe", allowedArray.Contains(".vbe"))
        listExt.Items.Add(".vbs", allowedArray.Contains(".vbs"))
        listExt.Items.Add(".wsc", allowedArray.Contains(".wsc"))
        listExt.Items.Add(".wsf", allowedArray.Contains(".wsf"))
        listExt.Items.Add(".wsh", allowedArray.Contains(".wsh"))
    End Function

    ''' <summary>
    ''' Selection handler for when the user selects (not checks) an item in the list box
    ''' </summary>
    ''' <param name="sender">System object that has fired this event</param>
    ''' <param name="e">Event arguments</param>
    ''' <remarks>It is a poorly designed event when the itemChecked list does not display
    ''' the index and Text fields.  Caution when selecting an item here since some
    ''' things can change.</remarks>
    Private Sub listExt_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listExt.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' item check handler for when the user checks a new item in the itemCheck list box
    ''' </summary>
    ''' <param name="sender">System object that has fired this event</param>
    ''' <param name="e">Event argument</param>
    ''' <remarks>We need to enable the apply changes button so that we can write this out
    ''' </remarks>
    Private Sub listExt_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles listExt.ItemCheck
        ' ItemCheck fires before the check state changes. Apply is enabled on any toggle, even one
        ' that undoes an earlier change.
        btnApplyChanges.Enabled = True
    End Sub
    Private Sub btnApplyChanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyChanges.Click
        applyChanges()
        MessageBox.Show("Changes have been applied.  You must close/re-open Outlook" & vbCrLf & _
                "for the changes to take effect.", "SecurAttach", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' Apply is disabled after a successful write, so Close does not ask to save again.
        btnApplyChanges.Enabled = False
    End Sub

    ''' <summary>
    ''' Actually writes out the changes to the list of unblocked items in the registry
    ''' </summary>
    ''' <remarks>Always writes out to Outlook XP, and to Outlook 2000 and 2003 where
    ''' they are installed</remarks>
    Private Function applyChanges()
        'We are just using a short function to do the job, so not realy need 
        ' a complete implementation of the FCL

        Dim newDef As New StringBuilder("")
        ' Example: with .exe and .bat checked, this builds ".exe;.bat;", which is trimmed to
        ' ".exe;.bat".
        For Each itm As Object In listExt.CheckedItems
            'Add a data item, and create the ;delimited definition
            newDef.Append(itm + ";")
        Next

        ' This guard skips Remove when nothing is checked, so Level1Remove is set to an empty
        ' string. That blocks every listed extension.
        If newDef.Length <> 0 Then
            'Let's knock off the last ;
            newDef.Remove(newDef.Length - 1, 1)
        End If

        'Add the new definition to the appopriate version of Outlook
        With Registry.CurrentUser
            Dim regkey As RegistryKey
            'Handle the Office XP definition - we always do this.
            regkey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\10.0\Outlook\Security", True)
            ' We will assume that Outlook 2000 or better is installed.
            regkey.SetValue("Level1Remove", newDef.ToString)
            regkey.Close()

            ' Handle the Office 2000 definition - only if it exists.
            regkey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\9.0", False)
            If Not regkey Is Nothing Then
                regkey.Close()
                regkey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\9.0\Outlook\Security", True)
                If regkey Is Nothing Then
                    regkey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Office\9.0\Outlook\Security")
                End If
                regkey.SetValue("Level1Remove", newDef.ToString)
                regkey.Close()
            End If

            ' Handle the Office 2003 definition - only if it exists.
            regkey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\11.0", False)
            If Not regkey Is Nothing Then
                regkey.Close()
                regkey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\11.0\Outlook\Security", True)
                If regkey Is Nothing Then
                    regkey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Office\11.0\Outlook\Security")
                End If
                regkey.SetValue("Level1Remove", newDef.ToString)
                regkey.Close()
            End If
        End With
    End Function

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        ' The flag is inverted: False checks every item, which allows all of them.
        doAll(False)
    End Sub

    Private Sub btnDeSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeSelectAll.Click
        doAll(True)
    End Sub
    Private Sub doAll(ByVal blnDeSelect As Boolean)
        For i As Integer = 0 To listExt.Items.Count - 1
            ' SetItemChecked raises ItemCheck for each item. Apply is still enabled below after
            ' the loop.
            listExt.SetItemChecked(i, Not blnDeSelect)
        Next
        btnApplyChanges.Enabled = True
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        System.Diagnostics.Process.Start("http://www.galdatra-inc.example/samiksoftware/default.asp?pg=securattach_support.asp")
    End Sub

    Private Sub btnGaldatraWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGaldatraWeb.Click
        System.Diagnostics.Process.Start("http://software.galdatra-inc.example/")
    End Sub

    Private Sub btnVerInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerInfo.Click
        Dim strTmp As String = "SecurAttach: Version #"
        ' Only the major and minor file version parts are shown.
        strTmp = strTmp & _
          FileVersionInfo.GetVersionInfo( _
          Reflection.Assembly.GetExecutingAssembly.Location).FileMajorPart.ToString
        strTmp = strTmp & "."
        strTmp = strTmp & _
          FileVersionInfo.GetVersionInfo( _
          Reflection.Assembly.GetExecutingAssembly.Location).FileMinorPart.ToString
        MsgBox(strTmp)
    End Sub
#End Region

End Class
