Imports System.Data.SQLite
Imports System.IO
Imports System.Net

''' <summary>
''' Keeps a list of blocked web sites in local SQLite databases under the user's application-data
''' folder and mirrors each site into the Windows hosts file. Adding a site inserts a database row
''' first and then appends a hosts line. Removing a site deletes the row and then strips that line,
''' and both paths end by reloading the main list view. Imports from another database, a
''' bracket-delimited text file or a plain line list follow the same insert-then-append path. An
''' update routine merges rows from a downloaded database and records its version number in the
''' registry, and counts read from the databases reach status labels through SharedState.dc and
''' SharedState.de.
''' </summary>
Module WebsiteLocker

#Region "Under the hood"

    ''' <summary>
    ''' Each of the two database files is created only when it is missing. Opening a SQLite
    ''' connection to a path that does not exist creates the file, and the following statement then
    ''' runs against that empty file, so running this again on an existing installation changes
    ''' nothing.
    ''' </summary>
    Public Sub InitializeDatabase()
        'Check if this is a new installation or an update
        If Not My.Computer.FileSystem.FileExists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & ErrorMessages.mf()) Then
            Dim cnn As New SQLiteConnection
            cnn.ConnectionString = ErrorMessages.mg() & Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & ErrorMessages.mf()
            cnn.Open()
            Dim cmd As SQLiteCommand = cnn.CreateCommand
            cmd.CommandText = ErrorMessages.mh()
            Dim rd As SQLiteDataReader = cmd.ExecuteReader
            cmd.Dispose()
            cmd.Connection.Close()
            cnn.Close()
        End If

        'Create the databases
        If Not My.Computer.FileSystem.FileExists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & ErrorMessages.mi()) Then
            Dim cnn As New SQLiteConnection
            cnn.ConnectionString = ErrorMessages.mg() & Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & ErrorMessages.mi()
            ' SetPassword must come before Open so the new file is created with that password; the
            ' version-check routine later opens the same file with a password in its connection
            ' string.
            Dim password As String = ErrorMessages.mj()
            cnn.SetPassword(password)
            cnn.Open()
            Dim cmd As SQLiteCommand = cnn.CreateCommand
            cmd.CommandText = ErrorMessages.mk()
            Dim rd As SQLiteDataReader = cmd.ExecuteReader
            cmd.Dispose()
            cnn.Close()
            ' The registry value is written only together with the second database file, so it is
            ' seeded with "0" exactly once per fresh file.
            My.Computer.Registry.SetValue(ErrorMessages.kv(), ErrorMessages.ml(), "0")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds ListView1 on the main form from every row of the Websites table, using the first
    ''' five columns. SharedState.dc is reset and then counted up row by row, so the status label
    ''' shows the number of rows just loaded; three rows give the label text followed by " 3".
    ''' </summary>
    Public Sub LoadWebsiteList()
        'Open the database to read the data (Websites table)
        Dim cnn As New SQLiteConnection
        ' This connection string carries no password, unlike the second file opened in
        ' InitializeDatabase.
        cnn.ConnectionString = "Data Source=" + Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Zalvara\SiteLocker\personal_database.db3;"
        cnn.Open()
        Dim cmd As SQLiteCommand = cnn.CreateCommand
        cmd.CommandText = "SELECT * FROM Websites"
        Dim rd As SQLiteDataReader = cmd.ExecuteReader

        Formprincipale.ListView1.Items.Clear()
        SharedState.dc = 0

        'While the SQLite read bring data
        Do While rd.Read()
            Dim strArray(4) As String
            strArray(0) = rd.Item(0)
            strArray(1) = rd.Item(1)
            strArray(2) = rd.Item(2)
            strArray(3) = rd.Item(3)
            strArray(4) = rd.Item(4)

            ' Only the exact stored value "lock" is replaced by localized text; any other status
            ' is shown exactly as stored.
            If strArray(1) = "lock" Then
                strArray(1) = LanguageResources.LockedStatusText
            End If

            Dim item As New ListViewItem(strArray)
            Formprincipale.ListView1.Items.Add(item)
            SharedState.dc += 1
        Loop
        rd.Close()
        cmd.Dispose()
        cnn.Close()

        'Show the total websites
        Formprincipale.ToolStripStatusLabel1.Text = LanguageResources.PersonalStatusText & " " & SharedState.dc
        Formprincipale.ToolStripStatusLabel7.Text = LanguageResources.SitesStatusText
    End Sub

    ''' <summary>
    ''' Inserts the name typed in TextBox1 together with today's date, then adds its hosts entry and
    ''' reloads the list. Every early exit leaves both the database and the hosts file untouched.
    ''' </summary>
    Public Sub SaveWebsite()
        'Get the current date
        Dim DateToday As String
        ' Assigning a Date to a String uses the current culture's short date format, so the stored
        ' text varies with the machine's regional settings.
        DateToday = My.Computer.Clock.LocalTime.Date

        'Check if the website field is empty
        If Formprincipale.TextBox1.Text.Length = 0 Then
            Exit Sub
        End If

        'Check if the domain is formatted correctly
        NormalizeUrl()

        'Check if the domain is in the reserved website list of the user or it's a national site
        Dim itis As Boolean = Formprincipale.TextBox1.Text.Contains(ErrorMessages.kx())
        ' Names containing either reserved fragment are refused before any database work starts.
        If itis = True Or Formprincipale.TextBox1.Text.Contains(ErrorMessages.ms()) Then
            MessageBox.Show(LanguageResources.ZalvaraLockDialogText, LanguageResources.ErrorDialogText, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        'Instantiate the database objects
        Dim cnn As New SQLiteConnection
        Dim cmd As New SQLiteCommand

        'Set the timeout to 2 seconds
        cnn.DefaultTimeout = 2
        cnn.ConnectionString = ErrorMessages.mg() + Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + ErrorMessages.mm()
        cnn.Open()
        cmd = cnn.CreateCommand
        cmd.CommandTimeout = 2

        'Lock the website
        Dim strArray(4) As String
        strArray(0) = ErrorMessages.mn()
        strArray(1) = Formprincipale.TextBox1.Text
        strArray(2) = ErrorMessages.mo()
        strArray(3) = DateToday
        strArray(4) = ErrorMessages.mp()
        ' The insert text is built by joining five pieces: fixed text, the name, fixed text, the
        ' date and closing text.
        cmd.CommandText = String.Concat(strArray)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' A match on this message is the only failure that does not return. The duplicate
            ' message is shown, and execution still falls through to close the connection, write
            ' the hosts entry and reload, which keeps an already-listed site blocked in the hosts
            ' file.
            If (ex.Message.Contains(ErrorMessages.mq())) Then
                MessageBox.Show(LanguageResources.InListDialogText)
            ElseIf (ex.Message.Contains(ErrorMessages.mr())) Then
                MessageBox.Show(LanguageResources.DatabaseLockedDialogText)
                cmd.Dispose()
                cnn.Close()
                Return
            Else
                MessageBox.Show(ex.Message)
                cmd.Dispose()
                cnn.Close()
                Return
            End If
        End Try

        cmd.Dispose()
        cnn.Close()

        'Run the functions to lock the website
        AddHostsEntry(Formprincipale.TextBox1.Text)
        LoadWebsiteList()
    End Sub

    ''' <summary>
    ''' Despite its name, this unblocks a site: it runs the statement from mt() against the typed
    ''' name and then removes the matching hosts line.
    ''' </summary>
    Public Sub AddWebsite()
        'Check if the domain is formatted correctly
        NormalizeUrl()

        'Check if the website field is empty
        If Formprincipale.TextBox1.Text.Length = 0 Then
            Exit Sub
        End If

        'Check if the user wanna reactivate his own website
        Dim itsme As Boolean = Formprincipale.TextBox1.Text.Contains("www.zalvara.it")
        If itsme = True Or Formprincipale.TextBox1.Text.Contains(ErrorMessages.ms()) Then
            MessageBox.Show(LanguageResources.ZalvaraLockDialogText, LanguageResources.ErrorDialogText, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim cnn As New SQLiteConnection
        Dim cmd As New SQLiteCommand

        Try
            cnn.ConnectionString = ErrorMessages.mg() & Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + ErrorMessages.mm()
            cnn.Open()
            cmd = cnn.CreateCommand
            ' The name is placed between the text from mt() and a closing double-quote character.
            cmd.CommandText = ErrorMessages.mt() + Formprincipale.TextBox1.Text + """"
            cmd.ExecuteNonQuery()
            cmd.Dispose()
            cnn.Close()
            ' RemoveHostsEntry runs only if the database statement succeeded, and it shows the
            ' unlocked or not-listed message itself.
            RemoveHostsEntry(Formprincipale.TextBox1.Text)
        Catch ex As Exception
            If (ex.Message.Contains("database is locked")) Then
                MessageBox.Show(LanguageResources.DatabaseLockedDialogText)
            Else
                MessageBox.Show(ex.Message)
            End If
        End Try

        'Refresh the list
        LoadWebsiteList()
    End Sub

    ''' <summary>
    ''' FilterIndex is 1-based, so the first filter in the dialog selects database import, the
    ''' second the bracket-delimited text format and the third one name per line. The list is
    ''' reloaded even when the dialog is cancelled.
    ''' </summary>
    Public Sub OpenImportFile()
        If Formprincipale.OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            If Formprincipale.OpenFileDialog1.FilterIndex = 1 Then
                ImportFromDatabase()
            ElseIf Formprincipale.OpenFileDialog1.FilterIndex = 2 Then
                ImportFromTextFile()
            ElseIf Formprincipale.OpenFileDialog1.FilterIndex = 3 Then
                ImportFromLines()
            End If
        End If
        LoadWebsiteList()
    End Sub

    ''' <summary>
    ''' Copies each row of the Websites table in the chosen file into the personal database. The
    ''' source reader stays open for the whole loop, while the destination connection is opened and
    ''' closed again for every row.
    ''' </summary>
    Public Sub ImportFromDatabase()
        'Instantiate the database objects
        Dim cmd As SQLiteCommand
        Dim cnn2 As New SQLiteConnection
        Dim cnn As New SQLiteConnection

        'Connection to the database chosen by the user
        cnn2.ConnectionString = "Data Source=" + Formprincipale.OpenFileDialog1.FileName + ";"
        cnn2.Open()
        Dim cmd2 As SQLiteCommand = cnn2.CreateCommand
        cmd2.CommandText = "SELECT * FROM Websites"
        Dim rd2 As SQLiteDataReader = cmd2.ExecuteReader

        While rd2.Read()
            Dim fileContent(4) As String
            fileContent(0) = rd2(0)
            fileContent(1) = rd2(1)
            fileContent(2) = rd2(2)
            fileContent(3) = rd2(3)
            fileContent(4) = rd2(4)
            Try
                cnn.ConnectionString = ErrorMessages.mg() + Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + ErrorMessages.mm()
                cnn.Open()
                cmd = cnn.CreateCommand
                Dim strArray(10) As String
                strArray(0) = ErrorMessages.mn()
                strArray(1) = fileContent(0)
                strArray(2) = ErrorMessages.mu()
                strArray(3) = fileContent(1)
                strArray(4) = ErrorMessages.mu()
                strArray(5) = fileContent(2)
                strArray(6) = ErrorMessages.mu()
                strArray(7) = fileContent(3)
                strArray(8) = ErrorMessages.mu()
                strArray(9) = fileContent(4)
                ' Five values separated by the text from mu() are closed here by a quote and
                ' parenthesis.
                strArray(10) = "')"
                cmd.CommandText = String.Concat(strArray)
                cmd.ExecuteNonQuery()
                cmd.Dispose()
                ' Reached only when the insert succeeds, so rows rejected as duplicates get no new
                ' hosts line.
                AddHostsEntry(fileContent(0))
            Catch ex As Exception
                ' An empty branch: duplicate names are skipped silently and the loop moves on to
                ' the next row.
                If (ex.Message.Contains("column Name is not unique")) Then
                ElseIf (ex.Message.Contains("database is locked")) Then
                    MessageBox.Show(LanguageResources.DatabaseLockedDialogText)
                    cmd.Dispose()
                    cnn.Close()
                    ' A locked database stops the import, but rows inserted before this point stay
                    ' in place along with their hosts entries.
                    Exit While
                Else
                    ' Any other error is shown, and the loop continues with the next row.
                    MessageBox.Show(ex.Message)
                End If
            End Try
            cmd.Dispose()
            cnn.Close()
        End While
        rd2.Close()
        cmd2.Dispose()
        cnn2.Close()
    End Sub

    ''' <summary>
    ''' Reads a text file in which each record starts with '['. Piece 0 of the split is the text
    ''' before the first bracket, so the loop starts at 1.
    ''' </summary>
    Public Sub ImportFromTextFile()
        Dim cmd As SQLiteCommand
        Dim cnn As New SQLiteConnection
        Dim fileText As String = My.Computer.FileSystem.ReadAllText(Formprincipale.OpenFileDialog1.FileName)
        Dim strRow() As String = fileText.Split("["c)
        For i As Integer = 1 To strRow.Length - 1
            ' CChar keeps only the first character of Environment.NewLine. On Windows this splits
            ' on the carriage return, so each later piece still begins with the line-feed
            ' character. Every record needs at least five pieces, or the index accesses below
            ' throw before the Try is reached.
            Dim strRow2() As String = strRow(i).Split(CChar(Environment.NewLine))
            ' A fixed number of leading characters (8, 9, 10 and 12 for the four fields) is cut
            ' off, then any '<' or '>' at either end is trimmed. For example, "12345678<abc.com>"
            ' becomes "abc.com". Piece 0, the text right after '[', is not used.
            strRow2(1) = strRow2(1).Remove(0, 8).Trim("<", ">")
            strRow2(2) = strRow2(2).Remove(0, 9).Trim("<", ">")
            strRow2(3) = strRow2(3).Remove(0, 10).Trim("<", ">")
            strRow2(4) = strRow2(4).Remove(0, 12).Trim("<", ">")

            Try
                cnn.ConnectionString = ErrorMessages.mg() + Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + ErrorMessages.mm()
                cnn.Open()
                cmd = cnn.CreateCommand
                Dim strArray(8) As String
                strArray(0) = ErrorMessages.mn()
                strArray(1) = strRow2(1)
                strArray(2) = ErrorMessages.mu()
                strArray(3) = strRow2(2)
                strArray(4) = ErrorMessages.mu()
                strArray(5) = strRow2(3)
                strArray(6) = ErrorMessages.mu()
                strArray(7) = strRow2(4)
                ' Four fields separated by the text from mu() are closed by the text from mv().
                ' The error handling matches SaveWebsite, except that duplicates are skipped
                ' without a message.
                strArray(8) = ErrorMessages.mv()
                cmd.CommandText = String.Concat(strArray)
                cmd.ExecuteNonQuery()
                AddHostsEntry(strRow2(1))
            Catch ex As Exception
                If (ex.Message.Contains(ErrorMessages.mq())) Then
                ElseIf (ex.Message.Contains(ErrorMessages.mr())) Then
                    MessageBox.Show(LanguageResources.DatabaseLockedDialogText)
                    cmd.Dispose()
                    cnn.Close()
                    Return
                Else
                    MessageBox.Show(ex.Message)
                End If
            End Try

            cmd.Dispose()
            cnn.Close()
        Next
    End Sub

    ''' <summary>
    ''' Treats each line of the file as one site name and stores it with today's date. The hosts
    ''' entry is added only after its row is inserted, and a locked database ends the import at that
    ''' line.
    ''' </summary>
    Public Sub ImportFromLines()
        'Instantiate the database objects
        Dim cmd As SQLiteCommand
        Dim cnn As New SQLiteConnection

        Dim lines() As String = File.ReadAllLines(Formprincipale.OpenFileDialog1.FileName)
        For Each line As String In lines
            Try
                cnn.ConnectionString = ErrorMessages.mg() + Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + ErrorMessages.mm()
                cnn.Open()
                cmd = cnn.CreateCommand
                Dim strArray(4) As String
                strArray(0) = ErrorMessages.mn()
                strArray(1) = line
                strArray(2) = ErrorMessages.mo()
                ' This is the same culture-dependent date text that SaveWebsite stores.
                strArray(3) = My.Computer.Clock.LocalTime.Date
                strArray(4) = ErrorMessages.mv()
                cmd.CommandText = String.Concat(strArray)
                cmd.ExecuteNonQuery()
                AddHostsEntry(line)
            Catch ex As Exception
                If (ex.Message.Contains(ErrorMessages.mq())) Then
                ElseIf (ex.Message.Contains(ErrorMessages.mr())) Then
                    MessageBox.Show(LanguageResources.DatabaseLockedDialogText)
                    cmd.Dispose()
                    cnn.Close()
                    Return
                Else
                    MessageBox.Show(ex.Message)
                End If
            End Try

            cmd.Dispose()
            cnn.Close()
        Next
    End Sub

    Public Sub NormalizeUrl()
        Formprincipale.TextBox1.Text = Formprincipale.TextBox1.Text.ToLower
        If Formprincipale.TextBox1.Text.StartsWith("https://") Then
            Formprincipale.TextBox1.Text = Replace(Formprincipale.TextBox1.Text, "https://", "")
        ElseIf Formprincipale.TextBox1.Text.StartsWith(ErrorMessages.jd()) Then
            Formprincipale.TextBox1.Text = Replace(Formprincipale.TextBox1.Text, ErrorMessages.jd(), "")
        End If
    End Sub

    ''' <summary>
    ''' Copies the database file named by mf() to the path chosen in the save dialog, then reports
    ''' success or failure depending on whether a file exists at that path afterwards.
    ''' </summary>
    Public Sub BackupDatabase()
        If Formprincipale.SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            Dim destination As String = Formprincipale.SaveFileDialog1.FileName
            Dim source As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + ErrorMessages.mf()

            FileCopy(source, destination)

            If My.Computer.FileSystem.FileExists(Formprincipale.SaveFileDialog1.FileName) = True Then
                MessageBox.Show(ErrorMessages.na())
            Else
                MessageBox.Show(ErrorMessages.nb())
            End If

        End If

    End Sub

