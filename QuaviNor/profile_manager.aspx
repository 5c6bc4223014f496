<%@ Page AutoEventWireup="false" Inherits="QuaviNor.profile_manager" %>
<%@ Register TagPrefix="uc1" TagName="SiteFooter" Src="SiteFooter.ascx" %>
<html>
<head><title>Profile Manager</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel id="Panel_Top" runat="server"></asp:Panel>
  <h3><asp:Label id="Label1" runat="server">Profile Manager</asp:Label></h3>
  <asp:DropDownList id="DropDownList_Profile_Status" runat="server" AutoPostBack="true">
    <asp:ListItem Value="all">All</asp:ListItem>
    <asp:ListItem Value="active">Active</asp:ListItem>
    <asp:ListItem Value="inactive">Inactive</asp:ListItem>
  </asp:DropDownList>
  <asp:DataGrid id="DataGridService" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="3" CellPadding="3">
    <PagerStyle Mode="NumericPages"></PagerStyle>
    <Columns>
      <asp:BoundColumn DataField="login_name" HeaderText="Login"></asp:BoundColumn>
      <asp:BoundColumn DataField="user_name" HeaderText="Name"></asp:BoundColumn>
      <asp:BoundColumn DataField="user_type" HeaderText="Type"></asp:BoundColumn>
      <asp:BoundColumn DataField="credit_status" HeaderText="Credits"></asp:BoundColumn>
      <asp:BoundColumn DataField="mobile_number" HeaderText="Mobile"></asp:BoundColumn>
      <asp:BoundColumn DataField="account_status" HeaderText="Status"></asp:BoundColumn>
      <asp:TemplateColumn>
        <ItemTemplate>
          <asp:LinkButton runat="server" CommandName="edit" CommandArgument='<%# Eval("key") %>' CausesValidation="false">edit</asp:LinkButton>
          <asp:LinkButton runat="server" CommandName="remove" CommandArgument='<%# Eval("key") %>' CausesValidation="false">remove</asp:LinkButton>
          <asp:LinkButton runat="server" CommandName="reset" CommandArgument='<%# Eval("key") %>' CausesValidation="false">reset</asp:LinkButton>
        </ItemTemplate>
      </asp:TemplateColumn>
    </Columns>
  </asp:DataGrid>
  <uc1:SiteFooter id="HeaderFooter1" runat="server"></uc1:SiteFooter>
</form>
</body>
</html>
