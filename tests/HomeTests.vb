Imports System.Text.RegularExpressions
Imports Xunit

Public Class HomeTests
    ''' <summary>
    ''' Reads the number from the scrolling banner of the administrator account as an Integer. CInt
    ''' of an empty group throws when the page has no banner, and only a signed-in page shows the
    ''' banner, as the guest asserts below check.
    ''' </summary>
    Private Shared Function CreditsUsed(ByVal home As Browser) As Integer
        Return CInt(Regex.Match(home.Html, "<marquee[^>]*>Account system@starlink: (\d+) credits used").Groups(1).Value)
    End Function

    <Fact>
    Public Sub Home_links_and_menu_differ_by_user()
        ' A new Browser has an empty cookie container, so it opens the home page as a guest.
        Dim guest As Browser = New Browser().Open("default.aspx")
        Assert.DoesNotContain(">Sign out</a>", guest.Html)
        Assert.DoesNotContain(">My Profile</a>", guest.Html)
        Assert.DoesNotContain("<marquee", guest.Html)
        Assert.Contains(">Report</a>", guest.Html)
        Assert.Contains("UG002.pdf", guest.Html)

        ' SignedIn posts the login form with the part of the name before "@" as the password, then
        ' opens default.aspx.
        Dim user As Browser = Browser.SignedIn("alice@starlink")
        Assert.Contains(">My Profile</a>", user.Html)
        Assert.Contains(">Change Password</a>", user.Html)
        Assert.Contains(">Sign out</a>", user.Html)
        Assert.Contains(">Report</a>", user.Html)
        Assert.Matches("<marquee[^>]*>Account system@starlink: \d+ credits used.</marquee>", user.Html)
        ' Posting "MyProfile" as __EVENTTARGET acts as that link button. HttpClient follows the
        ' server's redirect, so Url ends on the profile page.
        user.PostBack("MyProfile")
        Assert.EndsWith("/profile.aspx", user.Url.AbsolutePath)
        Assert.Contains("My Profile", user.Html)

        Dim default_user As Browser = Browser.SignedIn("default@starlink")
        Assert.Contains("Welcome, default@starlink", default_user.Html)
        Assert.DoesNotContain(">My Profile</a>", default_user.Html)
        Assert.DoesNotContain(">Change Password</a>", default_user.Html)
        Assert.Contains(">Sign out</a>", default_user.Html)

        ' The administrator gets ">Get Report</a>" instead. The text ">Report</a>" is not inside
        ' ">Get Report</a>", because a space comes before "Report", so DoesNotContain still holds.
        Dim admin As Browser = Browser.SignedIn("system@starlink")
        Assert.Contains(">Get Report</a>", admin.Html)
        Assert.Contains("UG001.pdf", admin.Html)
        Assert.DoesNotContain(">Report</a>", admin.Html)
    End Sub

    <Fact>
    Public Sub Sign_out_returns_to_login_and_the_home_page_greets_a_guest()
        Dim b As Browser = Browser.SignedIn("alice@starlink")
        ' The same browser keeps its cookies after signing out, so a guest greeting on the next
        ' home page shows that the session ended.
        b.PostBack("Signout")
        Assert.EndsWith("/login.aspx", b.Url.AbsolutePath)
        Assert.Contains("ReturnUrl=", b.Url.Query)
        Assert.Contains("Welcome, Guest", b.Open("default.aspx").Html)
    End Sub

    <Fact>
    Public Sub Error_page_shows_each_given_line_encoded()
        Dim b As New Browser()
        ' The url line appears in upper case and the description line as given. Each line appears
        ' only when its query value is present, which the four opens below check one combination
        ' at a time.
        b.Open("error.aspx?url=http://x/page.aspx&description=Bad+thing")
        Assert.Contains("ERROR URL: HTTP://X/PAGE.ASPX", b.Html)
        Assert.Contains("Error : Bad thing", b.Html)
        b.Open("error.aspx?description=Only+this")
        Assert.DoesNotContain("ERROR URL:", b.Html)
        Assert.Contains("Error : Only this", b.Html)
        b.Open("error.aspx?url=http://x/")
        Assert.Contains("ERROR URL: HTTP://X/", b.Html)
        Assert.DoesNotContain("Error :", b.Html)
        b.Open("error.aspx")
        Assert.DoesNotContain("ERROR URL:", b.Html)
        Assert.DoesNotContain("Error :", b.Html)
        ' EscapeDataString carries the tags through the query string. The assert then shows that
        ' the page writes them HTML-encoded, not as markup.
        b.Open("error.aspx?description=" & Uri.EscapeDataString("<b>bold</b>"))
        Assert.Contains("Error : &lt;b&gt;bold&lt;/b&gt;", b.Html)
    End Sub

    <Fact>
    Public Sub Send_logs_each_number_drops_repeats_and_invalid_numbers_and_counts_credits()
        Dim b As Browser = Browser.SignedIn("system@starlink")
        ' The credits are read before the send, so the later check is relative and holds whatever
        ' count earlier tests left.
        Dim before As Integer = CreditsUsed(b)
        b.Open("message.aspx")
        ' The four lines hold a number, a number with a name prefix, a five-digit value and the
        ' first number again. The repeat is logged once, the invalid value is rejected and two
        ' numbers reach the server, so the banner rises by 2.
        b.Submit("ButtonSubmit", New Dictionary(Of String, String) From {
            {"TextBoxMobileNumber", "5125550111" & vbCrLf & "Ann:5125550222" & vbCrLf & "12345" & vbCrLf & "5125550111"},
            {"TextBoxMessage", "hello"}})
        ' Options returns the decoded and trimmed texts of the ListBox1 entries, which make up the
        ' send log.
        Dim log As List(Of String) = b.Options("ListBox1")
        Assert.Equal(1, log.Where(Function(l) l.Contains("sms send to mobile # 5125550111 send to server")).Count())
        Assert.Contains("sms send to mobile # 5125550222 send to server", log)
        Assert.Contains("invalid mobile number: 12345 unable to send.", log)
        Assert.Contains("The server took the message for 2 numbers.", log)
        Assert.Equal(before + 2, CreditsUsed(b.Open("default.aspx")))
    End Sub

    <Fact>
    Public Sub Send_goes_in_batches_of_ten()
        ' A guest already sees the Report link on message.aspx.
        Assert.Contains(">Report</a>", New Browser().Open("message.aspx").Html)
        Dim b As Browser = Browser.SignedIn("system@starlink", "message.aspx")
        Assert.Contains(">Get Report</a>", b.Html)
        ' Twelve numbers, 5125550300 to 5125550311, one per line. Batches of ten give two replies,
        ' for 10 and then 2 numbers, and Assert.Equal checks them in that order.
        Dim numbers As String = String.Join(vbCrLf, Enumerable.Range(0, 12).Select(Function(i) (5125550300 + i).ToString()))
        b.Submit("ButtonSubmit", New Dictionary(Of String, String) From {{"TextBoxMobileNumber", numbers}, {"TextBoxMessage", "batch"}})
        Dim replies As List(Of String) = b.Options("ListBox1").Where(Function(l) l.StartsWith("The server took")).ToList()
        Assert.Equal({"The server took the message for 10 numbers.", "The server took the message for 2 numbers."}, replies)
    End Sub
End Class
