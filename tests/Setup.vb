Imports System.IO
Imports NUnit.Framework

''' <summary>
''' Gives the whole run its own data folder (ApplicationData follows XDG_CONFIG_HOME under Mono)
''' and a hosts file at the path the program computes, /drivers/etc/hosts.
''' </summary>
<SetUpFixture> Public Class Setup

    Public Shared ReadOnly HostsFile As String = Environment.GetFolderPath(Environment.SpecialFolder.System) & "/drivers/etc/hosts"

    ''' <summary>A new, empty data folder, so the next start of the program makes its databases anew.</summary>
    Public Shared Function NewDataFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "sitelocker-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", folder)
        Return Path.Combine(folder, "Zalvara", "SiteLocker")
    End Function

    <OneTimeSetUp> Public Sub Prepare()
        NewDataFolder()
        Directory.CreateDirectory(Path.GetDirectoryName(HostsFile))
        File.WriteAllText(HostsFile, "127.0.0.1 localhost")
    End Sub

End Class
