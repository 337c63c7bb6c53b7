<%@ Page AutoEventWireup="false" Inherits="DateManager.Counter" %>
<html>
<head><title>Date Manager</title></head>
<body>
<form runat="server">
<p><asp:Label id="lblTitle" runat="server" Text="Summary" Font-Bold="True" /></p>
<p><asp:Label id="lblSummary" runat="server" /></p>
<p><asp:LinkButton id="lbtnNew" runat="server" Text="New entry" /></p>
</form>
</body>
</html>
