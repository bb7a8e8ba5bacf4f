<%@ Page AutoEventWireup="false" Inherits="Project05.DefaultPage" %>
<html>
<head><title>Project05</title></head>
<body>
<form runat="server">
<asp:Label id="MyLabel" runat="server" Text="Project05" Font-Size="X-Large" />
<asp:Button id="MyButton" runat="server" Text="Change colour" />
</form>
</body>
</html>
