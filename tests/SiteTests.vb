Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The tests share one running site and its stored data, and the assembly attribute above runs them
''' one at a time.
''' </summary>
Public Class SiteTests
    <Fact>
    Public Sub Home_greets_a_guest_and_shows_the_footer_date()
        Dim b As Browser = New Browser().Open("default.aspx")
        Assert.Contains("Welcome, Guest", b.Html)
        ' The year is searched only after the Label_Time_Date id, so it must come from the footer
        ' label. If the id is missing, IndexOf returns -1 and Substring throws.
        Assert.Contains(Date.Now.ToString("yyyy"), b.Html.Substring(b.Html.IndexOf("Label_Time_Date")))
    End Sub

    <Fact>
    Public Sub Sign_in_greets_the_user_and_a_wrong_password_stays_on_login()
        Dim b As Browser = Browser.SignedIn("system@starlink")
        ' A good login follows the ReturnUrl back to the home page.
        Assert.EndsWith("/default.aspx", b.Url.AbsolutePath)
        Assert.Contains("Welcome, system@starlink", b.Html)
        Assert.Contains(">Get Report</a>", b.Html)
        Assert.Matches("<marquee[^>]*>Account system@starlink: \d+ credits used.</marquee>", b.Html)

        ' A fresh browser with a wrong password stays on the login page and shows the message.
        b = New Browser().Open("login.aspx?ReturnUrl=default.aspx")
        b.Submit("ButtonLogin", New Dictionary(Of String, String) From {{"TextBoxUser", "system@starlink"}, {"TextBoxPassword", "wrong"}})
        Assert.EndsWith("/login.aspx", b.Url.AbsolutePath)
        Assert.Contains("Invalid user or password.", b.Html)
    End Sub
End Class
