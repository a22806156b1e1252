<%@ Page AutoEventWireup="false" Inherits="vbState.ViewState" %>
<html>
<body>
  <form runat="server">
    <asp:TextBox ID="TextBox1" runat="server" />
    <asp:Button ID="Button1" runat="server" Text="Button" />
    <asp:Table ID="Table1" runat="server" />
    <asp:HyperLink ID="HyperLink1" runat="server" NavigateUrl="QueryStringNCookie.aspx">QueryStringNCookie</asp:HyperLink>
  </form>
</body>
</html>
