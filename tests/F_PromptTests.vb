Imports Xunit

Public Class F_PromptTests
    <Fact>
    Sub PasswordIsMaskedAndKept()
        Using prompt As New F_Prompt
            prompt.txtPassword.Text = "secret"
            ' A PasswordChar of ChrW(0) would show the typed text plainly, so any other value
            ' masks it.
            Assert.NotEqual(ChrW(0), prompt.txtPassword.PasswordChar)
            Assert.Equal("secret", prompt.txtPassword.Text)
        End Using
    End Sub
End Class
