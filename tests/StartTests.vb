Imports ALNENOR

''' <summary>The program's start: the splash screen, then the sign-in that gates the main window.</summary>
Public Class StartTests

    <Fact>
    Public Sub SplashHandsOnToSignIn()
        UiThread.Run(Sub()
                         Dim splash = frmSplash.Instance
                         splash.Show()
                         ' Show already handles the handover: by the time it returns, the splash
                         ' is disposed and the sign-in is visible.
                         Assert.True(splash.IsDisposed)
                         Assert.True(LoginForm.DefaultInstance.Visible)
                     End Sub)
    End Sub

    <Fact>
    Public Sub SignInRefusesEmptyNameAndPassword()
        UiThread.Run(Sub()
                         Dim login = LoginForm.DefaultInstance
                         login.Show()
                         login.UserNameBox.Text = ""
                         login.PasswordBox.Text = "parola"
                         ' Each click leaves one field empty, so the two refusals arrive in click
                         ' order.
                         login.OkButton.PerformClick()
                         login.UserNameBox.Text = "ogretmen"
                         login.PasswordBox.Text = ""
                         login.OkButton.PerformClick()
                         Assert.Equal({"Hay aksi! Kullanıcı adımı girmedim.", "Hay aksi! Parolamı girmedim."}, UiThread.Messages)
                     End Sub)
    End Sub

    <Fact>
    Public Sub FilledInSignInIsRefusedHereAndKeepsTheMainWindowClosed()
        UiThread.Run(Sub()
                         ' Any main window left visible by earlier tests is hidden, so the final
                         ' check shows that this sign-in did not open it.
                         For Each main In Application.OpenForms.OfType(Of TimetableForm).ToList()
                             main.Hide()
                         Next
                         Dim login = LoginForm.DefaultInstance
                         login.Show()
                         login.UserNameBox.Text = "ogretmen"
                         login.PasswordBox.Text = "parola"
                         login.OkButton.PerformClick()
                         Assert.Equal({"Bağlantı sağlanamadı. OK'yi tıklayarak tekrar deneyiniz."}, UiThread.Messages)
                         ' After the failed connection the OK button is enabled again, so the user
                         ' can retry as the message asks.
                         Assert.True(login.OkButton.Enabled)
                         Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(f) TypeOf f Is TimetableForm AndAlso f.Visible)
                     End Sub)
    End Sub
End Class
