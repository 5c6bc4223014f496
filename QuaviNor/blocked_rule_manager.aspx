<%@ Page AutoEventWireup="false" Inherits="QuaviNor.blocked_rule_manager" %>
<%@ Register TagPrefix="uc1" TagName="SiteFooter" Src="SiteFooter.ascx" %>
<html>
<head><title>Blocked Rule Manager</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel id="Panel_Top" runat="server"></asp:Panel>
  <h3><asp:Label id="Label1" runat="server">Blocked Rule Manager</asp:Label></h3>
  <asp:DropDownList id="DropDownList_Profile_Status" runat="server" AutoPostBack="true">
    <asp:ListItem Value="all">All</asp:ListItem>
    <asp:ListItem Value="active">Active</asp:ListItem>
    <asp:ListItem Value="inactive">Inactive</asp:ListItem>
  </asp:DropDownList>
  <asp:DataGrid id="DataGridService" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="5" CellPadding="3">
    <PagerStyle Mode="NumericPages"></PagerStyle>
    <Columns>
      <asp:BoundColumn DataField="id" HeaderText="Id"></asp:BoundColumn>
      <asp:BoundColumn DataField="mask" HeaderText="Mask"></asp:BoundColumn>
      <asp:BoundColumn DataField="note" HeaderText="Note"></asp:BoundColumn>
      <asp:BoundColumn DataField="is_rule_active" HeaderText="Active"></asp:BoundColumn>
      <asp:TemplateColumn>
        <ItemTemplate>
          <asp:LinkButton runat="server" CommandName="edit" CommandArgument='<%# Eval("id") %>' CausesValidation="false">edit</asp:LinkButton>
          <asp:LinkButton runat="server" CommandName="remove" CommandArgument='<%# Eval("id") %>' CausesValidation="false">remove</asp:LinkButton>
        </ItemTemplate>
      </asp:TemplateColumn>
    </Columns>
  </asp:DataGrid>
  <uc1:SiteFooter id="HeaderFooter1" runat="server"></uc1:SiteFooter>
</form>
</body>
</html>
