Imports System.IO
Imports System.Data.SQLite
Imports Microsoft.Win32
Imports NUnit.Framework

''' <summary>
''' Gives the whole run its own data folder (ApplicationData follows XDG_CONFIG_HOME under Mono)
''' a hosts file at the path the program computes, /drivers/etc/hosts, and the default
''' language.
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

    Public Shared Function PersonalDatabase() As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Zalvara", "SiteLocker", "personal_database.db3")
    End Function

    ''' <summary>The personal list's row for a site as "Name|Status|Reason|Date|Note", or Nothing.</summary>
    Public Shared Function Row(site As String) As String
        Using connection As New SQLiteConnection("Data Source=" & PersonalDatabase())
            connection.Open()
            Dim command As SQLiteCommand = connection.CreateCommand()
            command.CommandText = "SELECT Name, Status, Reason, Date, Note FROM Websites WHERE Name=@Name"
            command.Parameters.AddWithValue("@Name", site)
            Using reader As SQLiteDataReader = command.ExecuteReader()
                If Not reader.Read() Then Return Nothing
                Return String.Join("|", Enumerable.Range(0, 5).Select(Function(i) reader.GetValue(i).ToString()))
            End Using
        End Using
    End Function

    ''' <summary>Runs SQL on a database file, the values bound to @p0, @p1 and so on.</summary>
    Public Shared Sub Execute(connectionString As String, sql As String, ParamArray values() As String)
        Using connection As New SQLiteConnection(connectionString)
            connection.Open()
            Dim command As SQLiteCommand = connection.CreateCommand()
            command.CommandText = sql
            For i As Integer = 0 To values.Length - 1
                command.Parameters.AddWithValue("@p" & i, values(i))
            Next
            command.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function HostsLine(site As String) As String
        Return "127.0.0.1 " & site & " # Zalvara SiteLocker"
    End Function

    <OneTimeSetUp> Public Sub Prepare()
        NewDataFolder()
        Registry.LocalMachine.CreateSubKey("Software\Zalvara\SiteLocker").DeleteValue("Language", False)
        Directory.CreateDirectory(Path.GetDirectoryName(HostsFile))
        File.WriteAllText(HostsFile, "127.0.0.1 localhost")
        ' The Zalvara window loads its banners from Application.StartupPath: the test runner's folder here.
        FileIO.FileSystem.CopyDirectory(Path.Combine(TestContext.CurrentContext.TestDirectory, "banner"), Path.Combine(Application.StartupPath, "banner"), True)
    End Sub

End Class
