<%@ Page AutoEventWireup="false" Inherits="QuaviNor.new_profile" %>
<%@ Register TagPrefix="uc1" TagName="SiteFooter" Src="SiteFooter.ascx" %>
<html>
<head><title>Profile</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel id="Panel_Top" runat="server"></asp:Panel>
  <h3><asp:Label id="Label_user_registration" runat="server">User Profile</asp:Label></h3>
  <asp:Label id="Label_message" runat="server"></asp:Label>
  <table>
    <tr><td><asp:Label id="Label_Email" runat="server">Login</asp:Label></td><td><asp:DropDownList id="DropDownListlogin" runat="server" AutoPostBack="true"></asp:DropDownList></td></tr>
    <tr><td><asp:Label id="Label2" runat="server">Title</asp:Label></td><td><asp:DropDownList id="DropDownListTitle" runat="server">
      <asp:ListItem>Mr.</asp:ListItem><asp:ListItem>Mrs.</asp:ListItem><asp:ListItem>Ms.</asp:ListItem><asp:ListItem>Dr.</asp:ListItem>
    </asp:DropDownList></td></tr>
    <tr><td><asp:Label id="Label_User_Name" runat="server">Name</asp:Label></td><td><asp:TextBox id="TextBoxUserName" runat="server"></asp:TextBox>
      <asp:RequiredFieldValidator id="RequiredFieldValidator_User_name" runat="server" ControlToValidate="TextBoxUserName" ErrorMessage="Enter the name."></asp:RequiredFieldValidator></td></tr>
    <tr><td><asp:Label id="Label3" runat="server">Company</asp:Label></td><td><asp:TextBox id="TextBoxCompany" runat="server"></asp:TextBox></td></tr>
    <tr><td><asp:Label id="Label_Address" runat="server">Address</asp:Label></td><td><asp:TextBox id="TextBoxAddress" runat="server"></asp:TextBox></td></tr>
    <tr><td><asp:Label id="Label_City" runat="server">City</asp:Label></td><td><asp:TextBox id="TextBoxCity" runat="server"></asp:TextBox></td></tr>
    <tr><td><asp:Label id="Label_State" runat="server">State</asp:Label></td><td><asp:TextBox id="TextBoxState" runat="server"></asp:TextBox></td></tr>
    <tr><td><asp:Label id="LabelCountry" runat="server">Country</asp:Label></td><td><asp:DropDownList id="DropDownListCountry" runat="server">
      <asp:ListItem Value="">[select a country]</asp:ListItem><asp:ListItem Value="-">----------</asp:ListItem>
      <asp:ListItem>Canada</asp:ListItem><asp:ListItem>Germany</asp:ListItem><asp:ListItem>Mexico</asp:ListItem>
      <asp:ListItem>United Kingdom</asp:ListItem><asp:ListItem>United States</asp:ListItem>
    </asp:DropDownList></td></tr>
    <tr><td><asp:Label id="Label_Postal_Code" runat="server">Postal code</asp:Label></td><td><asp:TextBox id="TextBoxPostalCode" runat="server"></asp:TextBox>
      <asp:RegularExpressionValidator id="RegularExpressionValidatorPostalCode" runat="server" ControlToValidate="TextBoxPostalCode" ValidationExpression="[0-9A-Za-z -]+" ErrorMessage="Letters and digits only."></asp:RegularExpressionValidator></td></tr>
    <tr><td><asp:Label id="Label_Phone_Number" runat="server">Work phone</asp:Label></td><td><asp:TextBox id="TextBoxWorkPhoneNumber" runat="server"></asp:TextBox> Ext. <asp:TextBox id="TextboxWorkPhoneExt" runat="server" Columns="5"></asp:TextBox></td></tr>
    <tr><td><asp:Label id="Label4" runat="server">Home phone</asp:Label></td><td><asp:TextBox id="TextBoxHomePhoneNumber" runat="server"></asp:TextBox></td></tr>
    <tr><td><asp:Label id="Label_fax_number" runat="server">Fax</asp:Label></td><td><asp:TextBox id="TextBoxFaxNumber" runat="server"></asp:TextBox></td></tr>
    <tr><td><asp:Label id="Label_mobile_number" runat="server">Mobile</asp:Label></td><td><asp:TextBox id="TextBoxMobileNumber" runat="server"></asp:TextBox>
      <asp:RegularExpressionValidator id="RegularExpressionValidator1" runat="server" ControlToValidate="TextBoxMobileNumber" ValidationExpression="\d+" ErrorMessage="Digits only."></asp:RegularExpressionValidator></td></tr>
  </table>
  <asp:Panel id="PanelAdmin" runat="server" Visible="false">
  <table>
    <tr><td><asp:Label id="Label8" runat="server">Account active</asp:Label></td><td><asp:CheckBox id="CheckBoxIsProfileActive" runat="server"></asp:CheckBox></td></tr>
    <tr><td><asp:Label id="Label1" runat="server">Connection mode</asp:Label></td><td><asp:RadioButtonList id="RadioButtonListConnectionMode" runat="server" RepeatDirection="Horizontal">
      <asp:ListItem Value="web">Web</asp:ListItem><asp:ListItem Value="email">E-mail</asp:ListItem>
    </asp:RadioButtonList></td></tr>
    <tr><td><asp:Label id="Label5" runat="server">Allowed credits</asp:Label></td><td><asp:DropDownList id="DropDownListAllowCredits" runat="server">
      <asp:ListItem Value="-1">No limit</asp:ListItem><asp:ListItem>0</asp:ListItem><asp:ListItem>100</asp:ListItem>
      <asp:ListItem>500</asp:ListItem><asp:ListItem>1000</asp:ListItem>
    </asp:DropDownList></td></tr>
    <tr><td><asp:Label id="Label7" runat="server">Inbox redirect keyword</asp:Label></td><td><asp:TextBox id="TextBoxInboxRedirectKeyword" runat="server"></asp:TextBox></td></tr>
    <%-- Mono writes a text area's text after the indentation of the panel around it, which a browser keeps and posts back; the text box is rendered without the panel's level. --%>
    <tr><td><asp:Label id="Label6" runat="server">Notes</asp:Label></td><td><% __output.Indent -= 1; %><asp:TextBox id="TextboxNotes" runat="server" TextMode="MultiLine"></asp:TextBox><% __output.Indent += 1; %></td></tr>
  </table>
  </asp:Panel>
  <asp:Button id="Button_Register" runat="server" Text="Save"></asp:Button>
  <asp:Panel id="Panelbot" runat="server" Visible="false"></asp:Panel>
  <uc1:SiteFooter id="Siteheaderfooter1" runat="server"></uc1:SiteFooter>
</form>
</body>
</html>
