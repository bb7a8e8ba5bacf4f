Option Strict On
Option Explicit On 

Imports System.Web.Mail
Imports System.ComponentModel
Imports System.IO

Public Class [Global]
    Inherits System.Web.HttpApplication

#Region " Component Designer Generated Code "

    Friend WithEvents EMEventLog As System.Diagnostics.EventLog

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.Container

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.EMEventLog = New System.Diagnostics.EventLog
        CType(Me.EMEventLog, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'EMEventLog
        '
        Me.EMEventLog.Log = "ASP.NET Error Manager"
        Me.EMEventLog.Source = "Project05"
        CType(Me.EMEventLog, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

#End Region

    Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)

        ' Get the path to the file containing the custom email.
        Dim strFilePath As String = Server.MapPath("/Project05/ErrorManager/ErrorEMail.txt")

        ' Check that email file exists.
        If File.Exists(strFilePath) Then

            Dim strEMail As String = Nothing

            Try

                ' Create a new file reader.
                Dim tsrStream As StreamReader = File.OpenText(strFilePath)

                Try

                    ' Read the entire contents of the file.
                    strEMail = tsrStream.ReadToEnd()

                Finally
                    ' Close the file.
                    tsrStream.Close()
                End Try

            Catch

            End Try

            ' Make sure we had something in the file; if not, use the default text already defined in the message.
            If strEMail = Nothing Then strEMail = "%CUSTOM_INSERT%"

            ' Set the error email to the contents of the file.
            Application("ErrorEMail") = strEMail

        End If

        ' Define the event log's source.
        Application("ErrorManagerLogSource") = "Project05"

    End Sub

    Sub Application_BeginRequest(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.BeginRequest

        ' Retrieve a collection containing the application settings defined in the web.config file.
        Dim appSettings As Collections.Specialized.NameValueCollection = System.Configuration.ConfigurationSettings.AppSettings

        Application.Lock()

        ' Set the local application variables to the settings from the web.config file.
        Application("AdministratorEMail") = appSettings("AdministratorEMail")
        Application("CustomerServiceEMail") = appSettings("CustomerServiceEMail")
        Application("SmtpHost") = appSettings("SmtpHost")
        SmtpMail.SmtpServer = appSettings("SmtpHost")
        Application("ErrorManagerEventLog") = appSettings("ErrorManagerEventLog")

        Application.UnLock()

    End Sub

    Sub Application_Error(ByVal sender As Object, ByVal e As EventArgs)

        ' Get the last exception to occur on the web site.
        Dim lastException As Exception = Server.GetLastError

        ' Check to make sure an exception actually occured.
        If Not lastException Is Nothing Then

            ' Loop through each inner exception in the top-level exception object and
            ' create a detailed report.  This becomes the log message for the Event Log
            ' and the body of an email to the administrator.

            Dim tmpException As Exception = lastException
            Dim strMessage As New System.Text.StringBuilder(4096)

            While Not tmpException Is Nothing

                ' Display the exception type (i.e., NullReferenceException).
                strMessage.AppendFormat("Exception Type: {0}{1}", tmpException.GetType().Name, Environment.NewLine)

                ' Display a general summary of the problem.
                strMessage.AppendFormat("Message: {0}{1}", tmpException.Message, Environment.NewLine)

                ' Display the source of the exception.
                strMessage.AppendFormat("Source: {0}{1}", tmpException.Source, Environment.NewLine)

                ' Display the object responsible for throwing the exception.
                strMessage.AppendFormat("Target: {0}{1}", tmpException.TargetSite, Environment.NewLine)

                ' Display the stack trace.  This shows which pieces of code were called, in
                ' which order they were called, and at what point an error occurred along the way.
                strMessage.AppendFormat("Stack Trace: {0}{1}{1}", tmpException.StackTrace, Environment.NewLine)

                ' Go down through the object hierarchy (i.e., the inner exceptions).
                tmpException = tmpException.InnerException

            End While

            ' Check to see if the error manager's event log has been defined.
            Dim strEventLog As String = CStr(Application("ErrorManagerEventLog"))

            If Not strEventLog = Nothing Then

                ' Check to see if a log by the specified name exists on the server.
                If EventLog.Exists(strEventLog) Then

                    ' Create a new event log and set it to the desired log.
                    Dim acsEventLog As New EventLog(strEventLog)

                    Try

                        ' Check that a log source was defined for the error manager.
                        Dim strLogSource As String = CStr(Application("ErrorManagerLogSource"))

                        If Not strLogSource = Nothing Then

                            ' Check that the desired log source exists.
                            If Not EventLog.SourceExists(strLogSource) Then
                                ' If not, create the event log source we will use to log error messages.
                                EventLog.CreateEventSource(strLogSource, strEventLog)
                            End If

                            ' Assign the source that we will use to write entries to the log.
                            acsEventLog.Source = strLogSource

                            ' Write an entry in the event log.
                            acsEventLog.WriteEntry(strMessage.ToString, EventLogEntryType.Error)

                        End If

                    Finally

                        ' Dispose of the EventLog object.
                        acsEventLog.Dispose()

                    End Try

                End If

            End If

            ' Check to see if the Administrator EMail address has been defined.
            Dim strAdministratorEMail As String = CStr(Application("AdministratorEMail"))

            If Not strAdministratorEMail = Nothing Then

                ' Check to see if the Administrator EMail address is empty.
                If strAdministratorEMail = String.Empty Then Return

                ' Get the error email message that we will send to the administrator of the web site.
                Dim strErrorEMail As String = CStr(Application("ErrorEMail"))

                ' Fall back to the default text when no custom email was loaded.
                If strErrorEMail Is Nothing Then strErrorEMail = "%CUSTOM_INSERT%"

                ' Declare and create a new MailMessage.
                Dim MyMailMessage As New MailMessage

                With MyMailMessage

                    .To = strAdministratorEMail
                    .From = "webserver@mydomain.com"
                    .Subject = "A visitor encountered an error on your site."
                    .Priority = MailPriority.High
                    .BodyFormat = MailFormat.Html
                    .Body = strErrorEMail.Replace("%CUSTOM_INSERT%", Server.HtmlEncode(strMessage.ToString))

                End With

                Try

                    ' Send the message.
                    SmtpMail.Send(MyMailMessage)

                Catch

                End Try

            End If

        End If

    End Sub

End Class
