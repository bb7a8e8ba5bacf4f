Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Web.Mail

Namespace [Error]
Public Class Denied
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SuccessNotice.Visible = False

        Dim EMail As String
        EMail = Application("CustomerServiceEMail")

        ' In VB a string equals Nothing when it is empty too, so an empty setting counts as unset.
        If (EMail = Nothing) Then
            ContactUs.Text = "Please feel free to contact our customer service department " & _
                "regarding this issue at <nobr>1-800-555-5555</nobr>."
            EMailForm.Visible = False
            Exit Sub
        End If

        ' Rebuilt on every load, postbacks included, so the click handler always sends this
        ' subject and never an edited one.
        EMailSubject.Text = "Access Denied to Page """ & Request.QueryString("aspxerrorpath") & """"

        If Not (Page.IsPostBack) Then
            EMailFromRequired.Validate ' We do want the validator to validate the first time the page loads
                                       '   even though server based validators don't validate first time around - we want the cursor
                                       '   to focus in this text box next time around (focus is set by client side script after page loads).
            Summary.Visible = False

        Else
            Page.Validate()
            If (Page.IsValid = False) Then
                Summary.Visible = True
            Else
            End If
        End If
    End Sub

    Private Sub SendButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendButton.Click
        Dim TheMessage As MailMessage
        Dim EMail As String

        EMail = Application("CustomerServiceEMail")

        If (EMail = Nothing) Then
            Exit Sub
        End If

        TheMessage = New MailMessage()
        TheMessage.To = EMail
        ' The From text is typed in and the subject carries the query string, so CR and LF become
        ' spaces to keep each header on one line.
        TheMessage.From = RemoveLineBreaks(EMailFrom.Text).Trim()
        TheMessage.Subject = RemoveLineBreaks(EMailSubject.Text)
        TheMessage.BodyFormat = MailFormat.Text
        TheMessage.Body = EMailMessage.Text
        ' If sending throws, the form stays shown and no notice appears.
        Try
            SmtpMail.Send(TheMessage)
            Response.AppendHeader("Refresh", "10;URL=/Project05/Default.aspx") ' Redirect to main page after a few seconds
            EMailForm.Visible = False
            SuccessNotice.Visible = True

        Catch ' Ignore any errors

        End Try

    End Sub

    ''' <summary>
    ''' Nothing is returned unchanged; CRLF becomes two spaces.
    ''' </summary>
    Private Shared Function RemoveLineBreaks(ByVal value As String) As String
        If value Is Nothing Then
            Return value
        End If
        Return value.Replace(vbCr, " ").Replace(vbLf, " ")
    End Function

End Class
End Namespace
