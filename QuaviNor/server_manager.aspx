<%@ Page AutoEventWireup="false" Inherits="QuaviNor.server_manager" %>
<%@ Register TagPrefix="uc1" TagName="SiteFooter" Src="SiteFooter.ascx" %>
<html>
<head><title>Server Manager</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel id="Panel1" runat="server"></asp:Panel>
  <asp:Image id="Image1" runat="server" AlternateText="Server Manager"></asp:Image>
  <asp:Panel id="Panel_Top" runat="server"></asp:Panel>
  <asp:Label id="Label4" runat="server"></asp:Label>
  <table>
    <tr><td><asp:Label id="Label10" runat="server">Use default setting</asp:Label></td><td><asp:RadioButtonList id="RadioButtonList1" runat="server" RepeatDirection="Horizontal">
      <asp:ListItem Value="true">Yes</asp:ListItem><asp:ListItem Value="false">No</asp:ListItem>
    </asp:RadioButtonList></td></tr>
    <tr><td><asp:Label id="Label11" runat="server">On error route by default setting</asp:Label></td><td><asp:CheckBox id="CheckBoxOnErrorRute" runat="server"></asp:CheckBox></td></tr>
    <tr><td><asp:Label id="Label1" runat="server">SMTP server</asp:Label></td><td><asp:TextBox id="TextBoxSMTP" runat="server"></asp:TextBox>
      <asp:RequiredFieldValidator id="RequiredFieldValidator1" runat="server" ControlToValidate="TextBoxSMTP" ErrorMessage="Enter the SMTP server."></asp:RequiredFieldValidator></td></tr>
    <tr><td><asp:Label id="Label5" runat="server">SMTP user</asp:Label></td><td><asp:TextBox id="TextboxSMTPUser" runat="server"></asp:TextBox></td></tr>
    <tr><td><asp:Label id="Label6" runat="server">SMTP password</asp:Label></td><td><asp:TextBox id="TextboxSMTPPassword" runat="server"></asp:TextBox></td></tr>
    <tr><td><asp:Label id="Label7" runat="server">Default domain</asp:Label></td><td><asp:TextBox id="TextboxDefaultDomain" runat="server"></asp:TextBox>
      <asp:RequiredFieldValidator id="Requiredfieldvalidator4" runat="server" ControlToValidate="TextboxDefaultDomain" ErrorMessage="Enter the domain."></asp:RequiredFieldValidator></td></tr>
    <tr><td><asp:Label id="Label8" runat="server">Subject</asp:Label></td><td><asp:TextBox id="TextboxSubject" runat="server"></asp:TextBox>
      <asp:RequiredFieldValidator id="Requiredfieldvalidator5" runat="server" ControlToValidate="TextboxSubject" ErrorMessage="Enter the subject."></asp:RequiredFieldValidator></td></tr>
    <tr><td><asp:Label id="Label9" runat="server">Remove country code</asp:Label></td><td><asp:CheckBox id="CheckBoxRemoveCountryCode" runat="server"></asp:CheckBox></td></tr>
    <tr><td><asp:Label id="Label3" runat="server">Max message length</asp:Label></td><td><asp:TextBox id="TextBoxMaxMsgLt" runat="server"></asp:TextBox>
      <asp:RequiredFieldValidator id="RequiredFieldValidator3" runat="server" ControlToValidate="TextBoxMaxMsgLt" ErrorMessage="Enter the length."></asp:RequiredFieldValidator>
      <asp:RangeValidator id="RangeValidator1" runat="server" ControlToValidate="TextBoxMaxMsgLt" Type="Integer" MinimumValue="1" MaximumValue="1000" ErrorMessage="From 1 to 1000."></asp:RangeValidator></td></tr>
    <tr><td><asp:Label id="Label2" runat="server">Default credit</asp:Label></td><td><asp:TextBox id="TextBoxDefaultcredit" runat="server"></asp:TextBox>
      <asp:RequiredFieldValidator id="RequiredFieldValidator2" runat="server" ControlToValidate="TextBoxDefaultcredit" ErrorMessage="Enter the credit."></asp:RequiredFieldValidator>
      <asp:RegularExpressionValidator id="RegularExpressionValidator1" runat="server" ControlToValidate="TextBoxDefaultcredit" ValidationExpression="\d+" ErrorMessage="The credit is a number."></asp:RegularExpressionValidator></td></tr>
  </table>
  <asp:Button id="Button1" runat="server" Text="Save"></asp:Button>
  <uc1:SiteFooter id="HeaderFooter1" runat="server"></uc1:SiteFooter>
</form>
</body>
</html>
