<%@ Page AutoEventWireup="false" Inherits="QuaviNor.WebFormDefault" %>
<%@ Register TagPrefix="uc1" TagName="SiteFooter" Src="SiteFooter.ascx" %>
<%@ Register TagPrefix="nav" Namespace="NavWebControl" Assembly="NavWebControl" %>
<html>
<head><title>QuaviNor</title></head>
<body>
<form id="Form2" runat="server">
  <asp:Panel id="Panel1" runat="server">
    <asp:Image id="Image1" runat="server" AlternateText="QuaviNor"></asp:Image>
  </asp:Panel>
  <asp:Panel id="Panel_Welcome" runat="server">
    <asp:Label id="Welcome" runat="server"></asp:Label>
    <asp:LinkButton id="MyProfile" runat="server" CausesValidation="false">My Profile</asp:LinkButton>
    <asp:LinkButton id="ChagePassword" runat="server" CausesValidation="false">Change Password</asp:LinkButton>
    <asp:LinkButton id="Signout" runat="server" CausesValidation="false">Sign out</asp:LinkButton>
  </asp:Panel>
  <asp:Panel id="Panel_Top" runat="server"></asp:Panel>
  <nav:NavBar id="NavBar1" runat="server"></nav:NavBar>
  <asp:Panel id="Panel_bot" runat="server">
    <asp:Label id="Label3" runat="server"></asp:Label>
  </asp:Panel>
  <uc1:SiteFooter id="HeaderFooter1" runat="server"></uc1:SiteFooter>
</form>
</body>
</html>
