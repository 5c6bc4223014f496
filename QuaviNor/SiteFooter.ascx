<%@ Control AutoEventWireup="false" Inherits="QuaviNor.SiteFooter" %>
<asp:Panel id="Panel1" runat="server">
  <hr />
  <asp:Image id="Image1" runat="server" AlternateText="QuaviNor"></asp:Image>
  <asp:Label id="Label3" runat="server">QuaviNor SMS gateway</asp:Label> |
  <asp:Label id="Label4" runat="server">Date and time:</asp:Label>
  <asp:Label id="Label_Time_Date" runat="server"></asp:Label>
</asp:Panel>
