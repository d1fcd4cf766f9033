<%@ Page AutoEventWireup="false" CodeBehind="Dashboard.aspx.vb" Inherits="Dashboard" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Dashboard</title></head>
<body>
<form id="form1" runat="server">
<h2>Dashboard</h2>
<p><asp:LinkButton ID="lnkExportForm" runat="server" Text="Export" /> |
<asp:LinkButton ID="lnkImportForm" runat="server" Text="Import" /></p>
<p><asp:LinkButton ID="lnkExportForm_1" runat="server" Text="Export Form" /> |
<asp:LinkButton ID="lnkImportForm_1" runat="server" Text="Import Form" /></p>
</form>
</body>
</html>
