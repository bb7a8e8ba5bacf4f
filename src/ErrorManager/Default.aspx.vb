Option Explicit On 
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.ComponentModel
Imports System.Diagnostics

Namespace ErrorManager
Public Class DefaultPage
    Inherits Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents EMDataList As DataList
    Protected WithEvents EMEvents As HtmlTableRow
    Protected WithEvents EMStatus As Label
    Protected WithEvents EMClear As Button

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private blnInstalled As Boolean = HasErrorManager()

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The error manager is not installed yet.
        If blnInstalled = False Then

            ' Display a notice that the error manager must be installed for features to work.
            EMStatus.Text = "The ASP.NET Error Manager is currently NOT installed."
            EMEvents.Visible = False
            EMClear.Visible = False

        Else

            EMStatus.Text = "The ASP.NET Error Manager is currently installed."
            EMEvents.Visible = True
            EMClear.Visible = True

            ' Fill a datalist with events residing in the event log.
            Dim myEventLog As New EventLog("ASP.NET Error Manager")

            EMDataList.DataSource = myEventLog.Entries
            EMDataList.DataBind()

            myEventLog.Dispose()

        End If

    End Sub

    ' Check to see if the ASP.NET Error Manager has been installed on the server.
    Friend Function HasErrorManager() As Boolean
        HasErrorManager = EventLog.Exists("ASP.Net Error Manager")
    End Function

    ' Create a more desireable version of an error message.
    Protected Function GetHtmlMessage(ByVal item As Object) As String

        If TypeOf (item) Is EventLogEntry Then

            Dim eventMessage As EventLogEntry = CType(item, EventLogEntry)
            GetHtmlMessage = Server.HtmlEncode(eventMessage.Message).Replace(Environment.NewLine, "<br>")

        Else

        End If

    End Function

    Private Sub EMClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EMClear.Click

        Dim myEventLog As New EventLog("ASP.NET Error Manager")

        myEventLog.Clear()

        EMDataList.DataSource = myEventLog.Entries
        EMDataList.DataBind()

        myEventLog.Dispose()

    End Sub

End Class
End Namespace
