Imports Xunit

Public Class RedirectTests
    <Fact>
    Public Sub Admin_pages_send_a_non_administrator_to_login_with_the_message()
        Dim pages As String() = {"blocked_rule.aspx", "blocked_rule_manager.aspx", "credit_rule.aspx", "credit_rule_manager.aspx",
                                 "operator.aspx", "operator_manager.aspx", "profile_manager.aspx", "server_manager.aspx"}
        ' Each admin page is tried by an ordinary user and by a guest. Nothing makes SignedIn skip
        ' the login.
        For Each user As String In {"alice@starlink", Nothing}
            For Each page As String In pages
                Dim b As Browser = Browser.SignedIn(user, page)
                Assert.EndsWith("/login.aspx", b.Url.AbsolutePath)
                ' A guest on an editor page is sent to login with ReturnUrl=profile.aspx. In every
                ' other case the login page shows the administrator message, and for the user the
                ' home page then greets a guest, so that redirect also signed them out.
                If user Is Nothing AndAlso Not page.Contains("manager") Then
                    Assert.Contains("ReturnUrl=profile.aspx", b.Url.Query)
                Else
                    Assert.Contains("Please login as starlink administrator", b.Html)
                    Assert.Contains("Welcome, Guest", b.Open("default.aspx").Html)
                End If
            Next
        Next
        ' profile.aspx itself needs a signed-in user.
        Assert.EndsWith("/login.aspx", Browser.SignedIn(Nothing, "profile.aspx").Url.AbsolutePath)
    End Sub
End Class
