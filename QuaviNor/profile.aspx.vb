Imports System.Web.UI.WebControls

Partial Class new_profile
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs before Load and only calls the empty designer hook above, so all of the page's setup
    ''' happens in Page_Load.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Rebuilds the role-specific menus on every request. On the first request only, it also fills
    ''' the login list and shows one account. Any runtime error raised here, or in load_rec when
    ''' called from here, jumps to the redirect at error_handler.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
         On Error GoTo error_handler
        Dim ds_account As service.starlink.user_ds
        Dim dr_account As service.starlink.user_ds.tblAccountRow

        ' Anonymous visitors are sent to the login page, which is told to return here afterwards.
        If Not User.Identity.IsAuthenticated Then
            On Error GoTo 0
            Response.Redirect("login.aspx?ReturnUrl=profile.aspx")
        End If

        ' The login list is filled only on the first request. On postbacks its items and selection
        ' come back from view state, so filling it again would duplicate every entry.
        If Not IsPostBack Then
            ' get_account returns every account in one typed dataset. Items.Add with a string sets
            ' both the text and the value to the LoginID, which is why later code can search by
            ' text and then read SelectedValue.
            ds_account = _global.service.get_account("default@starlink", "YOUR_API_PASSWORD")
            If Not IsNothing(ds_account) AndAlso ds_account.tblAccount.Rows.Count > 0 Then
                Dim i As Long
                For i = 0 To ds_account.tblAccount.Rows.Count - 1
                    dr_account = ds_account.tblAccount.Rows(i)
                    If Not IsNothing(dr_account) Then
                        DropDownListlogin.Items.Add(dr_account.LoginID)
                    End If
                Next
            End If
        End If

        ' The nav bars are added as dynamic controls, which are not kept in view state. They must
        ' therefore be built and added again on every request, postbacks included.
        Dim nb1 As NavWebControl.NavBar

        Dim nb2 As NavWebControl.NavBar

        ' Administrators get a general top menu, a management menu in Panelbot, and the admin
        ' panel. Everyone else gets only the top menu, which links to a different guide.
        If _global.isAdministrator() Then



            PanelAdmin.Visible = True
            Panelbot.Visible = True

            nb1 = New NavWebControl.NavBar
            nb1.Font.Size = FontUnit.XXSmall

            nb1.add_nav_item( _
           "Home", "default.aspx", _
            14, 150, _
           "Hover", _
           "#f5f5f5", "#dcdcdc", "#000000", _
           "Verdana", "", _
           10, _
           "glow", "", _
           "sound/drip.au")

            nb1.add_nav_item( _
                "Send Message", "message.aspx", _
                 14, 150, _
                "Hover", _
                "#f5f5f5", "#dcdcdc", "#000000", _
                "Verdana", "", _
                10, _
                "glow", "", _
                "sound/drip.au")

            nb1.add_nav_item( _
                "Get Report", "report.aspx", _
                 14, 150, _
                "Hover", _
                "#f5f5f5", "#dcdcdc", "#000000", _
                "Verdana", "", _
                10, _
                "glow", "", _
                "sound/drip.au")

            nb1.add_nav_item( _
                "Help [User Guide]", "UG001.pdf", _
                 14, 150, _
                "Hover", _
                "#f5f5f5", "#dcdcdc", "#000000", _
                "Verdana", "", _
                10, _
                "glow", "", _
                "sound/drip.au")


            Panel_Top.Controls.Add(nb1)


            nb2 = New NavWebControl.NavBar
            nb2.Font.Size = FontUnit.XXSmall

            nb2.add_nav_item( _
                "Profile Manager", "profile_manager.aspx", _
                 14, 150, _
                "Hover", _
                "#f5f5f5", "#dcdcdc", "#000000", _
                "Verdana", "", _
                10, _
                "glow", "", _
                "sound/drip.au")

            nb2.add_nav_item( _
            "New Profile", "register.aspx", _
             14, 150, _
            "Hover", _
            "#f5f5f5", "#dcdcdc", "#000000", _
            "Verdana", "", _
            10, _
            "glow", "", _
            "sound/drip.au")

            nb2.add_nav_item( _
           "Server Manager", "server_manager.aspx", _
            14, 150, _
           "Hover", _
           "#f5f5f5", "#dcdcdc", "#000000", _
           "Verdana", "", _
           10, _
           "glow", "", _
           "sound/drip.au")

            nb2.add_nav_item( _
          "Credit Rule Manager", "credit_rule_manager.aspx", _
           14, 150, _
          "Hover", _
          "#f5f5f5", "#dcdcdc", "#000000", _
          "Verdana", "", _
          10, _
          "glow", "", _
          "sound/drip.au")


            Panelbot.Controls.Add(nb2)


            ' The initial account choice is made only on first load; after that the selection
            ' persists through postbacks.
            If Not IsPostBack Then
                ' profile_key is expected as two parts split on ";" and only the second part is
                ' used. For example, "7;someone" selects the item whose text is "someone". If no
                ' item has that text, FindByText returns Nothing and setting Selected raises an
                ' error that ends on the error page. With any other part count, nothing is
                ' explicitly selected, so the list's first item is used.
                If Not IsNothing(Request.QueryString("profile_key")) Then
                    Dim str As String = Request.QueryString("profile_key")
                    Dim tem() As String = str.Split(";")
                    If tem.Length = 2 Then
                        DropDownListlogin.Items.FindByText(tem(UBound(tem))).Selected = True
                    End If
                    DropDownListlogin.Enabled = True
                Else
                    ' Without a key, administrators start on system@starlink. That login must be
                    ' in the list, or the page goes to the error page.
                    DropDownListlogin.Items.FindByText("system@starlink").Selected = True
                End If
                Label_user_registration.Text = "User Profile"
                DropDownListlogin.Enabled = True
                ' Fills the form for whichever login ended up selected.
                load_rec(DropDownListlogin.SelectedValue)
            End If
        Else

            ' Ordinary users never see the admin panel or the management menu.
            PanelAdmin.Visible = False
            Panelbot.Visible = False


            nb2 = New NavWebControl.NavBar
            nb2.Font.Size = FontUnit.XXSmall

            nb2.add_nav_item( _
           "Home", "default.aspx", _
            14, 150, _
           "Hover", _
           "#f5f5f5", "#dcdcdc", "#000000", _
           "Verdana", "", _
           10, _
           "glow", "", _
           "sound/drip.au")

            nb2.add_nav_item( _
                "Send Message", "message.aspx", _
                 14, 150, _
                "Hover", _
                "#f5f5f5", "#dcdcdc", "#000000", _
                "Verdana", "", _
                10, _
                "glow", "", _
                "sound/drip.au")


            nb2.add_nav_item( _
                "Get Report", "report.aspx", _
                 14, 150, _
                "Hover", _
                "#f5f5f5", "#dcdcdc", "#000000", _
                "Verdana", "", _
                10, _
                "glow", "", _
                "sound/drip.au")


            nb2.add_nav_item( _
                "Help [User Guide]", "UG002.pdf", _
                 14, 150, _
                "Hover", _
                "#f5f5f5", "#dcdcdc", "#000000", _
                "Verdana", "", _
                10, _
                "glow", "", _
                "sound/drip.au")

            Panel_Top.Controls.Add(nb2)

            If Not IsPostBack Then
                ' Users see only their own account. Their identity name is selected and the list
                ' is disabled. If the signed-in name is absent from the account list, the
                ' selection fails and the request is redirected to the error page.
                DropDownListlogin.Items.FindByText(User.Identity.Name).Selected = True
                Label_user_registration.Text = "My Profile"
                DropDownListlogin.Enabled = False
                load_rec(DropDownListlogin.SelectedValue)
            End If
        End If

        Exit Sub
error_handler:
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString))

    End Sub


    ''' <summary>
    ''' Reloads the form when the selection changes. Because selected_login ignores the list for
    ''' non-administrators, they can only ever reload their own record.
    ''' </summary>
    Private Sub DropDownListlogin_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DropDownListlogin.SelectedIndexChanged
        load_rec(selected_login())


    End Sub

    ''' <summary>
    ''' The single rule for which account the page acts on. Administrators get the list's choice,
    ''' and everyone else gets their own identity name, whatever the list holds.
    ''' </summary>
    Private Function selected_login() As String
        If _global.isAdministrator() Then
            Return DropDownListlogin.SelectedValue
        End If
        Return User.Identity.Name
    End Function

    ''' <summary>
    ''' Fills the fields from the row whose LoginID equals key. If the service returns nothing, or
    ''' no row matches, the text boxes keep their previous contents; only the cleared selections and
    ''' the message are reset.
    ''' </summary>
    Sub load_rec(ByVal key As String)
        Dim ds_account As service.starlink.user_ds
        Dim dr_account As service.starlink.user_ds.tblAccountRow
        Dim it As System.Web.UI.WebControls.ListItem

        ' Selections are cleared first because the code sets ListItem.Selected directly. Leaving
        ' an earlier item selected alongside a new one makes a DropDownList throw when it renders
        ' with multiple selected items.
        DropDownListTitle.SelectedIndex = -1
        RadioButtonListConnectionMode.SelectedIndex = -1
        DropDownListAllowCredits.SelectedIndex = -1
        DropDownListCountry.SelectedIndex = -1

        Label_message.Text = ""

        ds_account = _global.service.get_account("default@starlink", "YOUR_API_PASSWORD")
        If Not IsNothing(ds_account) Then

            dr_account = ds_account.tblAccount.FindByLoginID(key)
            If Not IsNothing(dr_account) Then
                ' First and last names are shown as one field. Trim removes the joining space when
                ' either part is empty. Button_Register_Click splits the field back into two
                ' parts.
                TextBoxUserName.Text = (dr_account.FirstName & " " & dr_account.LastName).Trim
                it = DropDownListTitle.Items.FindByValue(dr_account.Title)
                If Not IsNothing(it) Then
                    it.Selected = True
                Else
                    ' A stored title that is not in the list falls back to "Mr.". An unknown
                    ' country just leaves the country list unselected.
                    DropDownListTitle.SelectedValue = "Mr."
                End If
                TextBoxCompany.Text = dr_account.CompanyName
                TextBoxAddress.Text = dr_account.Address
                TextBoxCity.Text = dr_account.City
                TextBoxState.Text = dr_account.State
                it = DropDownListCountry.Items.FindByValue(dr_account.Country)
                If Not IsNothing(it) Then
                    it.Selected = True
                End If
                TextBoxPostalCode.Text = dr_account.PostalCode
                TextBoxWorkPhoneNumber.Text = dr_account.WorkPhone
                TextboxWorkPhoneExt.Text = dr_account.WorkExtension
                TextBoxHomePhoneNumber.Text = dr_account.HomePhone
                TextBoxFaxNumber.Text = dr_account.FaxNumber

                TextBoxMobileNumber.Text = dr_account.MobilePhone

                ' Admin-only fields are loaded only for administrators. ConnectionMode and Allow
                ' must match an existing item value; otherwise FindByValue returns Nothing and
                ' setting Selected raises an error.
                If _global.isAdministrator() Then
                    If dr_account.IsAccountActive Then
                        CheckBoxIsProfileActive.Checked = True
                    Else
                        CheckBoxIsProfileActive.Checked = False
                    End If
                    RadioButtonListConnectionMode.Items.FindByValue(dr_account.ConnectionMode).Selected = True
                    DropDownListAllowCredits.Items.FindByValue(dr_account.[Allow]).Selected = True
                    TextBoxInboxRedirectKeyword.Text = dr_account.Keyword
                    TextboxNotes.Text = dr_account.Notes
                    ' The admin panel is hidden whenever the system@starlink account is shown.
                    ' Button_Register_Click applies the same rule again after saving.
                    If key.Equals("system@starlink") Then
                        PanelAdmin.Visible = False
                    Else
                        PanelAdmin.Visible = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the form. It fetches all accounts again, edits the row for selected_login in place,
    ''' and sends the whole dataset as XML to set_account. The text the service returns is shown
    ''' centered in Label_message.
    ''' </summary>
    Private Sub Button_Register_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Register.Click
        On Error GoTo error_handler
        Dim ds_account As service.starlink.user_ds
        Dim dr_account As service.starlink.user_ds.tblAccountRow

        ds_account = _global.service.get_account("default@starlink", "YOUR_API_PASSWORD")
        If Not IsNothing(ds_account) Then
            dr_account = ds_account.tblAccount.FindByLoginID(selected_login())
            If Not IsNothing(dr_account) Then


                ' The last word becomes LastName and everything before it becomes FirstName. For
                ' example, "Mary Ann Smith" is 14 characters and ends with "Smith" (5), so
                ' Substring(0, 9) gives "Mary Ann ", which trims to "Mary Ann". A single word goes
                ' wholly to FirstName, untrimmed, with an empty LastName.
                Dim tem() As String = TextBoxUserName.Text.Trim.Split(" ")
                If tem.Length > 1 Then
                    dr_account.FirstName = TextBoxUserName.Text.Trim.Substring(0, (TextBoxUserName.Text.Trim.Length - tem(UBound(tem)).Length)).Trim
                    dr_account.LastName = tem(UBound(tem))
                Else
                    dr_account.FirstName = TextBoxUserName.Text
                    dr_account.LastName = ""

                End If
                dr_account.Title = DropDownListTitle.SelectedValue
                dr_account.Address = TextBoxAddress.Text
                dr_account.City = TextBoxCity.Text
                dr_account.State = TextBoxState.Text
                ' The items at index 0 and 1 both save an empty country, for example index 1 saves
                ' "". Only index 2 and beyond store their value.
                If DropDownListCountry.SelectedIndex > 1 Then
                    dr_account.Country = DropDownListCountry.SelectedValue
                Else
                    dr_account.Country = ""
                End If
                dr_account.PostalCode = TextBoxPostalCode.Text

                dr_account.FaxNumber = TextBoxFaxNumber.Text
                dr_account.HomePhone = TextBoxHomePhoneNumber.Text
                dr_account.MobilePhone = TextBoxMobileNumber.Text
                dr_account.WorkPhone = TextBoxWorkPhoneNumber.Text
                dr_account.WorkExtension = TextboxWorkPhoneExt.Text
                dr_account.CompanyName = TextBoxCompany.Text

                ' For non-administrators these fields are not touched, so they keep the values
                ' just fetched from the service and a save cannot change them.
                If _global.isAdministrator() Then
                    dr_account.ConnectionMode = RadioButtonListConnectionMode.SelectedValue
                    dr_account.Notes = TextboxNotes.Text
                    dr_account.Keyword = TextBoxInboxRedirectKeyword.Text
                    dr_account.[Allow] = DropDownListAllowCredits.SelectedValue
                    If CheckBoxIsProfileActive.Checked Then
                        dr_account.IsAccountActive = True
                    Else
                        dr_account.IsAccountActive = False
                    End If
                    If DropDownListlogin.SelectedValue.Equals("system@starlink") Then
                        PanelAdmin.Visible = False
                    Else
                        PanelAdmin.Visible = True
                    End If
                End If
                Label_message.Text = "<center>" & _global.service.set_account("default@starlink", "YOUR_API_PASSWORD", ds_account.GetXml()) & "</center>"
            Else
                ' Reached when the service returned no row for the selected login.
                Label_message.Text = "user '" & selected_login() & "' not exites"
            End If
        End If
        Exit Sub
' Sends the error description and the current URL to the error page as query parameters.
error_handler:
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString))

    End Sub

End Class
