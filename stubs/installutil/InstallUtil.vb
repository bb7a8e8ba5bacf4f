' Stand-in for installutil.exe. Mono's own runs an assembly's installers but installs nothing, so this
' does the part the site needs: for each RunInstaller(True) class in the assembly named on the command
' line, it creates the source of each of its EventLogInstallers in that installer's log, unless it exists.
Module InstallUtil

    Sub Main(ByVal args() As String)
        For Each installerType As Type In Assembly.LoadFrom(args(0)).GetTypes()
            Dim runInstaller As RunInstallerAttribute = CType(Attribute.GetCustomAttribute(installerType, GetType(RunInstallerAttribute)), RunInstallerAttribute)
            If runInstaller IsNot Nothing AndAlso runInstaller.RunInstaller Then
                For Each child As Installer In CType(Activator.CreateInstance(installerType), Installer).Installers
                    Dim logInstaller As EventLogInstaller = TryCast(child, EventLogInstaller)
                    If logInstaller IsNot Nothing AndAlso Not EventLog.SourceExists(logInstaller.Source) Then
                        EventLog.CreateEventSource(logInstaller.Source, logInstaller.Log)
                        Console.WriteLine("Created the event source {0} in the log {1}.", logInstaller.Source, logInstaller.Log)
                    End If
                Next
            End If
        Next
    End Sub

End Module
