<%@ Page AutoEventWireup="false" Inherits="vbState.WebForm1" %>
<html>
<body>
  <form runat="server">
    <asp:HyperLink ID="HyperLink1" runat="server" NavigateUrl="ViewState.aspx">ViewState</asp:HyperLink>
    <asp:Button ID="Button1" runat="server" Text="Button" />
  </form>
</body>
</html>
