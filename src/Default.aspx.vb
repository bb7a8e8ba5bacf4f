Public Class DefaultPage
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents MyLabel As System.Web.UI.WebControls.Label
    Protected WithEvents MyButton As System.Web.UI.WebControls.Button

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub MyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyButton.Click

        With MyLabel.ForeColor

            Dim alpha As Byte = .A
            Dim red As Byte = .R
            Dim green As Byte = .G
            Dim blue As Byte = .B

            alpha = 0
            red += CByte(96)
            green = CType((green + CByte(64)) Mod 240, Byte)
            blue += CByte(32)

            MyLabel.ForeColor = System.Drawing.Color.FromArgb(alpha, red, green, blue)

        End With

    End Sub

End Class
