<%@ Page AutoEventWireup="false" Inherits="QuaviNor.operator_" %>
<%@ Register TagPrefix="uc1" TagName="SiteFooter" Src="SiteFooter.ascx" %>
<html>
<head><title>Operator</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel id="Panel_Top" runat="server"></asp:Panel>
  <h3><asp:Label id="Label_user_registration" runat="server">Cellular Operator</asp:Label></h3>
  <asp:Label id="Label_message" runat="server"></asp:Label>
  <table>
    <tr><td><asp:Label id="LabelKey" runat="server">Operator</asp:Label></td>
      <td><asp:DropDownList id="DropDownListKey" runat="server" AutoPostBack="true"></asp:DropDownList></td></tr>
    <tr><td><asp:Label id="Label_User_Name" runat="server">Cellular operator</asp:Label></td>
      <td><asp:TextBox id="TextBoxcellular_operator" runat="server"></asp:TextBox>
        <asp:RequiredFieldValidator id="RequiredFieldValidator_User_name" runat="server" ControlToValidate="TextBoxcellular_operator" ErrorMessage="Enter the operator."></asp:RequiredFieldValidator></td></tr>
    <tr><td><asp:Label id="Label_Address" runat="server">Mask</asp:Label></td>
      <td><asp:TextBox id="TextBoxMsak" runat="server"></asp:TextBox>
        <asp:RequiredFieldValidator id="Requiredfieldvalidator1" runat="server" ControlToValidate="TextBoxMsak" ErrorMessage="Enter the mask."></asp:RequiredFieldValidator></td></tr>
    <tr><td><asp:Label id="Label2" runat="server">Country code</asp:Label></td>
      <td><asp:TextBox id="TextBoxCountryCode" runat="server"></asp:TextBox>
        <asp:RequiredFieldValidator id="Requiredfieldvalidator2" runat="server" ControlToValidate="TextBoxCountryCode" ErrorMessage="Enter the country code."></asp:RequiredFieldValidator>
        <asp:RegularExpressionValidator id="RegularExpressionValidator1" runat="server" ControlToValidate="TextBoxCountryCode" ValidationExpression="\d+" ErrorMessage="The country code is a number."></asp:RegularExpressionValidator></td></tr>
    <tr><td><asp:Label id="Label4" runat="server">Domain</asp:Label></td>
      <td><asp:TextBox id="TextboxDomain" runat="server"></asp:TextBox></td></tr>
    <tr><td><asp:Label id="Label3" runat="server">Max message length</asp:Label></td>
      <td><asp:TextBox id="TextBoxMaxMsgLt" runat="server"></asp:TextBox>
        <asp:RequiredFieldValidator id="RequiredFieldValidator3" runat="server" ControlToValidate="TextBoxMaxMsgLt" ErrorMessage="Enter the length."></asp:RequiredFieldValidator>
        <asp:RegularExpressionValidator id="RegularExpressionValidator2" runat="server" ControlToValidate="TextBoxMaxMsgLt" ValidationExpression="\d+" ErrorMessage="The length is a number."></asp:RegularExpressionValidator>
        <asp:RangeValidator id="RangeValidator1" runat="server" ControlToValidate="TextBoxMaxMsgLt" Type="Integer" MinimumValue="1" MaximumValue="1000" ErrorMessage="From 1 to 1000."></asp:RangeValidator></td></tr>
    <tr><td><asp:Label id="Label1" runat="server">Remove country code</asp:Label></td>
      <td><asp:CheckBox id="CheckBoxIsRemoveCountryCode" runat="server"></asp:CheckBox></td></tr>
  </table>
  <asp:Button id="Button_Register" runat="server" Text="Save"></asp:Button>
  <asp:Panel id="Panelbot" runat="server" Visible="false"></asp:Panel>
  <uc1:SiteFooter id="HeaderFooter1" runat="server"></uc1:SiteFooter>
</form>
</body>
</html>
