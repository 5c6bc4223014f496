' Sends one text message to a list of mobile numbers typed into a text box and records each step
' in a list box. Page_Load builds a navigation bar whose links depend on isAdministrator. On
' submit, send_message parses, validates and de-duplicates the numbers, then passes them in
' batches of at most pack to _global.service.Send, counting non-error replies in ctr. Any runtime
' error in the click handler or send_message redirects to error.aspx with the error text and the
' current URL.
Imports service.starlink
Imports System.Web.UI
Partial Public Class message
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Serves both as the batch size for sending and as the minimum digit count that IsValidAddress
    ''' accepts.
    ''' </summary>
    Public Const pack As Integer = 10
    Dim ctr As Long = 0

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both branches build the same bar, except that administrators see "Get Report" and guide
        ' UG001.pdf instead of "Report" and UG002.pdf.
        If isAdministrator() Then
            Dim NavBar1 As New NavWebControl.NavBar
            NavBar1.Font.Size = System.Web.UI.WebControls.FontUnit.XXSmall
            NavBar1.add_nav_item("Home", "default.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            NavBar1.add_nav_item("Get Report", "report.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            NavBar1.add_nav_item("Service Manager", "service_manager.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            NavBar1.add_nav_item("Help [User Guide]", "UG001.pdf", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            Panel_Top.Controls.Add(NavBar1)
        Else
            Dim NavBar1 As New NavWebControl.NavBar
            NavBar1.Font.Size = System.Web.UI.WebControls.FontUnit.XXSmall
            NavBar1.add_nav_item("Home", "default.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            NavBar1.add_nav_item("Report", "report.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            NavBar1.add_nav_item("Service Manager", "service_manager.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            NavBar1.add_nav_item("Help [User Guide]", "UG002.pdf", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            Panel_Top.Controls.Add(NavBar1)
        End If
    End Sub
    Private Sub ButtonSubmit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSubmit.Click
        On Error GoTo Err1
        send_message()
        Exit Sub
Err1:
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString()))

    End Sub

    Private Sub send_message()
        On Error GoTo Err1
        Dim q As New Queue
        Dim Recipient As String
        Dim arr1() As String
        Dim arr2() As String
        Dim i As Integer

        Dim addr As String = TextBoxMobileNumber.Text

        ' Splitting on CR alone leaves any following LF at the start of the next piece; the Trim
        ' below removes it.
        arr1 = addr.Split(vbCr)

        Dim returnVal As String

        Dim qt As New Queue
        For i = 0 To arr1.Length - 1
            ' For "Name:0123456789" the part after the first colon is used; a line without a colon
            ' is used whole.
            arr2 = arr1(i).Split(":")
            If arr2.Length = 1 Then
                Recipient = arr2(LBound(arr2))
            Else
                Recipient = arr2(LBound(arr2) + 1)
            End If
            Recipient = Recipient.Trim
            If IsValidAddress(Recipient) Then
                ' A repeated number is skipped without a log entry; only invalid numbers are
                ' logged.
                If qt.Contains(Recipient) = False Then
                    q.Enqueue(Recipient)
                    qt.Enqueue(Recipient)
                End If
            Else
                add_log("Error", "invalid mobile number: " & Recipient & " unable to send.")
            End If
        Next
        Dim ctr1 As Long

        ' Sends full batches of pack while more than pack remain, so the final batch holds 1 to
        ' pack numbers, e.g. 23 numbers go out as 10, 10, 3 and 20 as 10, 10.
        Do While q.Count > pack
            Dim addr1 As String = ""
            For ctr1 = 0 To pack - 1 Step 1
                Dim Recipient1 As String
                Recipient1 = q.Dequeue()
                ' Each batch is a semicolon-terminated list such as "a;b;".
                addr1 = addr1 + Recipient1 + ";"
                add_log("Client", "sms send to mobile # " & Recipient1 & " send to server")
            Next
            returnVal = _global.service.Send(starlink_user, addr1, TextBoxMessage.Text, starlink_user, starlink_password, True, True, False)
            If returnVal.StartsWith("Error:") = False Then
                ctr = ctr + 1
            End If
            add_log("Server", returnVal)
        Loop
        ' The inner loop drains the queue, so this outer loop runs at most once.
        Do While q.Count > 0
            Dim addr1 As String = ""
            Do While q.Count > 0
                Dim Recipient1 As String
                Recipient1 = q.Dequeue()
                addr1 = addr1 + Recipient1 + ";"
                add_log("Client", "sms send to mobile # " & Recipient1 & " send to server")
            Loop
            returnVal = _global.service.Send(starlink_user, addr1, TextBoxMessage.Text, starlink_user, starlink_password, True, True, False)
            If returnVal.StartsWith("Error:") = False Then
                ctr = ctr + 1
            End If
            add_log("Server", returnVal)
        Loop
        q = Nothing

        qt = Nothing

        Exit Sub
Err1:
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString()))

    End Sub

    ''' <summary>
    ''' CLng throws on non-numeric or empty text, which jumps to Invalid and returns False; numeric
    ''' text shorter than pack characters also falls through to False, so "12345" fails and
    ''' "0123456789" passes.
    ''' </summary>
    Function IsValidAddress(ByVal str As String) As Boolean
        On Error GoTo Invalid
        Dim numberLong As Long
        numberLong = CLng(str)
        If str.Length >= pack Then
            Return True
        End If
Invalid:
        Return False
    End Function
    Sub add_log(ByVal type As String, ByVal msg As String)
        ' A server reply such as "Error: bad login" is logged with type "Error" and the text "bad
        ' login".
        If msg.StartsWith("Error:") Then
            type = "Error"
            msg = (msg.Substring(6)).Trim
        End If

        ListBox1.Items.Add(Now.ToString & " : " & type)
        ' Wraps long text into 54-character rows, so 120 characters become rows of 54, 54 and 12.
        While msg.Length > 54

            ListBox1.Items.Add(msg.Substring(0, 54))
            msg = msg.Substring(54)
        End While
        ListBox1.Items.Add(msg & vbNewLine)

        ListBox1.Items.Add("....................................................................................")

        ' Selecting the last row keeps the newest entry visible in the list box.
        ListBox1.SelectedIndex = ListBox1.Items.Count - 1
    End Sub

End Class
