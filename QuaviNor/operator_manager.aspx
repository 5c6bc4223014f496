<%@ Page AutoEventWireup="false" Inherits="QuaviNor.operator_manager" %>
<%@ Register TagPrefix="uc1" TagName="SiteFooter" Src="SiteFooter.ascx" %>
<html>
<head><title>Operator Manager</title></head>
<body>
<form id="Form1" runat="server">
  <asp:Panel id="Panel_Top" runat="server"></asp:Panel>
  <h3><asp:Label id="Label1" runat="server">Operator Manager</asp:Label></h3>
  <asp:DataGrid id="DataGridService" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="5" CellPadding="3">
    <PagerStyle Mode="NumericPages"></PagerStyle>
    <Columns>
      <asp:BoundColumn DataField="id" HeaderText="Id"></asp:BoundColumn>
      <asp:BoundColumn DataField="cellular_operator" HeaderText="Operator"></asp:BoundColumn>
      <asp:BoundColumn DataField="mask" HeaderText="Mask"></asp:BoundColumn>
      <asp:BoundColumn DataField="country_code" HeaderText="Country code"></asp:BoundColumn>
      <asp:BoundColumn DataField="domain" HeaderText="Domain"></asp:BoundColumn>
      <asp:BoundColumn DataField="max_message_length" HeaderText="Max length"></asp:BoundColumn>
      <asp:BoundColumn DataField="is_remove_country_code" HeaderText="Remove country code"></asp:BoundColumn>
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
