<%@ Page AutoEventWireup="false" Inherits="Project05.ErrorManager.DefaultPage" %>
<html>
<head><title>ASP.NET Error Manager</title></head>
<body>
<form runat="server">
<table>
<tr><td><asp:Label id="EMStatus" runat="server" /></td></tr>
<tr id="EMEvents" runat="server"><td>
<asp:DataList id="EMDataList" runat="server">
<ItemTemplate><p><b><%# DataBinder.Eval(Container.DataItem, "TimeGenerated") %></b><br><%# GetHtmlMessage(Container.DataItem) %></p></ItemTemplate>
</asp:DataList>
</td></tr>
</table>
<asp:Button id="EMClear" runat="server" Text="Clear" />
</form>
</body>
</html>
