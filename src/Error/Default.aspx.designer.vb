Option Strict On
Option Explicit On

Namespace [Error]
    Partial Public Class Denied

        '''<summary>
        '''EMailSubject control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected WithEvents EMailSubject As Global.System.Web.UI.WebControls.TextBox

        '''<summary>
        '''EMailMessage control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected WithEvents EMailMessage As Global.System.Web.UI.WebControls.TextBox

        '''<summary>
        '''ContactUs control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected WithEvents ContactUs As Global.System.Web.UI.WebControls.Label

        '''<summary>
        '''EMailFromRequired control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected WithEvents EMailFromRequired As Global.System.Web.UI.WebControls.RequiredFieldValidator

        '''<summary>
        '''SendButton control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected WithEvents SendButton As Global.System.Web.UI.WebControls.Button

        '''<summary>
        '''EMailForm control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected WithEvents EMailForm As Global.System.Web.UI.HtmlControls.HtmlTable

        '''<summary>
        '''SuccessNotice control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected WithEvents SuccessNotice As Global.System.Web.UI.HtmlControls.HtmlTable

        '''<summary>
        '''EMailFrom control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected WithEvents EMailFrom As Global.System.Web.UI.WebControls.TextBox

        '''<summary>
        '''Summary control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected WithEvents Summary As Global.System.Web.UI.WebControls.ValidationSummary
    End Class
End Namespace
