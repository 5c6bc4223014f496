<%@ Page AutoEventWireup="false" Inherits="QuaviNor.credit_rule" %>
<%@ Register TagPrefix="uc1" TagName="SiteFooter" Src="SiteFooter.ascx" %>
<html>
<head><title>Credit Rule</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel id="Panel_Top" runat="server"></asp:Panel>
  <h3><asp:Label id="Label_user_registration" runat="server">Credit Rule</asp:Label></h3>
  <asp:Label id="Label_message" runat="server"></asp:Label>
  <table>
    <tr><td><asp:Label id="LabelKey" runat="server">Rule</asp:Label></td>
      <td><asp:DropDownList id="DropDownListKey" runat="server" AutoPostBack="true"></asp:DropDownList></td></tr>
    <tr><td><asp:Label id="Label_User_Name" runat="server">Mask</asp:Label></td>
      <td><asp:TextBox id="TextBoxMsak" runat="server"></asp:TextBox>
        <asp:RequiredFieldValidator id="RequiredFieldValidator_User_name" runat="server" ControlToValidate="TextBoxMsak" ErrorMessage="Enter the mask."></asp:RequiredFieldValidator>
        <asp:RegularExpressionValidator id="RegularExpressionValidator2" runat="server" ControlToValidate="TextBoxMsak" ValidationExpression="[0-9*?]+" ErrorMessage="Digits, * and ? only."></asp:RegularExpressionValidator></td></tr>
    <tr><td><asp:Label id="Label2" runat="server">Credit</asp:Label></td>
      <td><asp:TextBox id="TextBoxCredit" runat="server"></asp:TextBox>
        <asp:RequiredFieldValidator id="Requiredfieldvalidator1" runat="server" ControlToValidate="TextBoxCredit" ErrorMessage="Enter the credit."></asp:RequiredFieldValidator>
        <asp:RegularExpressionValidator id="RegularExpressionValidator1" runat="server" ControlToValidate="TextBoxCredit" ValidationExpression="\d+" ErrorMessage="The credit is a number."></asp:RegularExpressionValidator></td></tr>
    <tr><td><asp:Label id="Label_Address" runat="server">Note</asp:Label></td>
      <td><asp:TextBox id="TextBoxNotes" runat="server"></asp:TextBox></td></tr>
    <tr><td><asp:Label id="Label1" runat="server">Active</asp:Label></td>
      <td><asp:RadioButtonList id="RadioButtonListIsActive" runat="server" RepeatDirection="Horizontal">
        <asp:ListItem Value="true" Selected="true">Active</asp:ListItem>
        <asp:ListItem Value="false">Inactive</asp:ListItem>
      </asp:RadioButtonList></td></tr>
  </table>
  <asp:Button id="Button_Register" runat="server" Text="Save"></asp:Button>
  <asp:Panel id="Panelbot" runat="server" Visible="false"></asp:Panel>
  <uc1:SiteFooter id="HeaderFooter1" runat="server"></uc1:SiteFooter>
</form>
</body>
</html>
