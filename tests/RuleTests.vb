Imports Xunit

''' <summary>The editors and managers of blocked rules, credit rules and operators.</summary>
Public Class RuleTests
    ''' <summary>
    ''' SignedIn derives this account's password from its name part.
    ''' </summary>
    Private Const Admin As String = "system@starlink"

    ''' <summary>The editor's fields for kind, with marker in its note (the domain for operators).</summary>
    Private Shared Function Fields(ByVal kind As String, ByVal marker As String, ByVal active As Boolean) As Dictionary(Of String, String)
        ' The operator editor has its own fields, with the marker in the domain field. When active
        ' is False the checkbox entry is Nothing, and Form then removes the field, just as a
        ' browser leaves out an unchecked box.
        If kind = "operator" Then
            Return New Dictionary(Of String, String) From {
                {"TextBoxcellular_operator", "Op"}, {"TextBoxMsak", "99*"}, {"TextBoxCountryCode", "99"}, {"TextboxDomain", marker},
                {"TextBoxMaxMsgLt", "120"}, {"CheckBoxIsRemoveCountryCode", If(active, "on", Nothing)}}
        End If
        ' Blocked and credit rules share the mask, notes and active radio fields. Credit rules
        ' also get a credit of 4.
        Dim result As New Dictionary(Of String, String) From {
            {"TextBoxMsak", "99*"}, {"TextBoxNotes", marker}, {"RadioButtonListIsActive", If(active, "true", "false")}}
        If kind = "credit_rule" Then result("TextBoxCredit") = "4"
        Return result
    End Function

    ''' <summary>
    ''' Names the field into which Fields puts the marker, so that it can be read back after a
    ''' reload.
    ''' </summary>
    Private Shared Function MarkerField(ByVal kind As String) As String
        Return If(kind = "operator", "TextboxDomain", "TextBoxNotes")
    End Function

    ''' <summary>Adds a rule through the editor's "[new …]" entry and returns its id.</summary>
    Private Shared Function AddRule(ByVal kind As String, ByVal marker As String) As String
        ' The editor opens on its "[new …]" entry, which is both the first option and the selected
        ' one.
        Dim b As Browser = Browser.SignedIn(Admin, kind & ".aspx")
        Dim ids As List(Of String) = b.Options("DropDownListKey")
        Assert.StartsWith("[new ", ids(0))
        Assert.Equal(ids(0), b.Value("DropDownListKey"))
        ' The expected id starts at the option count, which is the existing ids plus the new
        ' entry, and skips any taken ids. For example, options "[new …]", "1", "2", "4" give 4,
        ' which is taken, so the result is 5.
        Dim expected As Integer = ids.Count
        While ids.Contains(expected.ToString())
            expected += 1
        End While
        b.Submit("Button_Register", Fields(kind, marker, False))
        Assert.Contains("The settings are saved.", b.Html)
        ' After the save, the drop-down selects the new rule's id.
        Assert.Equal(expected.ToString(), b.Value("DropDownListKey"))
        Return expected.ToString()
    End Function

    <Theory>
    <InlineData("blocked_rule")>
    <InlineData("credit_rule")>
    <InlineData("operator")>
    Public Sub A_new_rule_is_listed_in_the_manager_under_the_next_free_id(ByVal kind As String)
        ' A Guid in the marker ties the text the manager shows to this run.
        Dim marker As String = "new " & Guid.NewGuid().ToString("N")
        Dim id As String = AddRule(kind, marker)
        Dim manager As Browser = Browser.SignedIn(Admin, kind & "_manager.aspx")
        Assert.True(manager.FindRow(id))
        Assert.Contains(marker, manager.Html)
    End Sub

    <Theory>
    <InlineData("blocked_rule")>
    <InlineData("credit_rule")>
    <InlineData("operator")>
    Public Sub An_existing_rule_loads_by_key_and_saves_its_changes(ByVal kind As String)
        ' key=2 opens rule 2 directly, and a non-empty mask shows that its fields were loaded.
        Dim b As Browser = Browser.SignedIn(Admin, kind & ".aspx?key=2")
        Assert.Equal("2", b.Value("DropDownListKey"))
        Assert.NotEqual("", b.Value("TextBoxMsak"))
        ' The rule is saved inactive and then active, with a reload after each. An unchecked
        ' operator box is absent from Form, so Value gives Nothing, while the radio gives "false".
        For Each active As Boolean In {False, True}
            Dim marker As String = "changed " & active.ToString()
            b.Submit("Button_Register", Fields(kind, marker, active))
            Assert.Contains("The settings are saved.", b.Html)
            Dim reloaded As Browser = Browser.SignedIn(Admin, kind & ".aspx?key=2")
            Assert.Equal(marker, reloaded.Value(MarkerField(kind)))
            Dim switch As String = If(kind = "operator", "CheckBoxIsRemoveCountryCode", "RadioButtonListIsActive")
            Assert.Equal(If(active, If(kind = "operator", "on", "true"), If(kind = "operator", Nothing, "false")), reloaded.Value(switch))
        Next
    End Sub

    <Theory>
    <InlineData("blocked_rule")>
    <InlineData("credit_rule")>
    Public Sub The_manager_filters_active_and_inactive_rules(ByVal kind As String)
        ' Unfiltered, the grid shows both states. Each filter postback leaves only its own state.
        Dim b As Browser = Browser.SignedIn(Admin, kind & "_manager.aspx")
        Assert.Contains("<td>True</td>", b.Html)
        Assert.Contains("<td>False</td>", b.Html)
        b.PostBack("DropDownList_Profile_Status", New Dictionary(Of String, String) From {{"DropDownList_Profile_Status", "active"}})
        Assert.Contains("<td>True</td>", b.Html)
        Assert.DoesNotContain("<td>False</td>", b.Html)
        b.PostBack("DropDownList_Profile_Status", New Dictionary(Of String, String) From {{"DropDownList_Profile_Status", "inactive"}})
        Assert.Contains("<td>False</td>", b.Html)
        Assert.DoesNotContain("<td>True</td>", b.Html)
    End Sub

    <Theory>
    <InlineData("blocked_rule")>
    <InlineData("credit_rule")>
    <InlineData("operator")>
    Public Sub The_manager_pages_edits_and_removes(ByVal kind As String)
        ' The added rule is not on the first page, and FindRow reaches it on page 2.
        Dim id As String = AddRule(kind, "to remove")
        Dim b As Browser = Browser.SignedIn(Admin, kind & "_manager.aspx")
        Assert.DoesNotContain(">" & id & "</td>", b.Html)
        Assert.True(b.FindRow(id))
        Assert.Contains("<span>2</span>", b.Html)

        ' After the removal, neither the page shown nor any page of a fresh manager holds the id.
        b.PostBack(b.LinkTarget("remove", id))
        Assert.DoesNotContain(">" & id & "</td>", b.Html)
        Assert.False(Browser.SignedIn(Admin, kind & "_manager.aspx").FindRow(id))

        ' The edit link of rule 3 is looked up on the page the removal left in this browser.
        b.PostBack(b.LinkTarget("edit", "3"))
        Assert.Equal("/" & kind & ".aspx", b.Url.AbsolutePath)
        Assert.Equal("3", b.Value("DropDownListKey"))
    End Sub

    <Theory>
    <InlineData("credit_rule")>
    <InlineData("operator")>
    Public Sub The_first_rule_can_be_added_when_none_is_left(ByVal kind As String)
        ' Every rule is removed through the manager, and added back afterwards under ids 1, 2, ….
        Dim ids As List(Of String) = Browser.SignedIn(Admin, kind & ".aspx").Options("DropDownListKey").Skip(1).ToList()
        ' Each rule's values are read from its editor form, keeping only the keys that Fields
        ' uses. A key the form lacks, such as an unchecked box, maps to Nothing, so the later
        ' submit leaves it out again.
        Dim saved As New List(Of Dictionary(Of String, String))
        For Each id As String In ids
            Dim form As Dictionary(Of String, String) = Browser.SignedIn(Admin, kind & ".aspx?key=" & id).Form()
            saved.Add(Fields(kind, "", True).Keys.ToDictionary(Function(k) k, Function(k) If(form.ContainsKey(k), form(k), Nothing)))
        Next
        ' Each rule's row is found before its remove link is looked up, because rows can sit on
        ' later pages.
        Dim manager As Browser = Browser.SignedIn(Admin, kind & "_manager.aspx")
        For Each id As String In ids
            Assert.True(manager.FindRow(id))
            manager.PostBack(manager.LinkTarget("remove", id))
        Next

        ' With every rule removed, only the "[new …]" entry is left.
        Dim b As Browser = Browser.SignedIn(Admin, kind & ".aspx")
        Assert.StartsWith("[new ", Assert.Single(b.Options("DropDownListKey")))
        ' Each rule is added back in order from a fresh editor and gets id i + 1, so the ids
        ' restart at 1.
        For i As Integer = 0 To saved.Count - 1
            b = Browser.SignedIn(Admin, kind & ".aspx")
            b.Submit("Button_Register", saved(i))
            Assert.Contains("The settings are saved.", b.Html)
            Assert.Equal((i + 1).ToString(), b.Value("DropDownListKey"))
        Next
    End Sub

    <Fact>
    Public Sub A_credit_that_is_not_a_number_ends_on_the_error_page()
        ' Rule 1 is saved with a non-numeric credit. The error page then shows an Error line that
        ' includes the value.
        Dim b As Browser = Browser.SignedIn(Admin, "credit_rule.aspx?key=1")
        Dim changes As Dictionary(Of String, String) = Fields("credit_rule", "note", True)
        changes("TextBoxCredit") = "many"
        b.Submit("Button_Register", changes)
        Assert.EndsWith("/error.aspx", b.Url.AbsolutePath)
        Assert.Contains("Error : ", b.Html)
        Assert.Contains("many", b.Html)
    End Sub
End Class
