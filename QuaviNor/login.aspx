<%@ Page AutoEventWireup="false" Inherits="QuaviNor.login" %>
<%-- Sign-in stand-in: see login.aspx.vb. --%>
<html>
<head><title>Sign in</title></head>
<body>
<form id="Form1" runat="server">
  <p><asp:Label id="Label_message" runat="server" ForeColor="Red"></asp:Label></p>
  <p>User <asp:TextBox id="TextBoxUser" runat="server"></asp:TextBox></p>
  <p>Password <asp:TextBox id="TextBoxPassword" runat="server" TextMode="Password"></asp:TextBox></p>
  <p><asp:Button id="ButtonLogin" runat="server" Text="Sign in"></asp:Button></p>
</form>
</body>
</html>
