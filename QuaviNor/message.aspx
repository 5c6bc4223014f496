<%@ Page AutoEventWireup="false" Inherits="QuaviNor.message" %>
<%@ Register TagPrefix="uc1" TagName="SiteFooter" Src="SiteFooter.ascx" %>
<html>
<head><title>Send Message</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel id="Panel_Top" runat="server"></asp:Panel>
  <h3><asp:Label id="Label4" runat="server">Send Message</asp:Label></h3>
  <p><asp:Label id="Label1" runat="server">Mobile numbers, one per line (name:number allowed)</asp:Label><br />
    <asp:TextBox id="TextBoxMobileNumber" runat="server" TextMode="MultiLine" Rows="8" Columns="40"></asp:TextBox>
    <asp:RequiredFieldValidator id="RequiredFieldValidator1" runat="server" ControlToValidate="TextBoxMobileNumber" ErrorMessage="Enter at least one mobile number."></asp:RequiredFieldValidator></p>
  <p><asp:Label id="Label3" runat="server">Message</asp:Label><br />
    <asp:TextBox id="TextBoxMessage" runat="server" TextMode="MultiLine" Rows="4" Columns="40"></asp:TextBox>
    <asp:RequiredFieldValidator id="RequiredFieldValidatorEMail" runat="server" ControlToValidate="TextBoxMessage" ErrorMessage="Enter the message."></asp:RequiredFieldValidator></p>
  <p><asp:Button id="ButtonSubmit" runat="server" Text="Send"></asp:Button></p>
  <asp:ListBox id="ListBox1" runat="server" Rows="12" Width="480px"></asp:ListBox>
  <uc1:SiteFooter id="HeaderFooter1" runat="server"></uc1:SiteFooter>
</form>
</body>
</html>
