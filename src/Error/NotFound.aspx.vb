Namespace [Error]
Public Class NotFound
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents Summary As System.Web.UI.WebControls.ValidationSummary
    Protected WithEvents EMailFrom As System.Web.UI.WebControls.TextBox
    Protected WithEvents EMailFromRequired As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents EMailSubject As System.Web.UI.WebControls.TextBox

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Protected WithEvents EMailMessage As System.Web.UI.WebControls.TextBox
    Protected WithEvents ContactUs As System.Web.UI.WebControls.Label
    Protected WithEvents SendButton As System.Web.UI.WebControls.Button
    Protected WithEvents EMailForm As System.Web.UI.HtmlControls.HtmlTable
    Protected WithEvents SuccessNotice As System.Web.UI.HtmlControls.HtmlTable

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SuccessNotice.Visible = False

        ' Check if a Customer Service EMail was defined in the web.config file.
        Dim strCustomerServiceEMail As String = CStr(Application("CustomerServiceEMail"))

        ' No Customer Service EMail is defined.
        If strCustomerServiceEMail = Nothing Then

            ContactUs.Text = "Our customer service department can be contacted at <nobr>1-800-555-5555</nobr> and would be happy to help you find what you were looking for."

            EMailForm.Visible = False

        Else

            ' Set the Subject of the email to include the path that was not found.
            EMailSubject.Text = "File Not Found Looking For """ & Request.QueryString("aspxerrorpath") & """"

            If Page.IsPostBack = False Then

                ' Add user input validation.
                EMailFromRequired.Validate()

                Summary.Visible = False

            Else

                Page.Validate()
                If Page.IsValid = False Then
                    Summary.Visible = True
                Else

                End If

            End If

        End If

    End Sub

    Private Sub SendButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendButton.Click

        Dim strCustomerServiceEMail As String = CStr(Application("CustomerServiceEMail"))

        If Not strCustomerServiceEMail = Nothing Then

            Dim MyMailMessage As New System.Web.Mail.MailMessage

            MyMailMessage.To = strCustomerServiceEMail
            MyMailMessage.From = EMailFrom.Text.Replace(vbCr, " ").Replace(vbLf, " ").Trim
            MyMailMessage.Subject = EMailSubject.Text.Replace(vbCr, " ").Replace(vbLf, " ")
            MyMailMessage.BodyFormat = Web.Mail.MailFormat.Text
            MyMailMessage.Body = EMailMessage.Text

            Try

                System.Web.Mail.SmtpMail.Send(MyMailMessage)

                Page.Response.AppendHeader("Refresh", "10;URL=/Project05/Default.aspx")

                EMailForm.Visible = False

                SuccessNotice.Visible = True

            Catch

            End Try

        End If

    End Sub

End Class
End Namespace
