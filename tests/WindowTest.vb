<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a registry emptied of SecurAttach's and Office's keys, and a user who
''' answers the modal boxes that a window opens.
''' </summary>
Public MustInherit Class WindowTest
    Implements IDisposable

    ' The same names as the forms use: Mono's registry keeps one cache entry per spelling.
    Protected Const StatusKey As String = "SYSTEM\SystemSASettings\StatusSASettings\"
    Protected Const SecurityKey As String = "Software\Microsoft\Office\10.0\Outlook\Security"

    ''' <summary>The texts of the message boxes answered, in order.</summary>
    Protected ReadOnly Texts As New List(Of String)
    ''' <summary>What to do with a modal window that is not a message box.</summary>
    Protected OnDialog As Action(Of Form)
    Private ReadOnly answers As New Queue(Of String)
    Private ReadOnly seen As New HashSet(Of Form)
    Private WithEvents user As New Timer With {.Interval = 50}

    Protected Sub New()
        ' The README's test command points both registries at a scratch folder, never the user's.
        Assert.StartsWith(Environment.GetEnvironmentVariable("HOME"), Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH"))
        Registry.LocalMachine.DeleteSubKeyTree(StatusKey, False)
        For Each version As String In {"9.0", "10.0", "11.0"}
            Registry.CurrentUser.DeleteSubKeyTree("Software\Microsoft\Office\" & version, False)
        Next
    End Sub

    ''' <summary>Does what a user does while the next message boxes are up: clicks these buttons, then OK.</summary>
    Protected Sub Answering(ByVal action As Action, ParamArray ByVal buttons As String())
        Array.ForEach(buttons, AddressOf answers.Enqueue)
        user.Start()
        action()
        user.Stop()
    End Sub

    Private Sub user_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles user.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If Not box.Modal OrElse Not seen.Add(box) Then Continue For
            If box.GetType().Name <> "MessageBoxForm" Then
                ' Later, not in this Tick: Mono's timer does not tick again until it returns.
                box.BeginInvoke(OnDialog, box)
                Continue For
            End If
            Texts.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
            Dim answer As String = If(answers.Count > 0, answers.Dequeue(), "OK")
            box.Controls.OfType(Of Button).First(Function(b) b.Text = answer).PerformClick()
        Next
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        For Each window As Form In Application.OpenForms.Cast(Of Form).ToArray()
            window.Dispose()
        Next
        user.Dispose()
    End Sub

End Class
