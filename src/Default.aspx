<%@ Page AutoEventWireup="false" CodeBehind="Default.aspx.vb" Inherits="_Default" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Log In</title></head>
<body>
<form id="form1" runat="server">
<h2>Log In</h2>
<p>User Name: <asp:TextBox ID="txtUserName" runat="server" /></p>
<p>Password: <asp:TextBox ID="txtPassword" runat="server" TextMode="Password" /></p>
<p>Year: <asp:DropDownList ID="cboYear" runat="server">
<asp:ListItem>2024</asp:ListItem>
<asp:ListItem>2025</asp:ListItem>
<asp:ListItem>2026</asp:ListItem>
</asp:DropDownList></p>
<asp:Button ID="cmdLogIn" runat="server" Text="Log In" />
</form>
</body>
</html>
