''' <summary>
''' Registration dialog that shows a challenge key from SerKeyVal when it loads. On Register, it
''' checks the entered key with the same validator and, if the key is valid, stores it as a fixed
''' value under a local-machine registry subkey before closing. The other buttons close the form or
''' open a purchase page in the default browser.
''' </summary>
Public Class frmRegisterUI
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub RegisterUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim skey As New SerialKeyValidator.SerKeyVal

        txtCK.Text = skey.getSystemChallengeKey()

        skey = Nothing

    End Sub

    Private Sub btnRegLater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegLater.Click

        'close form
        Me.Close()

    End Sub

    Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click

        Dim skey As New SerialKeyValidator.SerKeyVal
        Dim objRegKey As Microsoft.Win32.RegistryKey

        'validate serial key
        If skey.validateAuthenticateKey(txtAK.Text.Trim) = True Then

            'open status key
            objRegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SYSTEM\SystemSASettings\StatusSASettings\", True)

            ' If the subkey does not exist, OpenSubKey returns Nothing. A valid key is then
            ' neither saved nor acknowledged, and the form stays open.
            If Not objRegKey Is Nothing Then

                objRegKey.SetValue("SAAU100", txtAK.Text.Trim)

                MsgBox("Thank you for registering.")

                Me.Close()

            End If

        Else

            MsgBox("Sorry, Invalid Key!!")

        End If

        skey = Nothing

    End Sub

    Private Sub btnPurchase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPurchase.Click
        'open url for purchase
        System.Diagnostics.Process.Start("http://www.vendor.example/software/default.asp?pg=securattach_download.asp")

    End Sub


End Class
