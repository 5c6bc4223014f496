' Lists the account profiles returned by the web service in a paged grid and lets an administrator
' filter, edit, remove or reset the credit counter of a profile. Every handler fetches the full
' account list again with the stored service credentials, then copies the chosen rows into a fresh
' seven-column table named "user" that the grid binds to. The grid's source is never kept between
' requests, so first load, filter change, row command and page change each rebuild it. The filter
' drop-down decides which rows are copied. Remove and reset edit the fetched dataset in memory and
' then write the whole list back with set_account.
Imports System.Web.UI.WebControls
Imports service.starlink
Partial Public Class profile_manager
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request, postbacks included. The administrator check comes first, so the grid
    ''' is filled only for a signed-in administrator and only on the first load. Later requests rely
    ''' on the event handlers below to rebind the grid.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any runtime error from here to Exit Sub jumps to the hell label, which sends the browser
        ' to the error page.
        On Error GoTo hell
        ' The navigation banner is built again on each request because dynamically added controls
        ' are not restored from view state.
        If _global.isAdministrator Then
            'this page is only for QuaviNor
            Dim banner As New NavWebControl.NavBar
            banner.Font.Size = FontUnit.XXSmall
            banner.add_nav_item("Home", "default.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            banner.add_nav_item("New Profile", "register.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            banner.add_nav_item("Service Manager", "service_manager.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            banner.add_nav_item("Help [User Guide]", "UG001.pdf", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            ' The banner goes into Panel_Top and is therefore shown only to administrators.
            Panel_Top.Controls.Add(banner)
        Else
            ' The forms-authentication ticket is cleared first, so the login page starts from a
            ' signed-out state.
            System.Web.Security.FormsAuthentication.SignOut()
            ' The error handler is switched off before the redirect. Response.Redirect ends the
            ' request by throwing a thread-abort exception, and with the handler still active that
            ' exception would be caught and the user sent to the error page instead of the login
            ' page.
            On Error GoTo 0
            ' ReturnUrl names this page, and message carries the text for the login page to show.
            Response.Redirect("login.aspx?message=Please login as starlink administrator&ReturnUrl=profile_manager.aspx")
        End If
        'Put user code to initialize the page here
        If Not IsPostBack Then
            ' This first-load block lists every account with no filter, which matches selection
            ' index 0 in the handlers below.
            Dim _dataResult As user_ds
            Dim dataResult As New DataSet
            Dim aRow As DataRow
            ' The same seven columns are declared in each of the four handlers. Columns added
            ' without a type hold strings. The table name "user" is how it is fetched again from
            ' the DataSet before binding.
            Dim dtGridSource As New DataTable("user")
            dtGridSource.Columns.Add("key")
            dtGridSource.Columns.Add("login_name")
            dtGridSource.Columns.Add("user_name")
            dtGridSource.Columns.Add("user_type")
            dtGridSource.Columns.Add("credit_status")
            dtGridSource.Columns.Add("mobile_number")
            dtGridSource.Columns.Add("account_status")

            ' The service returns a typed user_ds whose tblAccount table holds one row per
            ' account. Nothing is cached, so each call reflects the service's current data.
            _dataResult = _global.service.get_account(_global.starlink_user, _global.starlink_password)
            ' If the service returns Nothing or an empty table, the "user" table is never added to
            ' dataResult. Binding then looks up a missing table and gets Nothing, and the grid
            ' shows no rows.
            If Not IsNothing(_dataResult) Then
                If _dataResult.tblAccount.Rows.Count > 0 Then
                    Dim account_row As user_ds.tblAccountRow
                    Dim i As Long
                    ' The loop counter is a Long, but it runs over ordinary row indices from 0 to
                    ' Count - 1.
                    For i = 0 To _dataResult.tblAccount.Rows.Count - 1
                        account_row = CType(_dataResult.tblAccount.Rows(i), user_ds.tblAccountRow)
                        If Not IsNothing(account_row) Then
                            aRow = dtGridSource.NewRow()
                            ' The key is "web;" plus the login ID. The remove and reset commands
                            ' split their argument on ";" and act only when there are exactly two
                            ' parts. A login ID that itself contains ";" would therefore produce a
                            ' key those commands ignore.
                            aRow("key") = "web;" & account_row.LoginID
                            aRow("login_name") = account_row.LoginID
                            ' The first and last names are joined with a single space.
                            aRow("user_name") = account_row.FirstName & " " & account_row.LastName
                            aRow("mobile_number") = account_row.MobilePhone
                            aRow("user_type") = account_row.ConnectionMode.ToUpper
                            ' The account_status text is set from IsAccountActive alone. The
                            ' filtered branches in the other handlers write the same two strings
                            ' directly.
                            If account_row.IsAccountActive Then
                                aRow("account_status") = "ACTIVE"
                            Else
                                aRow("account_status") = "NOT ACTIVE"
                            End If
                            ' A negative Allow shows only the credits used. Otherwise the
                            ' remaining credits are Allow - Counter. Because & binds more loosely
                            ' than -, the subtraction is done before the concatenation: Allow 100
                            ' and Counter 30 give "...30 credits till now, and 70  credits are
                            ' left in account."
                            If account_row.Allow < 0 Then
                                aRow("credit_status") = "user use " & account_row.Counter & " credits till now."
                            Else
                                aRow("credit_status") = "user use " & account_row.Counter & " credits till now, and " & account_row.Allow - account_row.Counter & "  credits are left in account."
                            End If

                            dtGridSource.Rows.Add(aRow)
                        End If
                    Next
                    ' The table is attached only when the service returned at least one account
                    ' row.
                    dataResult.Tables.Add(dtGridSource)
                End If
            End If
            ' Looking up "user" by name gives Nothing if the table was never attached.
            DataGridService.DataSource = dataResult.Tables("user")

            ' Me.DataBind binds the page and all of its child controls, the grid included.
            Me.DataBind()
        End If

        ' Exit Sub keeps the normal path from running into the error handler below it.
        Exit Sub

hell:
        ' The error text and the current URL are each URL-encoded so that spaces, & and ? in them
        ' cannot break the query string sent to error.aspx.
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString()))
    End Sub

    ''' <summary>
    ''' Runs when the status drop-down changes. It rebuilds the table with the chosen filter and
    ''' goes back to the first page, because the new list may have fewer pages than the page the
    ''' grid was showing.
    ''' </summary>
    Private Sub DropDownList_Profile_type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DropDownList_Profile_Status.SelectedIndexChanged
        On Error GoTo hell
        Dim _dataResult As user_ds
        Dim dataResult As New DataSet
        Dim aRow As DataRow
        Dim dtGridSource As New DataTable("user")
        dtGridSource.Columns.Add("key")
        dtGridSource.Columns.Add("login_name")
        dtGridSource.Columns.Add("user_name")
        dtGridSource.Columns.Add("user_type")
        dtGridSource.Columns.Add("credit_status")
        dtGridSource.Columns.Add("mobile_number")
        dtGridSource.Columns.Add("account_status")
        ' Index 0 copies every account, index 1 copies only active accounts, and any other index
        ' copies only inactive ones. The same three-way choice is repeated in ItemCommand and
        ' PageIndexChanged, so the grid keeps its filter across postbacks.
        If DropDownList_Profile_Status.SelectedIndex = 0 Then
            _dataResult = _global.service.get_account(_global.starlink_user, _global.starlink_password)
            If Not IsNothing(_dataResult) Then
                If _dataResult.tblAccount.Rows.Count > 0 Then
                    Dim account_row As user_ds.tblAccountRow
                    Dim i As Long
                    For i = 0 To _dataResult.tblAccount.Rows.Count - 1
                        account_row = CType(_dataResult.tblAccount.Rows(i), user_ds.tblAccountRow)
                        If Not IsNothing(account_row) Then
                            aRow = dtGridSource.NewRow()
                            aRow("key") = "web;" & account_row.LoginID
                            aRow("login_name") = account_row.LoginID
                            aRow("user_name") = account_row.FirstName & " " & account_row.LastName
                            aRow("mobile_number") = account_row.MobilePhone
                            aRow("user_type") = account_row.ConnectionMode.ToUpper
                            If account_row.IsAccountActive Then
                                aRow("account_status") = "ACTIVE"
                            Else
                                aRow("account_status") = "NOT ACTIVE"
                            End If
                            If account_row.Allow < 0 Then
                                aRow("credit_status") = "user use " & account_row.Counter & " credits till now."
                            Else
                                aRow("credit_status") = "user use " & account_row.Counter & " credits till now, and " & account_row.Allow - account_row.Counter & "  credits are left in account."
                            End If
                            dtGridSource.Rows.Add(aRow)
                        End If
                    Next
                    dataResult.Tables.Add(dtGridSource)
                End If
            End If
        ElseIf DropDownList_Profile_Status.SelectedIndex = 1 Then
            ' The full account list is fetched again, and the active filter is applied row by row
            ' inside the loop rather than by the service.
            _dataResult = _global.service.get_account(_global.starlink_user, _global.starlink_password)
            If Not IsNothing(_dataResult) Then
                If _dataResult.tblAccount.Rows.Count > 0 Then
                    Dim account_row As user_ds.tblAccountRow
                    Dim i As Long
                    For i = 0 To _dataResult.tblAccount.Rows.Count - 1
                        account_row = CType(_dataResult.tblAccount.Rows(i), user_ds.tblAccountRow)
                        ' Only active rows pass this test, so their status can be written as the
                        ' fixed text "ACTIVE" without checking again.
                        If account_row.IsAccountActive Then
                            If Not IsNothing(account_row) Then
                                aRow = dtGridSource.NewRow()
                                aRow("key") = "web;" & account_row.LoginID
                                aRow("login_name") = account_row.LoginID
                                aRow("user_name") = account_row.FirstName & " " & account_row.LastName
                                aRow("mobile_number") = account_row.MobilePhone
                                aRow("user_type") = account_row.ConnectionMode.ToUpper
                                aRow("account_status") = "ACTIVE"
                                If account_row.Allow < 0 Then
                                    aRow("credit_status") = "user use " & account_row.Counter & " credits till now."
                                Else
                                    aRow("credit_status") = "user use " & account_row.Counter & " credits till now, and " & account_row.Allow - account_row.Counter & "  credits are left in account."
                                End If
                                dtGridSource.Rows.Add(aRow)
                            End If
                        End If
                    Next
                    dataResult.Tables.Add(dtGridSource)
                End If
            End If
        Else
            ' This branch covers every index other than 0 and 1.
            _dataResult = _global.service.get_account(_global.starlink_user, _global.starlink_password)
            If Not IsNothing(_dataResult) Then
                If _dataResult.tblAccount.Rows.Count > 0 Then
                    Dim account_row As user_ds.tblAccountRow
                    Dim i As Long
                    For i = 0 To _dataResult.tblAccount.Rows.Count - 1
                        account_row = CType(_dataResult.tblAccount.Rows(i), user_ds.tblAccountRow)
                        ' Comparing with False keeps only inactive rows, and each of them gets the
                        ' fixed text "NOT ACTIVE".
                        If account_row.IsAccountActive = False Then
                            If Not IsNothing(account_row) Then
                                aRow = dtGridSource.NewRow()
                                aRow("key") = "web;" & account_row.LoginID
                                aRow("login_name") = account_row.LoginID
                                aRow("user_name") = account_row.FirstName & " " & account_row.LastName
                                aRow("mobile_number") = account_row.MobilePhone
                                aRow("user_type") = account_row.ConnectionMode.ToUpper
                                aRow("account_status") = "NOT ACTIVE"
                                If account_row.Allow < 0 Then
                                    aRow("credit_status") = "user use " & account_row.Counter & " credits till now."
                                Else
                                    aRow("credit_status") = "user use " & account_row.Counter & " credits till now, and " & account_row.Allow - account_row.Counter & "  credits are left in account."
                                End If
                                dtGridSource.Rows.Add(aRow)
                            End If
                        End If
                    Next
                    ' If no row passes the filter, the empty table is still attached, so the grid
                    ' binds to zero rows rather than to Nothing.
                    dataResult.Tables.Add(dtGridSource)
                End If
            End If
        End If
        ' The page index is reset before binding, because the current index could lie past the
        ' last page of a shorter filtered list.
        DataGridService.CurrentPageIndex = 0
        DataGridService.DataSource = dataResult.Tables("user")

        Me.DataBind()
        Exit Sub

hell:
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString()))
    End Sub

    ''' <summary>
    ''' Handles the buttons inside grid rows. The command name chooses the action and the command
    ''' argument is handled as a "prefix;loginID" key. After a remove or reset, the list is rebuilt
    ''' from the same in-memory dataset that was just saved, so the grid shows the change without
    ''' fetching again.
    ''' </summary>
    Private Sub ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGridService.ItemCommand
        On Error GoTo hell
        Dim _dataResult As user_ds
        Dim dataResult As New DataSet
        Dim aRow As DataRow
        Dim dtGridSource As New DataTable("user")
        dtGridSource.Columns.Add("key")
        dtGridSource.Columns.Add("login_name")
        dtGridSource.Columns.Add("user_name")
        dtGridSource.Columns.Add("user_type")
        dtGridSource.Columns.Add("credit_status")
        dtGridSource.Columns.Add("mobile_number")
        dtGridSource.Columns.Add("account_status")


        ' The filter branches match those in the drop-down handler. Only the command step at the
        ' top of each branch is added.
        If DropDownList_Profile_Status.SelectedIndex = 0 Then
            _dataResult = _global.service.get_account(_global.starlink_user, _global.starlink_password)
            If Not IsNothing(_dataResult) Then
                ' Edit does not change any data here. It hands the key, unchanged, to
                ' profile.aspx.
                If e.CommandName = "edit" Then
                    ' The error handler is turned off so that the thread-abort exception raised by
                    ' Response.Redirect is not treated as an error.
                    On Error GoTo 0
                    Response.Redirect("profile.aspx?profile_key=" + e.CommandArgument)
                ElseIf e.CommandName = "remove" Then
                    ' remove_profile takes the row out of _dataResult only. The set_account call
                    ' on the next line is what saves the change.
                    remove_profile(e.CommandArgument, _dataResult)
                    ' GetXml writes the whole dataset without its schema, and set_account receives
                    ' the complete list, not just the changed row.
                    _global.service.set_account(_global.starlink_user, _global.starlink_password, _dataResult.GetXml)
                    ' Removing a row can leave the grid with fewer pages, so the view goes back to
                    ' the first page.
                    DataGridService.CurrentPageIndex = 0
                ElseIf e.CommandName = "reset" Then
                    ' A reset does not change the number of rows, so the current page is kept.
                    reset_credit_counter(e.CommandArgument, _dataResult)
                    _global.service.set_account(_global.starlink_user, _global.starlink_password, _dataResult.GetXml)
                End If
                ' The loop reads the edited dataset. A removed row is already gone from tblAccount
                ' and a reset row shows a counter of 0, so the grid matches what was saved.
                If _dataResult.tblAccount.Rows.Count > 0 Then
                    Dim account_row As user_ds.tblAccountRow
                    Dim i As Long
                    For i = 0 To _dataResult.tblAccount.Rows.Count - 1
                        account_row = CType(_dataResult.tblAccount.Rows(i), user_ds.tblAccountRow)
                        If Not IsNothing(account_row) Then
                            aRow = dtGridSource.NewRow()
                            aRow("key") = "web;" & account_row.LoginID
                            aRow("login_name") = account_row.LoginID
                            aRow("user_name") = account_row.FirstName & " " & account_row.LastName
                            aRow("mobile_number") = account_row.MobilePhone
                            aRow("user_type") = account_row.ConnectionMode.ToUpper
                            If account_row.IsAccountActive Then
                                aRow("account_status") = "ACTIVE"
                            Else
                                aRow("account_status") = "NOT ACTIVE"
                            End If
                            If account_row.Allow < 0 Then
                                aRow("credit_status") = "user use " & account_row.Counter & " credits till now."
                            Else
                                aRow("credit_status") = "user use " & account_row.Counter & " credits till now, and " & account_row.Allow - account_row.Counter & "  credits are left in account."
                            End If
                            dtGridSource.Rows.Add(aRow)
                        End If
                    Next
                    dataResult.Tables.Add(dtGridSource)
                End If
            End If
        ElseIf DropDownList_Profile_Status.SelectedIndex = 1 Then
            ' The active-only branch runs the same command step before filtering.
            _dataResult = _global.service.get_account(_global.starlink_user, _global.starlink_password)
            If Not IsNothing(_dataResult) Then
                If e.CommandName = "edit" Then
                    On Error GoTo 0
                    Response.Redirect("profile.aspx?profile_key=" + e.CommandArgument)
                ElseIf e.CommandName = "remove" Then
                    remove_profile(e.CommandArgument, _dataResult)
                    _global.service.set_account(_global.starlink_user, _global.starlink_password, _dataResult.GetXml)
                    DataGridService.CurrentPageIndex = 0
                ElseIf e.CommandName = "reset" Then
                    reset_credit_counter(e.CommandArgument, _dataResult)
                    _global.service.set_account(_global.starlink_user, _global.starlink_password, _dataResult.GetXml)
                End If
                If _dataResult.tblAccount.Rows.Count > 0 Then
                    Dim account_row As user_ds.tblAccountRow
                    Dim i As Long
                    For i = 0 To _dataResult.tblAccount.Rows.Count - 1
                        account_row = CType(_dataResult.tblAccount.Rows(i), user_ds.tblAccountRow)
                        ' The filter is checked after the command has run, so a removed row is no
                        ' longer here to be tested.
                        If account_row.IsAccountActive Then
                            If Not IsNothing(account_row) Then
                                aRow = dtGridSource.NewRow()
                                aRow("key") = "web;" & account_row.LoginID
                                aRow("login_name") = account_row.LoginID
                                aRow("user_name") = account_row.FirstName & " " & account_row.LastName
                                aRow("user_type") = account_row.ConnectionMode.ToUpper
                                aRow("mobile_number") = account_row.MobilePhone
                                aRow("account_status") = "ACTIVE"
                                If account_row.Allow < 0 Then
                                    aRow("credit_status") = "user use " & account_row.Counter & " credits till now."
                                Else
                                    aRow("credit_status") = "user use " & account_row.Counter & " credits till now, and " & account_row.Allow - account_row.Counter & "  credits are left in account."
                                End If
                                dtGridSource.Rows.Add(aRow)
                            End If
                        End If
                    Next
                    dataResult.Tables.Add(dtGridSource)
                End If
            End If
        Else
            ' The inactive-only branch runs the same command step before filtering.
            _dataResult = _global.service.get_account(_global.starlink_user, _global.starlink_password)
            If Not IsNothing(_dataResult) Then
                If e.CommandName = "edit" Then
                    On Error GoTo 0
                    Response.Redirect("profile.aspx?profile_key=" + e.CommandArgument)
                ElseIf e.CommandName = "remove" Then
                    remove_profile(e.CommandArgument, _dataResult)
                    _global.service.set_account(_global.starlink_user, _global.starlink_password, _dataResult.GetXml)
                    DataGridService.CurrentPageIndex = 0
                ElseIf e.CommandName = "reset" Then
                    reset_credit_counter(e.CommandArgument, _dataResult)
                    _global.service.set_account(_global.starlink_user, _global.starlink_password, _dataResult.GetXml)
                End If
                If _dataResult.tblAccount.Rows.Count > 0 Then
                    Dim account_row As user_ds.tblAccountRow
                    Dim i As Long
                    For i = 0 To _dataResult.tblAccount.Rows.Count - 1
                        account_row = CType(_dataResult.tblAccount.Rows(i), user_ds.tblAccountRow)
                        ' Only inactive rows are copied, and the remaining rows of the edited
                        ' dataset are skipped.
                        If account_row.IsAccountActive = False Then
                            If Not IsNothing(account_row) Then
                                aRow = dtGridSource.NewRow()
                                aRow("key") = "web;" & account_row.LoginID
                                aRow("login_name") = account_row.LoginID
                                aRow("user_name") = account_row.FirstName & " " & account_row.LastName
                                aRow("user_type") = account_row.ConnectionMode.ToUpper
                                aRow("mobile_number") = account_row.MobilePhone
                                aRow("account_status") = "NOT ACTIVE"
                                If account_row.Allow < 0 Then
                                    aRow("credit_status") = "user use " & account_row.Counter & " credits till now."
                                Else
                                    aRow("credit_status") = "user use " & account_row.Counter & " credits till now, and " & account_row.Allow - account_row.Counter & "  credits are left in account."
                                End If
                                dtGridSource.Rows.Add(aRow)
                            End If
                        End If
                    Next
                    dataResult.Tables.Add(dtGridSource)
                End If
            End If
        End If
        ' The page index set in the remove branch, or the one kept from the last request, is used
        ' when the grid binds.
        DataGridService.DataSource = dataResult.Tables("user")

        Me.DataBind()
        Exit Sub
hell:
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString()))
    End Sub

    ''' <summary>
    ''' A DataGrid does not keep its data source between postbacks, so a page change must fetch and
    ''' filter the list again before the new page can be shown.
    ''' </summary>
    Private Sub PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DataGridService.PageIndexChanged
        On Error GoTo hell
        Dim _dataResult As user_ds
        Dim dataResult As New DataSet
        Dim aRow As DataRow
        Dim dtGridSource As New DataTable("user")
        dtGridSource.Columns.Add("key")
        dtGridSource.Columns.Add("login_name")
        dtGridSource.Columns.Add("user_name")
        dtGridSource.Columns.Add("user_type")
        dtGridSource.Columns.Add("credit_status")
        dtGridSource.Columns.Add("mobile_number")
        dtGridSource.Columns.Add("account_status")

        ' The active filter is read from the drop-down, whose selection is restored from view
        ' state, so moving between pages keeps the same filter.
        If DropDownList_Profile_Status.SelectedIndex = 0 Then
            _dataResult = _global.service.get_account(_global.starlink_user, _global.starlink_password)
            If Not IsNothing(_dataResult) Then
                If _dataResult.tblAccount.Rows.Count > 0 Then
                    Dim account_row As user_ds.tblAccountRow
                    Dim i As Long
                    For i = 0 To _dataResult.tblAccount.Rows.Count - 1
                        account_row = CType(_dataResult.tblAccount.Rows(i), user_ds.tblAccountRow)
                        If Not IsNothing(account_row) Then
                            aRow = dtGridSource.NewRow()
                            aRow("key") = "web;" & account_row.LoginID
                            aRow("login_name") = account_row.LoginID
                            aRow("user_name") = account_row.FirstName & " " & account_row.LastName
                            aRow("mobile_number") = account_row.MobilePhone
                            aRow("user_type") = account_row.ConnectionMode.ToUpper
                            If account_row.IsAccountActive Then
                                aRow("account_status") = "ACTIVE"
                            Else
                                aRow("account_status") = "NOT ACTIVE"
                            End If
                            If account_row.Allow < 0 Then
                                aRow("credit_status") = "user use " & account_row.Counter & " credits till now."
                            Else
                                aRow("credit_status") = "user use " & account_row.Counter & " credits till now, and " & account_row.Allow - account_row.Counter & "  credits are left in account."
                            End If
                            dtGridSource.Rows.Add(aRow)
                        End If
                    Next
                    dataResult.Tables.Add(dtGridSource)
                End If
            End If
        ElseIf DropDownList_Profile_Status.SelectedIndex = 1 Then
            _dataResult = _global.service.get_account(_global.starlink_user, _global.starlink_password)
            If Not IsNothing(_dataResult) Then
                If _dataResult.tblAccount.Rows.Count > 0 Then
                    Dim account_row As user_ds.tblAccountRow
                    Dim i As Long
                    For i = 0 To _dataResult.tblAccount.Rows.Count - 1
                        account_row = CType(_dataResult.tblAccount.Rows(i), user_ds.tblAccountRow)
                        If account_row.IsAccountActive Then
                            If Not IsNothing(account_row) Then
                                aRow = dtGridSource.NewRow()
                                aRow("key") = "web;" & account_row.LoginID
                                aRow("login_name") = account_row.LoginID
                                aRow("user_name") = account_row.FirstName & " " & account_row.LastName
                                aRow("mobile_number") = account_row.MobilePhone
                                aRow("account_status") = "ACTIVE"
                                aRow("user_type") = account_row.ConnectionMode.ToUpper
                                If account_row.Allow < 0 Then
                                    aRow("credit_status") = "user use " & account_row.Counter & " credits till now."
                                Else
                                    aRow("credit_status") = "user use " & account_row.Counter & " credits till now, and " & account_row.Allow - account_row.Counter & "  credits are left in account."
                                End If

                                dtGridSource.Rows.Add(aRow)
                            End If
                        End If
                    Next
                    dataResult.Tables.Add(dtGridSource)
                End If
            End If
        Else
            _dataResult = _global.service.get_account(_global.starlink_user, _global.starlink_password)
            If Not IsNothing(_dataResult) Then
                If _dataResult.tblAccount.Rows.Count > 0 Then
                    Dim account_row As user_ds.tblAccountRow
                    Dim i As Long
                    For i = 0 To _dataResult.tblAccount.Rows.Count - 1
                        account_row = CType(_dataResult.tblAccount.Rows(i), user_ds.tblAccountRow)
                        If account_row.IsAccountActive = False Then
                            If Not IsNothing(account_row) Then
                                aRow = dtGridSource.NewRow()
                                aRow("key") = "web;" & account_row.LoginID
                                aRow("login_name") = account_row.LoginID
                                aRow("user_name") = account_row.FirstName & " " & account_row.LastName
                                aRow("mobile_number") = account_row.MobilePhone
                                aRow("account_status") = "NOT ACTIVE"
                                aRow("user_type") = account_row.ConnectionMode.ToUpper
                                If account_row.Allow < 0 Then
                                    aRow("credit_status") = "user use " & account_row.Counter & " credits till now."
                                Else
                                    aRow("credit_status") = "user use " & account_row.Counter & " credits till now, and " & account_row.Allow - account_row.Counter & "  credits are left in account."
                                End If

                                dtGridSource.Rows.Add(aRow)
                            End If
                        End If
                    Next
                    dataResult.Tables.Add(dtGridSource)
                End If
            End If
        End If
        ' The new page index must be set before DataBind. Setting it afterwards would take effect
        ' only on the next bind.
        DataGridService.DataSource = dataResult.Tables("user")
        DataGridService.CurrentPageIndex = e.NewPageIndex
        Me.DataBind()

        Exit Sub
hell:
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString()))
    End Sub

    ''' <summary>
    ''' Takes the account row out of the given dataset only, so the grid that the caller rebuilds
    ''' from it no longer reads the row; nothing is saved until the caller passes the dataset to
    ''' set_account. The key must be "prefix;loginID" with exactly
    ''' two parts, and the account "system@starlink" is never removed. Any error jumps past the
    ''' Return and leaves the default False; the normal path returns True even when no row
    ''' matched.
    ''' </summary>
    Public Function remove_profile(ByVal key As String, ByVal ds As user_ds) As Boolean
        ' If an error occurs, the code jumps to hell, skips the Return True, and the function ends
        ' with the default value False.
        On Error GoTo hell
        ' For a key such as "web;jdoe", Split gives two parts and the login ID is parts(1).
        ' UBound(parts) is 1 whenever the length check below passes.
        Dim parts() As String = key.Split(";")
        Dim account_row As user_ds.tblAccountRow
        If parts.Length = 2 Then
            ' The string comparison is exact and case-sensitive, so only that spelling of the
            ' login ID is protected.
            If Not parts(UBound(parts)).Equals("system@starlink") Then
                ' FindByLoginID looks the row up by the table's primary key and returns Nothing
                ' when there is no match, in which case nothing happens.
                account_row = ds.tblAccount.FindByLoginID(parts(UBound(parts)))
                If Not IsNothing(account_row) Then
                    ' Delete only marks the row as deleted. Calling AcceptChanges on that row then
                    ' takes it out of tblAccount, so GetXml no longer writes it and the rebuild
                    ' loop no longer finds it.
                    account_row.Delete()
                    account_row.AcceptChanges()
                End If
            End If
        End If
        ' True is returned whenever no error occurred, even if the key had the wrong shape or no
        ' row matched.
        Return True
' The handler has no statements, so control falls through to End Function.
hell:

    End Function

    ''' <summary>
    ''' Sets the matching account's Counter back to zero in the given dataset only. Nothing is saved
    ''' until the caller passes the dataset to set_account. It uses the same two-part key rule as
    ''' remove_profile but has no protected account, so any login ID can be reset. It returns True
    ''' on the normal path even when no row matched. On an error it jumps past the Return and
    ''' returns False.
    ''' </summary>
    Public Function reset_credit_counter(ByVal key As String, ByVal ds As user_ds) As Boolean
        On Error GoTo hell
        ' A key with more or fewer than one ";" fails the length check, so the reset does nothing.
        Dim parts() As String = key.Split(";")
        Dim account_row As user_ds.tblAccountRow
        If parts.Length = 2 Then
            account_row = ds.tblAccount.FindByLoginID(parts(UBound(parts)))
            If Not IsNothing(account_row) Then
                ' With Counter at 0 and Allow at 100, the rebuilt grid reports 0 credits used and
                ' 100 left. A negative Allow reports only the 0 used.
                account_row.Counter = 0
            End If
        End If
        ' The True result says only that no error occurred. It does not show that any row changed.
        Return True
' An empty handler means any error here ends the function with the default result False.
hell:

    End Function
End Class
