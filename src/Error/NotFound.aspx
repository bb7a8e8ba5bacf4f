<%@ Page AutoEventWireup="false" Inherits="Project05.Error.NotFound" %>
<html>
<head><title>Page Not Found</title></head>
<body>
<h1>Page Not Found</h1>
<form runat="server">
<p><asp:Label id="ContactUs" runat="server" Text="Please tell our customer service department about this." /></p>
<asp:ValidationSummary id="Summary" runat="server" />
<table id="EMailForm" runat="server">
<tr><td>Your e-mail:</td><td><asp:TextBox id="EMailFrom" runat="server" /><asp:RequiredFieldValidator id="EMailFromRequired" runat="server" ControlToValidate="EMailFrom" ErrorMessage="Please enter your e-mail address.">*</asp:RequiredFieldValidator></td></tr>
<tr><td>Subject:</td><td><asp:TextBox id="EMailSubject" runat="server" ReadOnly="True" Columns="60" /></td></tr>
<tr><td>Message:</td><td><asp:TextBox id="EMailMessage" runat="server" TextMode="MultiLine" Rows="8" Columns="60" /></td></tr>
<tr><td></td><td><asp:Button id="SendButton" runat="server" Text="Send" /></td></tr>
</table>
<table id="SuccessNotice" runat="server">
<tr><td>Thank you, your message has been sent. You will return to the <a href="/Project05/Default.aspx">home page</a> in a few seconds.</td></tr>
</table>
</form>
</body>
</html>
