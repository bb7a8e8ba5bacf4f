Imports System.ComponentModel

<RunInstaller(True)> Public Class ProjectInstaller
    Inherits System.Configuration.Install.Installer


#Region " Component Designer Generated Code "

    Friend WithEvents EMEventLogInstaller As System.Diagnostics.EventLogInstaller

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
        Me.EMEventLogInstaller = New System.Diagnostics.EventLogInstaller
        '
        'EMEventLogInstaller
        '
        Me.EMEventLogInstaller.Log = "ASP.NET Error Manager"
        Me.EMEventLogInstaller.Source = "Project05"
        '
        'ProjectInstaller
        '
        Me.Installers.AddRange(New System.Configuration.Install.Installer() {Me.EMEventLogInstaller})

    End Sub

#End Region

End Class