#End Region

#Region "Hosts File Managment"

    ''' <summary>
    ''' Appends one hosts line for Value unless the same text is already present, so calling it
    ''' again for a listed site adds nothing. Because the check uses Contains, the line also counts
    ''' as present when it appears inside a longer line.
    ''' </summary>
    Public Sub AddHostsEntry(ByVal Value As String)
        'Accept a single host name only, with no spaces or line breaks
        If Not operazioni.NomeHostValido(Value) Then
            Exit Sub
        End If

        'Open the hosts file
        Dim noreadonly As Boolean = False
        Dim hostsattributes As FileAttributes
        hostsattributes = My.Computer.FileSystem.GetFileInfo(Environment.GetFolderPath(Environment.SpecialFolder.System) + ErrorMessages.mw()).Attributes

        'Check if the hosts file is readonly
        If hostsattributes.ToString().Contains(ErrorMessages.mx()) Then
            File.SetAttributes(Environment.GetFolderPath(Environment.SpecialFolder.System) + ErrorMessages.mw(), FileAttributes.Normal)
            noreadonly = True
        End If

        Dim HostFile As String = My.Computer.FileSystem.ReadAllText(Environment.GetFolderPath(Environment.SpecialFolder.System) + ErrorMessages.mw())
        If HostFile.Contains(ErrorMessages.my() + Value + ErrorMessages.mz()) = False Then
            ' The leading newline keeps the new entry on its own line even when the file does not
            ' end with a line break.
            My.Computer.FileSystem.WriteAllText(Environment.GetFolderPath(Environment.SpecialFolder.System) + ErrorMessages.mw(), Environment.NewLine & ErrorMessages.my() + Value + ErrorMessages.mz(), True)
        End If
        If noreadonly Then
            File.SetAttributes(Environment.GetFolderPath(Environment.SpecialFolder.System) + ErrorMessages.mw(), FileAttributes.ReadOnly)
        End If
    End Sub

    ''' <summary>
    ''' Removes every occurrence of the entry text for Value and shows whether anything was found.
    ''' Unlike AddHostsEntry, it does not validate the name first.
    ''' </summary>
    Public Sub RemoveHostsEntry(ByVal Value As String)
        'Open the hosts file
        Dim noreadonly As Boolean = False
        Dim hostsattributes As FileAttributes
        hostsattributes = My.Computer.FileSystem.GetFileInfo(Environment.GetFolderPath(Environment.SpecialFolder.System) + ErrorMessages.mw()).Attributes

        'Check if the hosts file is readonly
        If hostsattributes.ToString.Contains(ErrorMessages.mx()) Then
            File.SetAttributes(Environment.GetFolderPath(Environment.SpecialFolder.System) + ErrorMessages.mw(), FileAttributes.Normal)
            noreadonly = True
        End If

        Dim HostFile As String = My.Computer.FileSystem.ReadAllText(Environment.GetFolderPath(Environment.SpecialFolder.System) + ErrorMessages.mw())

        'Delete the website
        If HostFile.Contains(ErrorMessages.my() & Value & ErrorMessages.mz()) Then
            ' Only the entry text is removed; the line break that was written in front of it
            ' stays, so empty lines build up over time.
            HostFile = HostFile.Replace(ErrorMessages.my() + Value + ErrorMessages.mz(), "")
            MessageBox.Show(LanguageResources.UnlockedDialogText)
        Else
            MessageBox.Show(LanguageResources.NotListedDialogText)
        End If

        ' The whole file is written back even when nothing was removed. This write and the
        ' attribute restore use the literal hosts path under the system folder, while the reads
        ' above use mw().
        My.Computer.FileSystem.WriteAllText(Environment.GetFolderPath(Environment.SpecialFolder.System) & "\drivers\etc\hosts", HostFile, False)
        If noreadonly = True Then
            File.SetAttributes(Environment.GetFolderPath(Environment.SpecialFolder.System) & "\drivers\etc\hosts", FileAttributes.ReadOnly)
        End If
    End Sub

#End Region

#Region "Website Managment"

    ''' <summary>
    ''' Counts the non-null Name values in the Websites table of the database chosen by value (1 or
    ''' 2) and stores the count in SharedState.de rather than in value. Any other value leaves the
    ''' connection string empty, so Open throws.
    ''' </summary>
    Public Sub ReadWebsiteCount(ByRef value As Integer)
        'Check the value to use on the connection string
        Dim sqlconnect As String = ""
        Select Case value
            Case 1
                sqlconnect = "Data Source=" + Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Zalvara\SiteLocker\personal_database.db3;"
            Case 2
                sqlconnect = "Data Source=" + Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Zalvara\SiteLocker\zalvara_database.db3;Password=YOUR_DATABASE_PASSWORD;"
        End Select
        'Instantiate the database objects
        Dim cnn As New SQLiteConnection
        cnn.ConnectionString = sqlconnect
        'Connect to the database and count the total sites
        cnn.Open()
        Dim cmd As SQLiteCommand = cnn.CreateCommand
        cmd.CommandText = "SELECT COUNT(Name) FROM Websites"
        Dim rd As SQLiteDataReader = cmd.ExecuteReader
        rd.Read()
        SharedState.de = rd.Item(0)
        rd.Close()
        cmd.Dispose()
        cnn.Close()
    End Sub

    ''' <summary>
    ''' Mode 0 prepares LocklistWebsites for a new entry, with an editable name and every reason
    ''' cleared. Mode 1 fills it from an existing entry with the name locked. Both modes show the
    ''' form modally, and any other mode does nothing.
    ''' </summary>
    Public Sub ShowEditDialog(ByVal Mode As Integer, ByVal Website As String, ByVal Reasons As String, ByVal Time As String, ByVal Note As String)
        Select Case Mode
            ' Reasons, Time and Note are ignored here, and DateTimePicker1 and TextBox2 are not
            ' reset, so they keep whatever the form last held.
            Case 0
                LocklistWebsites.TextBox1.Text = Website
                LocklistWebsites.TextBox1.Enabled = True
                LocklistWebsites.TextBox1.BackColor = Color.White
                LocklistWebsites.CheckBox1.Checked = False
                LocklistWebsites.CheckBox2.Checked = False
                LocklistWebsites.CheckBox3.Checked = False
                LocklistWebsites.CheckBox4.Checked = False
                LocklistWebsites.CheckBox5.Checked = False
                LocklistWebsites.ShowDialog()
            Case 1
                LocklistWebsites.TextBox1.Text = Website
                LocklistWebsites.TextBox1.Enabled = False
                LocklistWebsites.TextBox1.BackColor = Color.LightGray
                ' Each check box is ticked when its marker text appears anywhere in Reasons, so a
                ' single reason string can tick several boxes.
                If Reasons.Contains(ErrorMessages.nc()) Then
                    LocklistWebsites.CheckBox1.Checked = True
                Else
                    LocklistWebsites.CheckBox1.Checked = False
                End If
                If Reasons.Contains(ErrorMessages.hu()) Then
                    LocklistWebsites.CheckBox2.Checked = True
                Else
                    LocklistWebsites.CheckBox2.Checked = False
                End If
                If Reasons.Contains(ErrorMessages.ix()) Then
                    LocklistWebsites.CheckBox3.Checked = True
                Else
                    LocklistWebsites.CheckBox3.Checked = False
                End If
                If Reasons.Contains(ErrorMessages.hs()) Then
                    LocklistWebsites.CheckBox4.Checked = True
                Else
                    LocklistWebsites.CheckBox4.Checked = False
                End If
                If Reasons.Contains(ErrorMessages.hw()) Then
                    LocklistWebsites.CheckBox5.Checked = True
                Else
                    LocklistWebsites.CheckBox5.Checked = False
                End If
                ' Time is converted implicitly from String to Date, so text that cannot be parsed
                ' as a date throws here, before the dialog opens.
                LocklistWebsites.DateTimePicker1.Value = Time
                LocklistWebsites.TextBox2.Text = Note
                LocklistWebsites.ShowDialog()
        End Select
    End Sub

    ''' <summary>
    ''' Fills Formlocked.ListView1 from the database named by nh(), using the first four columns,
    ''' and translates four known status codes into localized text. Unknown codes are shown
    ''' unchanged. The row count goes into SharedState.dc, the same field LoadWebsiteList uses, so
    ''' it holds whichever list was loaded last.
    ''' </summary>
    Public Sub RefreshWebsiteList()
        'Show the locked websites
        Dim cnn As New SQLiteConnection
        Dim cmd As SQLiteCommand
        Dim rd As SQLiteDataReader

        cnn.ConnectionString = ErrorMessages.mg() + Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + ErrorMessages.nh()
        cnn.Open()
        cmd = cnn.CreateCommand
        cmd.CommandText = ErrorMessages.ni()
        rd = cmd.ExecuteReader

        Formlocked.ListView1.Items.Clear()
        SharedState.dc = 0

        Do While rd.Read()
            ' Index 4 is never assigned, so each item has an empty fifth column.
            Dim strArray(4) As String
            strArray(0) = rd(0)
            strArray(1) = rd(1)
            If strArray(1) = ErrorMessages.nd() Then
                strArray(1) = LanguageResources.LockedStatusText
            ElseIf strArray(1) = ErrorMessages.ne() Then
                strArray(1) = LanguageResources.UnlockedStatusText
            ElseIf strArray(1) = ErrorMessages.nf() Then
                strArray(1) = LanguageResources.InactiveStatusText
            ElseIf strArray(1) = ErrorMessages.ng() Then
                strArray(1) = LanguageResources.ClosedStatusText
            End If
            strArray(2) = rd(2)
            strArray(3) = rd(3)
            Dim item As New ListViewItem(strArray)
            Formlocked.ListView1.Items.Add(item)
            SharedState.dc += 1
        Loop
        rd.Close()
        cmd.Dispose()
        cnn.Close()

        Formlocked.ch()
    End Sub

#End Region

#Region "All about the database version"

    ''' <summary>
    ''' Any update file left from an earlier run is deleted first, so DownloadFile below always
    ''' starts from a fresh file.
    ''' </summary>
    Public Sub CheckForUpdates()
        If My.Computer.FileSystem.FileExists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\update.db3") Then
            My.Computer.FileSystem.DeleteFile(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\update.db3", FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently, FileIO.UICancelOption.DoNothing)
        End If

        Try
            ' A failed ping shows the no-connection message. A ping exception, a download error or
            ' a non-numeric version text all land in the outer Catch, which shows the same
            ' message.
            If My.Computer.Network.Ping("www.zalvara.it", 1000) Then

                Dim currentversionnumber As Integer = 0
                Dim request As HttpWebRequest = WebRequest.Create("http://www.zalvara.it/database/sitelocker/signature/versione.txt")
                Dim response As HttpWebResponse = request.GetResponse()
                Using sReader As StreamReader = New StreamReader(response.GetResponseStream())
                    ' The downloaded text is converted implicitly to Integer, so surrounding
                    ' whitespace is tolerated but any other text throws.
                    currentversionnumber = sReader.ReadToEnd
                End Using

                ' The registry value defaults to "0", so with no stored version any remote number
                ' above zero triggers an update. With 7 remote and 5 stored, file 7 is downloaded
                ' and the registry then becomes 7; with 7 stored as well, the no-updates message
                ' is shown.
                If currentversionnumber > My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Zalvara\SiteLocker", "ZalvaraDatabaseVersion", "0") Then
                    ' The file is named after the version number. The True argument overwrites an
                    ' existing file, and the wait times out after 1000 ms.
                    My.Computer.Network.DownloadFile("http://www.zalvara.it/database/sitelocker/signature/" & currentversionnumber & ".s3db", Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\update.db3", "", "", False, 1000, True, FileIO.UICancelOption.DoNothing)
                    Dim cnn As New SQLiteConnection
                    Dim cnn2 As New SQLiteConnection
                    cnn.ConnectionString = "Data Source=" + Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Zalvara\SiteLocker\update.db3;"
                    cnn.Open()
                    Dim cmd2 As SQLiteCommand = cnn.CreateCommand
                    cmd2.CommandText = "SELECT * FROM Websites"
                    Dim rd2 As SQLiteDataReader = cmd2.ExecuteReader

                    While rd2.Read()
                        Dim fileContent(3) As String
                        fileContent(0) = rd2(0)
                        fileContent(1) = rd2(1)
                        fileContent(2) = rd2(2)
                        fileContent(3) = rd2(3)
                        Dim cmd3 As New SQLiteCommand

                        Try
                            cnn2.ConnectionString = "Data Source=" + Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Zalvara\SiteLocker\zalvara_database.db3;Password=YOUR_DATABASE_PASSWORD;"
                            cnn2.Open()
                            cmd3 = cnn2.CreateCommand
                            cmd3.CommandText = "SELECT * FROM Websites WHERE Name = @Name"
                            cmd3.Parameters.AddWithValue("@Name", fileContent(0))
                            ' ExecuteScalar returns Nothing when the WHERE clause matches no row,
                            ' so this gives 0 for a new name and 1 for an existing one.
                            Dim NumWebsites As Integer = If(cmd3.ExecuteScalar() Is Nothing, 0, 1)

                            'If the website is not in the list
                            If NumWebsites = 0 Then
                                Dim cmd4 As SQLiteCommand = cnn2.CreateCommand
                                cmd4.CommandText = "INSERT INTO Websites (Name, Status, Reason, Date) VALUES (@Name, @Status, @Reason, @Date)"
                                cmd4.Parameters.AddWithValue("@Name", fileContent(0))
                                cmd4.Parameters.AddWithValue("@Status", fileContent(1))
                                cmd4.Parameters.AddWithValue("@Reason", fileContent(2))
                                cmd4.Parameters.AddWithValue("@Date", fileContent(3))
                                cmd4.ExecuteNonQuery()
                                cmd4.Dispose()
                                ' Only names that are new to the local database get a hosts line,
                                ' so existing entries are not written twice.
                                AddHostsEntry(fileContent(0))
                            End If
                            cmd3.Dispose()
                            cnn2.Close()
                        Catch ex As Exception
                            If (ex.Message.Contains("column Name is not unique")) Then
                            Else
                                MessageBox.Show(ex.Message)
                            End If
                            cmd3.Dispose()
                            cnn2.Close()
                        End Try
                    End While
                    rd2.Close()
                    cmd2.Dispose()
                    cnn.Close()
                    ' The new version is recorded only after the loop finishes. Rows that failed
                    ' individually are not retried on the next run.
                    My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\Zalvara\SiteLocker", "ZalvaraDatabaseVersion", currentversionnumber)
                    ' Argument 2 refreshes SharedState.de from the downloaded list's database, and
                    ' the three labels below display it.
                    ReadWebsiteCount(2)
                    Formlocked.ToolStripStatusLabel8.Text = LanguageResources.DatabaseVersionStatusText & " " & My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Zalvara\SiteLocker", "ZalvaraDatabaseVersion", "0")
                    Formlocked.ToolStripStatusLabel2.Text = LanguageResources.SitesStatusText & " " & SharedState.de
                    Formprincipale.ToolStripStatusLabel2.Text = LanguageResources.DatabaseStatusText & " " & SharedState.de
                Else
                    MessageBox.Show(LanguageResources.NoUpdatesDialogText)
                End If

            Else
                MessageBox.Show(LanguageResources.NoConnectionDialogText)
            End If
        Catch ex As Exception
            MessageBox.Show(LanguageResources.NoConnectionDialogText)
        End Try
    End Sub

#End Region

#Region "Under the hood"

    ''' <summary>
    ''' Sends the site, reasons, date and note, along with the machine's name, DNS host name and a
    ''' value parsed from IpAddress, as three form fields in a single web upload. Any failure,
    ''' including a response with too few '&lt;' pieces, ends with the no-connection message.
    ''' </summary>
    Public Sub SendReport(ByVal website As String, ByVal reasons As String, ByVal lock_date As String, ByVal note As String)
        'Declare variables
        Dim ComputerName As String = My.Computer.Name
        Dim HostName As String = System.Net.Dns.GetHostName()
        Try
            Dim userInfo As String = IpAddress()
            ' The response is cut at each '<', and fixed-length prefixes of 14 and 11 characters
            ' are removed from pieces 3 and 5. Only piece 5 goes into the report text.
            Dim subsplitted() As String = userInfo.Split("<"c)
            subsplitted(3) = subsplitted(3).Remove(0, 14)
            subsplitted(5) = subsplitted(5).Remove(0, 11)

            'Add the computer information
            Dim computerinfo As String
            computerinfo = ErrorMessages.nj() + ComputerName + ErrorMessages.nk() + HostName + ErrorMessages.nl() + subsplitted(5)
            Dim lockinfo As String
            lockinfo = ErrorMessages.nm() + website + ErrorMessages.nn() + reasons + ErrorMessages.no() + lock_date + ErrorMessages.np() + note
            Dim totaltext As String
            totaltext = computerinfo + ErrorMessages.nq() + lockinfo
            ' Try to send the message.
            Dim client As New System.Net.WebClient()
            Using client
                Dim reportValues As New System.Collections.Specialized.NameValueCollection()

                reportValues.Add(ErrorMessages.nr(), ErrorMessages.ns())
                reportValues.Add(ErrorMessages.nt(), ErrorMessages.nu())
                reportValues.Add(ErrorMessages.nv(), totaltext)

                ' Build the email
                client.UploadValues(ErrorMessages.nw(), ErrorMessages.nx(), reportValues)
            End Using

            'Messagebox per il risultato, si può togliere
            MessageBox.Show(LanguageResources.SubmitDoneDialogText + vbCrLf + LanguageResources.WebsiteNameText + ": " + website + vbCrLf + LanguageResources.ReasonText + ": " + reasons, LanguageResources.SubmitThanksDialogText)
        Catch ex As Exception
            MessageBox.Show(LanguageResources.NoConnectionDialogText)
        End Try
    End Sub

    ' Get the external ip address
    Private Function IpAddress() As String
        'Declare variables
        Dim userInfo As String = ""

        'Instruct the web client to get the external ip address
        Dim request As HttpWebRequest = DirectCast(WebRequest.Create(ErrorMessages.ny()), HttpWebRequest)

        ' The request is synchronous, and the whole response body is returned as a string with no
        ' parsing; SendReport splits it.
        Using stream2 As StreamReader = New StreamReader(request.GetResponse.GetResponseStream)
            userInfo = stream2.ReadToEnd
        End Using

        Return userInfo
    End Function

#End Region

End Module
