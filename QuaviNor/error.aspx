<%@ Page AutoEventWireup="false" Inherits="QuaviNor._error" ValidateRequest="false" %>
<%@ Register TagPrefix="uc1" TagName="SiteFooter" Src="SiteFooter.ascx" %>
<html>
<head><title>Error</title></head>
<body>
<form id="Form1" runat="server">
  <h3><asp:Label id="Label1" runat="server">QuaviNor</asp:Label></h3>
  <p><asp:Label id="Label4" runat="server">The page could not complete the request.</asp:Label></p>
  <asp:Label id="Label5" runat="server"></asp:Label>
  <uc1:SiteFooter id="HeaderFooter1" runat="server"></uc1:SiteFooter>
</form>
</body>
</html>
