''' <summary>
''' Runs the real application loop, closes its first open form once idle, and checks that the
''' settings-saving event fired exactly once.
''' </summary>
Public Class ApplicationTests

    <Fact>
    Public Sub ClosingTheMainFormSavesTheSettingsOnce()
        Dim saves As Integer = 0
        AddHandler My.Settings.SettingsSaving, Sub(sender, e) saves += 1
        Dim closeMainForm As Global.System.EventHandler =
            Sub(sender, e)
                ' The count check skips idle events that arrive while no form is open.
                If My.Application.OpenForms.Count > 0 Then My.Application.OpenForms(0).Close()
            End Sub
        AddHandler Global.System.Windows.Forms.Application.Idle, closeMainForm
        My.Application.Run(New String() {})
        ' Detached so later idle events elsewhere cannot close other forms.
        RemoveHandler Global.System.Windows.Forms.Application.Idle, closeMainForm
        Assert.Equal(1, saves)
    End Sub
End Class
