Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>The profile page, the profile manager and the server settings page.</summary>
Public Class ProfileTests
    ''' <summary>
    ''' SignedIn derives this account's password from its name part.
    ''' </summary>
    Private Const Admin As String = "system@starlink"

    ''' <summary>
    ''' True only when the rendered page holds an element with id PanelAdmin.
    ''' </summary>
    Private Shared Function AdminPanelShown(ByVal b As Browser) As Boolean
        Return b.Html.Contains("id=""PanelAdmin""")
    End Function

    <Fact>
    Public Sub The_administrator_edits_another_account_and_the_manager_shows_it()
        ' The account list first selects the signed-in administrator, with no admin panel shown.
        Dim b As Browser = Browser.SignedIn(Admin, "profile.aspx")
        Assert.Equal(Admin, b.Value("DropDownListlogin"))
        Assert.False(AdminPanelShown(b))
        ' Changing DropDownListlogin and posting it as its own event target acts as its
        ' auto-postback. Picking another account shows the admin panel with that account's mode
        ' and credit limit.
        b.PostBack("DropDownListlogin", New Dictionary(Of String, String) From {{"DropDownListlogin", "bob@starlink"}})
        Assert.True(AdminPanelShown(b))
        Assert.Equal("email", b.Value("RadioButtonListConnectionMode"))
        Assert.Equal("100", b.Value("DropDownListAllowCredits"))
        ' Only the name and country are changed. Every other control goes back with the value Form
        ' read from the page.
        b.Submit("Button_Register", New Dictionary(Of String, String) From {{"TextBoxUserName", "Mary Ann Smith"}, {"DropDownListCountry", "Canada"}})
        Assert.Contains("The accounts are saved.", b.Html)

        ' A new browser that opens profile_key reloads the account from storage, so the asserts
        ' see saved values and not the posted form.
        Dim reloaded As Browser = Browser.SignedIn(Admin, "profile.aspx?profile_key=web;bob@starlink")
        Assert.Equal("bob@starlink", reloaded.Value("DropDownListlogin"))
        Assert.Equal("Canada", reloaded.Value("DropDownListCountry"))
        Assert.Equal("", reloaded.Value("TextboxNotes"))
        ' The notes begin with a tab and hold a CRLF and leading spaces. Form strips only a single
        ' leading newline from a textarea, so equality shows the whitespace survives a save and a
        ' reload.
        Dim notes As String = vbTab & "first" & vbCrLf & "  second"
        reloaded.Submit("Button_Register", New Dictionary(Of String, String) From {{"TextboxNotes", notes}})
        Assert.Equal(notes, Browser.SignedIn(Admin, "profile.aspx?profile_key=web;bob@starlink").Value("TextboxNotes"))
        ' FindRow pages through the grid until the row appears, and the saved name is then checked
        ' on that page.
        Dim manager As Browser = Browser.SignedIn(Admin, "profile_manager.aspx")
        Assert.True(manager.FindRow("bob@starlink"))
        Assert.Contains("<td>Mary Ann Smith</td>", manager.Html)
    End Sub

    <Fact>
    Public Sub An_ordinary_user_sees_and_saves_only_their_own_profile()
        ' An ordinary user's account list is rendered disabled with their own account selected.
        ' Form skips disabled selects, so the submit below posts no DropDownListlogin.
        Dim b As Browser = Browser.SignedIn("alice@starlink", "profile.aspx")
        Assert.Contains("My Profile", b.Html)
        Assert.Matches("<select name=""DropDownListlogin""[^>]*disabled=""disabled""", b.Html)
        Assert.Contains("<option selected=""selected"" value=""alice@starlink"">", b.Html)
        Assert.False(AdminPanelShown(b))
        b.Submit("Button_Register", New Dictionary(Of String, String) From {{"TextBoxCity", "Ottawa"}})
        Assert.Contains("The accounts are saved.", b.Html)

        ' The row is matched literally: name, connection mode in capitals, and the credits
        ' sentence with two spaces before the second "credits".
        Dim manager As Browser = Browser.SignedIn(Admin, "profile_manager.aspx")
        Assert.True(manager.FindRow("alice@starlink"))
        Assert.Matches("<td>alice@starlink</td><td>Alice Walker</td><td>WEB</td><td>user use \d+ credits till now, and \d+  credits are left in account.</td>", manager.Html)
        Assert.Equal("Ottawa", Browser.SignedIn(Admin, "profile.aspx?profile_key=web;alice@starlink").Value("TextBoxCity"))
    End Sub

    <Fact>
    Public Sub The_profile_manager_filters_pages_edits_removes_and_resets()
        Dim b As Browser = Browser.SignedIn(Admin, "profile_manager.aspx")
        ' By default the manager lists active accounts. Posting the status drop-down as its target
        ' reloads the grid with the chosen filter.
        Assert.Contains("<td>ACTIVE</td>", b.Html)
        b.PostBack("DropDownList_Profile_Status", New Dictionary(Of String, String) From {{"DropDownList_Profile_Status", "inactive"}})
        Assert.Contains("<td>bob@starlink</td>", b.Html)
        Assert.DoesNotContain("<td>ACTIVE</td>", b.Html)
        b.PostBack("DropDownList_Profile_Status", New Dictionary(Of String, String) From {{"DropDownList_Profile_Status", "active"}})
        Assert.DoesNotContain("<td>bob@starlink</td>", b.Html)
        Assert.DoesNotContain("NOT ACTIVE", b.Html)

        ' The account checked here is not on the first page. FindRow posts the pager link for page
        ' 2, which then shows as the plain current-page span.
        b = Browser.SignedIn(Admin, "profile_manager.aspx")
        Assert.DoesNotContain("<td>carol@starlink</td>", b.Html)
        Assert.True(b.FindRow("carol@starlink"))
        Assert.Contains("<span>2</span>", b.Html)
        ' LinkTarget looks only at the page now shown. The reset row then shows EMAIL mode, 0
        ' credits used and 100 left.
        b.PostBack(b.LinkTarget("reset", "bob@starlink"))
        Assert.Contains("<td>bob@starlink</td>", b.Html)
        Assert.True(b.FindRow("bob@starlink"))
        Assert.Matches("<td>bob@starlink</td><td>[^<]*</td><td>EMAIL</td><td>user use 0 credits till now, and 100  credits are left in account.</td>", b.Html)

        b = Browser.SignedIn(Admin, "profile_manager.aspx")
        ' Removing the administrator's own row does not remove it: a fresh manager still finds it.
        b.PostBack(b.LinkTarget("remove", Admin))
        Assert.True(Browser.SignedIn(Admin, "profile_manager.aspx").FindRow(Admin))
        b = Browser.SignedIn(Admin, "profile_manager.aspx")
        ' FindRow brings up the page holding this account's row, so that LinkTarget can find its
        ' remove link.
        b.FindRow("carol@starlink")
        b.PostBack(b.LinkTarget("remove", "carol@starlink"))
        Assert.EndsWith("/profile_manager.aspx", b.Url.AbsolutePath)
        Assert.Contains("<td>" & Admin & "</td>", b.Html)
        Assert.False(Browser.SignedIn(Admin, "profile_manager.aspx").FindRow("carol@starlink"))

        b = Browser.SignedIn(Admin, "profile_manager.aspx")
        ' The edit link leads to profile.aspx with that account selected in the list.
        b.PostBack(b.LinkTarget("edit", "alice@starlink"))
        Assert.EndsWith("/profile.aspx", b.Url.AbsolutePath)
        Assert.Equal("alice@starlink", b.Value("DropDownListlogin"))
    End Sub

    <Fact>
    Public Sub The_server_page_loads_and_saves_the_settings_through_the_service_manager_link()
        Dim home As Browser = Browser.SignedIn(Admin)
        ' The href is taken from the home page's Service Manager link, not from a fixed path.
        Dim link As String = Regex.Match(home.Html, "href=""([^""]+)""[^>]*>Service Manager</a>").Groups(1).Value
        Dim b As Browser = home.Open(link)
        Assert.NotEqual("", b.Value("TextBoxSMTP"))
        Assert.NotEqual("", b.Value("TextboxSMTPPassword"))
        ' The page shows the password decrypted: the stored seed holds it only encrypted.
        Dim seed As String = IO.File.ReadAllText(IO.Path.Combine(AppContext.BaseDirectory, "../../../../stubs/service/starlink_ds.xml"))
        ' The seed file is read four levels above the test output folder. It must hold an
        ' smtp_password element, yet the text the page shows must not appear in it.
        Assert.Contains("<smtp_password>", seed)
        Assert.DoesNotContain(b.Value("TextboxSMTPPassword"), seed)
        ' A new random password on each run means the reload assert can only pass through this
        ' save.
        Dim password As String = Guid.NewGuid().ToString("N")

        ' "on" is what Form sends for a checked box that has no value, and "false" picks that
        ' radio item.
        b.Submit("Button1", New Dictionary(Of String, String) From {
            {"RadioButtonList1", "false"}, {"TextBoxSMTP", "mail.example"}, {"TextboxSMTPPassword", password},
            {"TextboxSubject", "Hi"}, {"CheckBoxOnErrorRute", "on"}, {"TextBoxMaxMsgLt", "140"}, {"TextBoxDefaultcredit", "50"}})
        Assert.Contains("The settings are saved.", b.Html)
        Dim reloaded As Browser = Browser.SignedIn(Admin, "server_manager.aspx")
        Assert.Equal("false", reloaded.Value("RadioButtonList1"))
        Assert.Equal("mail.example", reloaded.Value("TextBoxSMTP"))
        Assert.Equal(password, reloaded.Value("TextboxSMTPPassword"))
        Assert.Equal("Hi", reloaded.Value("TextboxSubject"))
        Assert.Equal("on", reloaded.Value("CheckBoxOnErrorRute"))
        Assert.Equal("140", reloaded.Value("TextBoxMaxMsgLt"))
        Assert.Equal("50", reloaded.Value("TextBoxDefaultcredit"))

        ' A non-numeric maximum length sends the save to the error page, which repeats the value.
        reloaded.Submit("Button1", New Dictionary(Of String, String) From {{"TextBoxMaxMsgLt", "long"}})
        Assert.EndsWith("/error.aspx", reloaded.Url.AbsolutePath)
        Assert.Contains("long", reloaded.Html)
    End Sub
End Class
