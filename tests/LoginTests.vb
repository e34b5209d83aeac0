Public Class LoginTests

    Public Sub New()
        Service.EnsureStarted()
    End Sub

    <Fact>
    Public Sub Login_with_the_seeded_user_saves_the_site_and_ends_in_the_licence_refusal()
        UI.Reopen()
        UI.Run(Sub()
                   UI.Main.i_site_id.Text = "100200300"
                   UI.Main.i_account_id.Text = "admin@example.com"
                   UI.Main.i_account_password.Text = "secret1"
               End Sub)
        Dim r = UI.Start(Sub() UI.Click(UI.Main.b_login_2))
        Assert.StartsWith("Not Licensed|You are not licensed", UI.Answer())
        UI.Wait(r)
        Assert.Equal("Admin, Ada", UI.Run(Function() UI.Main.i_name.Text))
        Assert.Equal("Example Site", UI.Run(Function() UI.Main.l_site_name.Text))
    End Sub
End Class
