Imports System.Data.SQLite

Module operazioni

    'Funzione che esegue il controllo su se il database degli utenti esiste oppure no
    Public Sub Database_Esistenti()

        ' CreateDirectory also creates any missing parent folders and does not fail when the
        ' folder already exists, so it can run at every start.
        My.Computer.FileSystem.CreateDirectory(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker")

        ' Only the presence of the file is tested. An existing file is never opened here, so its
        ' schema is assumed to be the one created below.
        Dim DB_PersonalExist As Boolean = My.Computer.FileSystem.FileExists(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\personal_database.db3")

        If DB_PersonalExist = False Then

            Dim SQLiteConnectionDB As SQLiteConnection = New SQLiteConnection()
            ' Opening a connection to a missing SQLite file creates an empty file, and the CREATE
            ' TABLE below then gives it its schema. The UNIQUE constraint on Name is what the
            ' insert routines rely on when they catch "UNIQUE constraint failed" to spot
            ' duplicates.
            SQLiteConnectionDB.ConnectionString = "Data Source=" & System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\personal_database.db3"
            SQLiteConnectionDB.Open()
            Dim SQLiteCommandDB As SQLiteCommand
            SQLiteCommandDB = SQLiteConnectionDB.CreateCommand
            SQLiteCommandDB.CommandText = "CREATE TABLE Websites(Name TEXT UNIQUE, Status TEXT, Reason TEXT, Date TEXT, Note TEXT);"
            ' The DDL statement runs through ExecuteReader and returns no rows.
            Dim SQLiteDataReaderDB As SQLiteDataReader = SQLiteCommandDB.ExecuteReader
            SQLiteCommandDB.Dispose()
            SQLiteCommandDB.Connection.Close()
            SQLiteConnectionDB.Close()

        End If

        ' The second database is created independently of the first, so either file can be missing
        ' on its own.
        Dim DB_ZalvaraExist As Boolean = My.Computer.FileSystem.FileExists(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\zalvara_database.db3")

        If DB_ZalvaraExist = False Then

            Dim SQLiteConnectionDB As SQLiteConnection = New SQLiteConnection()
            SQLiteConnectionDB.ConnectionString = "Data Source=" & System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\zalvara_database.db3"
            ' SetPassword before Open encrypts the new file with this password. The same password
            ' is repeated in the connection strings of ContaOggettiDatabase,
            ' Carica_DatabaseZalvara and Aggiorna_DatabaseZalvara, and all of them must match it.
            SQLiteConnectionDB.SetPassword("YOUR_DATABASE_PASSWORD")
            SQLiteConnectionDB.Open()
            Dim SQLiteCommandDB As SQLiteCommand
            SQLiteCommandDB = SQLiteConnectionDB.CreateCommand
            ' This table has four columns and no Note, which is why Carica_DatabaseZalvara and
            ' Aggiorna_DatabaseZalvara read only positions 0 to 3.
            SQLiteCommandDB.CommandText = "CREATE TABLE Websites(Name TEXT UNIQUE, Status TEXT, Reason TEXT, Date TEXT);"
            Dim SQLiteDataReaderDB As SQLiteDataReader = SQLiteCommandDB.ExecuteReader
            SQLiteCommandDB.Dispose()
            SQLiteConnectionDB.Close()

            ' The stored version is reset to "0" whenever this database is freshly created, so the
            ' next update compares the server version against 0 and fills the empty table. Writing
            ' under HKEY_LOCAL_MACHINE requires administrator rights.
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\Zalvara\SiteLocker", "ZalvaraDatabaseVersion", "0")

        End If

    End Sub

    'Funzione che carica il database degli utenti
    Public Sub Carica_Database()

        ' Reads every row of the personal database into SiteLocker.lstElencoSiti. Each change made
        ' by the routines below is followed by a call to this method.
        Dim SQLiteConnectionData As SQLiteConnection = New SQLiteConnection()
        SQLiteConnectionData.ConnectionString = "Data Source=" & System.Environment.GetFolderPath( _
        Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\personal_database.db3;"
        SQLiteConnectionData.Open()
        Dim SQLiteCommandData As SQLiteCommand
        SQLiteCommandData = SQLiteConnectionData.CreateCommand
        ' SELECT * relies on the column order Name, Status, Reason, Date, Note set in
        ' Database_Esistenti, because the loop reads Item(0) to Item(4) by position.
        SQLiteCommandData.CommandText = "SELECT * FROM Websites"
        Dim SQLiteDataReaderData As SQLiteDataReader = SQLiteCommandData.ExecuteReader

        ' The list is cleared and the counter reset first, so that repeated reloads replace the
        ' rows instead of appending duplicates.
        SiteLocker.lstElencoSiti.Items.Clear()
        varPersonal = 0

        Do While SQLiteDataReaderData.Read()
            Dim datiSito(4) As String
            ' Each Item value is converted to String. All inserts in this module fill all five
            ' columns, using empty strings where there is no value.
            datiSito(0) = SQLiteDataReaderData.Item(0)
            datiSito(1) = SQLiteDataReaderData.Item(1)
            datiSito(2) = SQLiteDataReaderData.Item(2)
            datiSito(3) = SQLiteDataReaderData.Item(3)
            datiSito(4) = SQLiteDataReaderData.Item(4)

            ' Only the stored value "lock" is replaced by its localized label, and only in the
            ' displayed copy. Any other status text is shown exactly as stored.
            If datiSito(1) = "lock" Then
                datiSito(1) = varStatoBloccato
            End If

            ' A ListViewItem built from a string array uses element 0 as the item text and the
            ' rest as subitems, so the columns appear as Name, Status, Reason, Date, Note.
            Dim rigaSito = New ListViewItem(datiSito)
            SiteLocker.lstElencoSiti.Items.Add(rigaSito)

            varPersonal += 1

        Loop

        SQLiteDataReaderData.Close()
        SQLiteCommandData.Dispose()

        SQLiteConnectionData.Close()

        ' With three rows, for example, the label reads varStatusPersonal followed by a space and
        ' "3".
        SiteLocker.lblFiltroPersonale.Text = varStatusPersonal & " " & varPersonal
        SiteLocker.lblSitiBloccati.Text = varStatusFilter

    End Sub

    'Funzione modifica host e blocca sito web
    Public Sub BloccaSito()

        'Salva la data nella variabile "datablocco"
        Dim datablocco As String
        ' Assigning a Date to a String formats it as a short date in the current culture. The
        ' stored Date is therefore culture-dependent text, which ModificaoCrea later converts back
        ' when it sets a DateTimePicker.
        datablocco = My.Computer.Clock.LocalTime.Date

        If SiteLocker.txtWebSite.Text.Length = 0 Then
            Exit Sub
        End If

        'Controlla l'indirizzo web
        ControllaIndirizzoWeb()

        'Controlla che siti Web come Zalvara non vengano nuovamente inseriti
        If SiteLocker.txtWebSite.Text.Contains("www.zalvara.example") = True Or SiteLocker.txtWebSite.Text.Contains("*.zalvara.example") = True Then
            ' The test is a substring match on the normalized text, so any longer entry that
            ' contains either protected pattern is refused as well.
            MessageBox.Show(varSecurityReason, varError, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        'Inserisce il valore nel database
        Dim SQLiteConnectionDB2 As SQLiteConnection = New SQLiteConnection()
        Dim SQLiteCommandDB2 As SQLiteCommand = New SQLiteCommand
        ' Both timeouts are two seconds. If another connection holds the database, the insert
        ' gives up quickly with "database is locked", which the Catch below reports.
        SQLiteConnectionDB2.DefaultTimeout = 2
        SQLiteConnectionDB2.ConnectionString = "Data Source=" & System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\personal_database.db3;"
        SQLiteConnectionDB2.Open()
        SQLiteCommandDB2 = SQLiteConnectionDB2.CreateCommand
        SQLiteCommandDB2.CommandTimeout = 2
        ' The user's text goes in as a parameter. Status is fixed to 'lock', and Reason and Note
        ' start empty.
        SQLiteCommandDB2.CommandText = "INSERT INTO Websites (Name, Status, Reason, Date, Note) VALUES (@Name, 'lock', '', @Date, '');"
        SQLiteCommandDB2.Parameters.AddWithValue("@Name", SiteLocker.txtWebSite.Text)
        SQLiteCommandDB2.Parameters.AddWithValue("@Date", datablocco)
        Try
            SQLiteCommandDB2.ExecuteNonQuery()
        Catch ex As Exception
            ' A duplicate name only shows varInList and does not leave the method. Execution
            ' continues to ModificaHosts, which re-adds the hosts line if it is missing and
            ' otherwise does nothing.
            If ex.Message.Contains("UNIQUE constraint failed: Websites.Name") = True Then
                MessageBox.Show(varInList)
            ElseIf ex.Message.Contains("database is locked") = True Then
                ' A locked database, or any other error, exits before the hosts file is touched,
                ' so no hosts line is written for a row that was not stored.
                MessageBox.Show(varDatabaseOccupato)
                SQLiteCommandDB2.Dispose()
                SQLiteConnectionDB2.Close()
                Exit Sub
            Else
                MessageBox.Show(ex.Message)
                SQLiteCommandDB2.Dispose()
                SQLiteConnectionDB2.Close()
                Exit Sub
            End If
        End Try
        SQLiteCommandDB2.Dispose()
        SQLiteConnectionDB2.Close()

        'Modifica il file Hosts
        ModificaHosts(SiteLocker.txtWebSite.Text)

        ' The list is reloaded after the hosts file is updated, and also after a duplicate.
        Carica_Database()

    End Sub

    'Funzione per sbloccare il sito web
    Public Sub SbloccaSito()

        'Controlla l'indirizzo web
        ControllaIndirizzoWeb()

        If SiteLocker.txtWebSite.Text.Length = 0 Then
            Exit Sub
        End If

        'Controlla che siti Web come Zalvara non vengano rimossi
        If SiteLocker.txtWebSite.Text.Contains("www.zalvara.example") = True Or SiteLocker.txtWebSite.Text.Contains("*.zalvara.example") = True Then
            MessageBox.Show(varSecurityReason, varError, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' One Try covers both the delete and the hosts removal. Any error in either is shown, and
        ' the list is still reloaded afterwards.
        Dim SQLiteConnectionDB3 As SQLiteConnection = New SQLiteConnection()
        Dim SQLiteCommandDB3 As SQLiteCommand = New SQLiteCommand
        Try
            'Inizializza la connessione al database
            SQLiteConnectionDB3.ConnectionString = "Data Source=" & System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\personal_database.db3;"
            SQLiteConnectionDB3.Open()
            SQLiteCommandDB3 = SQLiteConnectionDB3.CreateCommand
            SQLiteCommandDB3.CommandText = "DELETE FROM Websites WHERE Name=@Name"
            SQLiteCommandDB3.Parameters.AddWithValue("@Name", SiteLocker.txtWebSite.Text)
            ' A DELETE that matches no row is not an error, so an unknown name still reaches
            ' RimuoviSitodaHosts, which then shows varNoList.
            SQLiteCommandDB3.ExecuteNonQuery()
            SQLiteCommandDB3.Dispose()
            SQLiteConnectionDB3.Close()

            'Modifica il file per rimuovere il sito web
            RimuoviSitodaHosts(SiteLocker.txtWebSite.Text)
        Catch ex As Exception
            ' Errors are matched by the text of the SQLite message, so only a message containing
            ' "database is locked" gets the localized notice.
            If ex.Message.Contains("database is locked") = True Then
                MessageBox.Show(varDatabaseOccupato)
            Else
                MessageBox.Show(ex.Message)
            End If
        End Try

        ' The reload runs whether or not the delete and the hosts edit succeeded.
        Carica_Database()

    End Sub

    'Funzione per importare il database
    Public Sub ImportaDatabase()

        'Seleziona la finestra di dialogo
        If SiteLocker.dlgImporta.ShowDialog = Windows.Forms.DialogResult.OK Then
            'Controlla che tipo di dialogo è stato selezionato
            If SiteLocker.dlgImporta.FilterIndex = 1 Then
                'Importa un nuovo database
                ImportaNuovoDatabase()
            ElseIf SiteLocker.dlgImporta.FilterIndex = 2 Then
                'Importa un vecchio database
                ImportaVecchioDatabase()
            ElseIf SiteLocker.dlgImporta.FilterIndex = 3 Then
                'Importa un file di testo
                ImportaFileTxt()
            End If
        End If

        ' The FilterIndex branches above are 1-based and follow the order of the dialog's filter
        ' entries. The list is reloaded even when the dialog is cancelled.
        Carica_Database()

    End Sub

    'Funzione che importa un database ".db3"
    Public Sub ImportaNuovoDatabase()

        ' Copies every row of the chosen file's Websites table into the personal database, with
        ' one insert and one hosts update per row. The source table must have at least five
        ' columns in the personal-database order.
        Dim SQLiteConnectionDB4 As SQLiteConnection = New SQLiteConnection()
        Dim SQLiteConnectionDB8 As SQLiteConnection = New SQLiteConnection()
        SQLiteConnectionDB4.ConnectionString = "Data Source=" & SiteLocker.dlgImporta.FileName & ";"
        ' The source connection stays open, with its reader, for the whole loop. The target
        ' connection is opened and closed once per row.
        SQLiteConnectionDB4.Open()
        Dim SQLiteCommandDB8 As SQLiteCommand
        Dim SQLiteCommandDB4 As SQLiteCommand = SQLiteConnectionDB4.CreateCommand
        SQLiteCommandDB4.CommandText = "SELECT * FROM Websites"
        Dim SQLiteDataReaderDB4 As SQLiteDataReader = SQLiteCommandDB4.ExecuteReader
        Do While SQLiteDataReaderDB4.Read()
            Dim datiSito(4) As String
            datiSito(0) = SQLiteDataReaderDB4.Item(0)
            datiSito(1) = SQLiteDataReaderDB4.Item(1)
            datiSito(2) = SQLiteDataReaderDB4.Item(2)
            datiSito(3) = SQLiteDataReaderDB4.Item(3)
            datiSito(4) = SQLiteDataReaderDB4.Item(4)
            Try
                SQLiteConnectionDB8.ConnectionString = "Data Source=" & System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\personal_database.db3;"
                SQLiteConnectionDB8.Open()
                SQLiteCommandDB8 = SQLiteConnectionDB8.CreateCommand
                SQLiteCommandDB8.CommandText = "INSERT INTO Websites (Name, Status, Reason, Date, Note) VALUES (@Name, @Status, @Reason, @Date, @Note)"
                SQLiteCommandDB8.Parameters.AddWithValue("@Name", datiSito(0))
                SQLiteCommandDB8.Parameters.AddWithValue("@Status", datiSito(1))
                SQLiteCommandDB8.Parameters.AddWithValue("@Reason", datiSito(2))
                SQLiteCommandDB8.Parameters.AddWithValue("@Date", datiSito(3))
                SQLiteCommandDB8.Parameters.AddWithValue("@Note", datiSito(4))
                ' ModificaHosts runs only after the row was inserted. A name that is already
                ' stored fails before this point, so no hosts line is added for it here.
                SQLiteCommandDB8.ExecuteNonQuery()
                SQLiteCommandDB8.Dispose()

                'Modifica il file Hosts
                ModificaHosts(datiSito(0))
            Catch ex As Exception
                ' The empty branch skips duplicates silently and moves on to the next row.
                If ex.Message.Contains("UNIQUE constraint failed: Websites.Name") = True Then

                Else
                    If ex.Message.Contains("database is locked") = True Then
                        MessageBox.Show(varDatabaseOccupato)
                        SQLiteCommandDB8.Dispose()
                        SQLiteConnectionDB8.Close()
                        ' A locked database abandons all remaining rows. The reader and the source
                        ' connection are still closed after the loop.
                        Exit Do
                    Else
                        MessageBox.Show(ex.Message)
                    End If
                End If
            End Try
            ' The target connection must be closed before the next row, because Open on an already
            ' open connection throws.
            SQLiteCommandDB8.Dispose()
            SQLiteConnectionDB8.Close()
        Loop
        SQLiteDataReaderDB4.Close()
        SQLiteCommandDB4.Dispose()
        SQLiteConnectionDB4.Close()

    End Sub

    'Funzione che importa un file ".slpf"
    Public Sub ImportaVecchioDatabase()

        Dim SQLiteConnectionDB5 As SQLiteConnection = New SQLiteConnection()
        Dim SQLiteCommandDB7 As SQLiteCommand
        Dim contenutoFile = My.Computer.FileSystem.ReadAllText(SiteLocker.dlgImporta.FileName)
        ' Splitting on "[" leaves whatever comes before the first "[" in element 0, which the loop
        ' skips by starting at 1.
        Dim SplittaFileImport() As String = contenutoFile.Split(New Char() {"["c})
        Dim SminuzzaFileImport() As String

        For i As Integer = 1 To SplittaFileImport.Length - 1

            SminuzzaFileImport = SplittaFileImport(i).Split(Environment.NewLine)

            SminuzzaFileImport(1) = SminuzzaFileImport(1).Remove(0, 8).Trim("<", ">")
            SminuzzaFileImport(2) = SminuzzaFileImport(2).Remove(0, 9).Trim("<", ">")
            SminuzzaFileImport(3) = SminuzzaFileImport(3).Remove(0, 10).Trim("<", ">")
            SminuzzaFileImport(4) = SminuzzaFileImport(4).Remove(0, 12).Trim("<", ">")

            Try
                SQLiteConnectionDB5.ConnectionString = "Data Source=" & System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\personal_database.db3;"
                SQLiteConnectionDB5.Open()
                SQLiteCommandDB7 = SQLiteConnectionDB5.CreateCommand
                ' The old format carries no note, so Note is stored as an empty string.
                SQLiteCommandDB7.CommandText = "INSERT INTO Websites (Name, Status, Reason, Date, Note) VALUES (@Name, @Status, @Reason, @Date, '')"
                SQLiteCommandDB7.Parameters.AddWithValue("@Name", SminuzzaFileImport(1))
                SQLiteCommandDB7.Parameters.AddWithValue("@Status", SminuzzaFileImport(2))
                SQLiteCommandDB7.Parameters.AddWithValue("@Reason", SminuzzaFileImport(3))
                SQLiteCommandDB7.Parameters.AddWithValue("@Date", SminuzzaFileImport(4))
                SQLiteCommandDB7.ExecuteNonQuery()

                'Modifica il file Hosts
                ModificaHosts(SminuzzaFileImport(1))
            Catch ex As Exception
                If ex.Message.Contains("UNIQUE constraint failed: Websites.Name") = True Then

                Else
                    If ex.Message.Contains("database is locked") = True Then
                        MessageBox.Show(varDatabaseOccupato)
                        SQLiteCommandDB7.Dispose()
                        SQLiteConnectionDB5.Close()
                        ' As in ImportaNuovoDatabase, a locked database stops the whole import. A
                        ' duplicate only skips its own record.
                        Exit For
                    Else
                        MessageBox.Show(ex.Message)
                    End If
                End If
            End Try
            SQLiteCommandDB7.Dispose()
            SQLiteConnectionDB5.Close()
        Next i

    End Sub

    'Funzione che importa un file ".txt"
    Public Sub ImportaFileTxt()

        Dim SQLiteConnectionDB6 As SQLiteConnection = New SQLiteConnection()
        ' Each line of the file is one site name, used exactly as written. It is not passed
        ' through ControllaIndirizzoWeb, so letter case and any scheme prefix are kept.
        Dim contenutoFile() As String = System.IO.File.ReadAllLines(SiteLocker.dlgImporta.FileName)
        Dim SQLiteCommandDB6 As SQLiteCommand

        For i As Integer = 0 To contenutoFile.Length - 1
            Try
                SQLiteConnectionDB6.ConnectionString = "Data Source=" & System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\personal_database.db3;"
                SQLiteConnectionDB6.Open()
                SQLiteCommandDB6 = SQLiteConnectionDB6.CreateCommand
                SQLiteCommandDB6.CommandText = "INSERT INTO Websites (Name, Status, Reason, Date, Note) VALUES (@Name, 'lock', '', @Date, '')"
                ' A blank line is inserted as an empty Name, which NomeHostValido then keeps out
                ' of the hosts file. Any later blank lines hit the UNIQUE constraint and are
                ' skipped.
                SQLiteCommandDB6.Parameters.AddWithValue("@Name", contenutoFile(i))
                ' The date is produced the same way as in BloccaSito, as the current local date in
                ' the culture's short format.
                SQLiteCommandDB6.Parameters.AddWithValue("@Date", CStr(My.Computer.Clock.LocalTime.Date))
                SQLiteCommandDB6.ExecuteNonQuery()

                'Modifica il file Hosts
                ModificaHosts(contenutoFile(i))
            Catch ex As Exception
                If ex.Message.Contains("UNIQUE constraint failed: Websites.Name") = True Then

                Else
                    If ex.Message.Contains("database is locked") = True Then
                        MessageBox.Show(varDatabaseOccupato)
                        SQLiteCommandDB6.Dispose()
                        SQLiteConnectionDB6.Close()
                        Exit For
                    Else
                        MessageBox.Show(ex.Message)
                    End If
                End If
            End Try
            SQLiteCommandDB6.Dispose()
            SQLiteConnectionDB6.Close()
        Next i

    End Sub

    'Funzione che controlla l'indirizzo web per fare in modo che non venga inserito da www o http
    Public Sub ControllaIndirizzoWeb()

        ' Rewrites the text box in place, so the caller then reads the normalized value from the
        ' same control and the user sees it too.
        SiteLocker.txtWebSite.Text = SiteLocker.txtWebSite.Text.ToLower

        If SiteLocker.txtWebSite.Text.StartsWith("https://") = True Then
            SiteLocker.txtWebSite.Text = Replace(SiteLocker.txtWebSite.Text, "https://", "")
        ElseIf SiteLocker.txtWebSite.Text.StartsWith("http://") = True Then
            SiteLocker.txtWebSite.Text = Replace(SiteLocker.txtWebSite.Text, "http://", "")
        End If

    End Sub

    'Funzione per modificare gli Hosts
    Public Sub ModificaHosts(ByVal valoreSitoWeb As String)

        'Accetta solo un singolo nome host, senza spazi o ritorni a capo
        If Not NomeHostValido(valoreSitoWeb) Then
            ' Values rejected by NomeHostValido are skipped without any message. The database row
            ' written by the caller is kept.
            Exit Sub
        End If

        'Controlla lo stato del file Hosts
        Dim AttributiHosts As System.IO.FileAttributes = My.Computer.FileSystem.GetFileInfo(System.Environment.GetFolderPath(Environment.SpecialFolder.System) & "\drivers\etc\hosts").Attributes
        Dim ControlloHostsAttributes As Boolean = False
        ' The attribute enum's text lists every set flag, for example "ReadOnly, Archive". Setting
        ' Normal clears all of them, and afterwards only ReadOnly is put back.
        If AttributiHosts.ToString.Contains("ReadOnly") = True Then
            System.IO.File.SetAttributes(System.Environment.GetFolderPath(Environment.SpecialFolder.System) & "\drivers\etc\hosts", System.IO.FileAttributes.Normal)
            ControlloHostsAttributes = True
        End If
        Dim ContenutoHosts As String
        ContenutoHosts = My.Computer.FileSystem.ReadAllText(System.Environment.GetFolderPath(Environment.SpecialFolder.System) & "\drivers\etc\hosts")
        If ContenutoHosts.Contains("127.0.0.1 " & valoreSitoWeb & " # Zalvara SiteLocker") Then
            If ControlloHostsAttributes = True Then
                System.IO.File.SetAttributes(System.Environment.GetFolderPath(Environment.SpecialFolder.System) & "\drivers\etc\hosts", System.IO.FileAttributes.ReadOnly)
            End If
            Exit Sub
        Else
            ' The newline is written first so that the entry starts on its own line even if the
            ' file does not end with one. The True argument appends instead of overwriting.
            My.Computer.FileSystem.WriteAllText(System.Environment.GetFolderPath(Environment.SpecialFolder.System) & "\drivers\etc\hosts", Environment.NewLine & "127.0.0.1 " & valoreSitoWeb & " # Zalvara SiteLocker", True)
            If ControlloHostsAttributes = True Then
                System.IO.File.SetAttributes(System.Environment.GetFolderPath(Environment.SpecialFolder.System) & "\drivers\etc\hosts", System.IO.FileAttributes.ReadOnly)
            End If
        End If

    End Sub

    'Verifica che il valore sia un singolo nome host da scrivere su una riga del file Hosts
    Public Function NomeHostValido(ByVal valoreSitoWeb As String) As Boolean

        ' Returns True only for text that fits as one hosts entry: not Nothing, not blank, and
        ' free of internal whitespace, control characters and '#', which would start a hosts
        ' comment.
        If valoreSitoWeb Is Nothing Then
            Return False
        End If
        ' The first checks run on the trimmed text, so surrounding spaces do not make the value
        ' empty or invalid.
        Dim valore As String = valoreSitoWeb.Trim()
        If valore.Length = 0 Then
            Return False
        End If
        ' For example "a b" and "a#b" fail here.
        For Each c As Char In valore
            If Char.IsWhiteSpace(c) OrElse Char.IsControl(c) OrElse c = "#"c Then
                Return False
            End If
        Next
        ' The second pass checks the untrimmed argument and allows only the plain space as
        ' whitespace. " a.b " passes, while "a.b" followed by a tab or a line break fails.
        ' ModificaHosts writes the untrimmed argument.
        For Each c As Char In valoreSitoWeb
            If Char.IsControl(c) OrElse (Char.IsWhiteSpace(c) AndAlso c <> " "c) Then
                Return False
            End If
        Next
        Return True

    End Function

    'Funzione per rimuovere indirizzo web da Hosts
    Public Sub RimuoviSitodaHosts(ByVal valoreSitoWeb As String)

        'Controlla lo stato del file Hosts
        Dim AttributiHosts As System.IO.FileAttributes = My.Computer.FileSystem.GetFileInfo(System.Environment.GetFolderPath(Environment.SpecialFolder.System) & "\drivers\etc\hosts").Attributes
        Dim ControlloHostsAttributes As Boolean = False
        If AttributiHosts.ToString.Contains("ReadOnly") = True Then
            System.IO.File.SetAttributes(System.Environment.GetFolderPath(Environment.SpecialFolder.System) & "\drivers\etc\hosts", System.IO.FileAttributes.Normal)
            ControlloHostsAttributes = True
        End If
        Dim ContenutoHosts As String
        ContenutoHosts = My.Computer.FileSystem.ReadAllText(System.Environment.GetFolderPath(Environment.SpecialFolder.System) & "\drivers\etc\hosts")
        ' The search uses the same exact line text that ModificaHosts writes. A value typed
        ' differently from the stored entry finds nothing.
        If ContenutoHosts.Contains("127.0.0.1 " & valoreSitoWeb & " # Zalvara SiteLocker") Then
            ' Replace removes every copy of the entry text but leaves the line break before it, so
            ' one empty line remains where the entry was.
            ContenutoHosts = ContenutoHosts.Replace("127.0.0.1 " & valoreSitoWeb & " # Zalvara SiteLocker", "")
            ' These messages are shown before the file is written back, so they appear even if the
            ' write then fails.
            MessageBox.Show(varUnlocked)
        Else
            MessageBox.Show(varNoList)
        End If
        ' The file is rewritten in full (False means overwrite) even when nothing matched.
        ' ReadOnly is then restored if it was set before.
        My.Computer.FileSystem.WriteAllText(System.Environment.GetFolderPath(Environment.SpecialFolder.System) & "\drivers\etc\hosts", ContenutoHosts, False)
        If ControlloHostsAttributes = True Then
            System.IO.File.SetAttributes(System.Environment.GetFolderPath(Environment.SpecialFolder.System) & "\drivers\etc\hosts", System.IO.FileAttributes.ReadOnly)
        End If

    End Sub

    'Funzione per esportare il database
    Public Sub EsportaDatabase()

        If SiteLocker.dlgEsporta.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Copies the personal database file byte for byte to the chosen destination. The
            ' password-protected database is not exported.
            FileCopy(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\personal_database.db3", SiteLocker.dlgEsporta.FileName)
            ' Success is judged only by whether the target file exists after the copy.
            If My.Computer.FileSystem.FileExists(SiteLocker.dlgEsporta.FileName) = True Then
                MessageBox.Show("Database creato con successo")
            Else
                MessageBox.Show("Impossibile creare il database")
            End If
        End If

    End Sub

    'Funzione che mostra il conteggio degli oggetti nei database
    Public Sub ContaOggettiDatabase(ByRef CodDatabase As Integer)

        ' Code 1 selects the personal database and code 2 the password-protected one. Any other
        ' code leaves the connection string empty.
        Dim DataBaseDir As String = ""
        Select Case CodDatabase
            Case 1
                DataBaseDir = "Data Source=" & System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\personal_database.db3;"
            Case 2
                DataBaseDir = "Data Source=" & System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\zalvara_database.db3;Password=YOUR_DATABASE_PASSWORD;"
        End Select
        Dim SQLiteConnectionC As SQLiteConnection = New SQLiteConnection()
        SQLiteConnectionC.ConnectionString = DataBaseDir
        SQLiteConnectionC.Open()
        Dim SQLiteCommandC As SQLiteCommand
        SQLiteCommandC = SQLiteConnectionC.CreateCommand
        ' COUNT(Name) counts the rows whose Name is not NULL and always returns exactly one row,
        ' which the single Read below consumes.
        SQLiteCommandC.CommandText = "SELECT COUNT(Name) FROM Websites"
        Dim SQLiteDataReaderC As SQLiteDataReader = SQLiteCommandC.ExecuteReader
        SQLiteDataReaderC.Read()
        ' The count goes to the module-level numeroOggetti, which callers such as
        ' Aggiorna_DatabaseZalvara read right after this call.
        numeroOggetti = SQLiteDataReaderC.Item(0)
        SQLiteDataReaderC.Close()
        SQLiteCommandC.Dispose()
        SQLiteConnectionC.Close()

    End Sub

    'Funzione per l'apertura dei menù di blocco siti web
    Public Sub ModificaoCrea(ByVal tipoblocco As Integer, ByVal sitoweb As String, ByVal motivoblocco As String, ByVal datablocco As String, ByVal noteblocco As String)

        ' Type 0 prepares BloccaPlus for a new entry with an editable site name and all reason
        ' boxes cleared. Type 1 prepares an edit with the name locked and the form filled from the
        ' given values. Any other type shows nothing.
        Select Case tipoblocco
            Case 0
                BloccaPlus.txtWebsite.Text = sitoweb
                BloccaPlus.txtWebsite.Enabled = True
                BloccaPlus.txtWebsite.BackColor = Color.White
                BloccaPlus.chkAdv.Checked = False
                BloccaPlus.chkMalware.Checked = False
                BloccaPlus.chkScam.Checked = False
                BloccaPlus.chkSpam.Checked = False
                BloccaPlus.chkTCookies.Checked = False
                BloccaPlus.ShowDialog()

            ' The reason boxes are set by substring tests on the stored reason text, so one reason
            ' string can tick several boxes, for example "Adv, Spam".
            Case 1

                BloccaPlus.txtWebsite.Text = sitoweb
                BloccaPlus.txtWebsite.Enabled = False
                BloccaPlus.txtWebsite.BackColor = Color.LightGray

                If motivoblocco.Contains("Adv") = True Then
                    BloccaPlus.chkAdv.Checked = True
                Else
                    BloccaPlus.chkAdv.Checked = False
                End If
                If motivoblocco.Contains("Malware") = True Then
                    BloccaPlus.chkMalware.Checked = True
                Else
                    BloccaPlus.chkMalware.Checked = False
                End If
                If motivoblocco.Contains("Scam") = True Then
                    BloccaPlus.chkScam.Checked = True
                Else
                    BloccaPlus.chkScam.Checked = False
                End If
                If motivoblocco.Contains("Spam") = True Then
                    BloccaPlus.chkSpam.Checked = True
                Else
                    BloccaPlus.chkSpam.Checked = False
                End If
                If motivoblocco.Contains("Tracking Cookies") = True Then
                    BloccaPlus.chkTCookies.Checked = True
                Else
                    BloccaPlus.chkTCookies.Checked = False
                End If

                ' MaxDate is raised before Value is assigned, because a DateTimePicker throws when
                ' Value falls outside MinDate and MaxDate.
                BloccaPlus.sltDate.MaxDate = DateTimePicker.MaximumDateTime
                ' The date string is converted to a Date with the current culture, which matches
                ' how BloccaSito and ImportaFileTxt formatted it.
                BloccaPlus.sltDate.Value = datablocco

                ' Case 0 leaves sltDate and txtNote unchanged, so they keep whatever the form held
                ' before.
                BloccaPlus.txtNote.Text = noteblocco

                BloccaPlus.ShowDialog()

        End Select

    End Sub

    'Carica il database di Zalvara
    Public Sub Carica_DatabaseZalvara()

        ' Fills Database_Zalvara.lstDatabaseZalvara from the password-protected database, opened
        ' with the password in the connection string.
        Dim SQLiteConnectionDB As SQLiteConnection = New SQLiteConnection()
        SQLiteConnectionDB.ConnectionString = "Data Source=" & System.Environment.GetFolderPath( _
        Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\zalvara_database.db3;Password=YOUR_DATABASE_PASSWORD;"
        SQLiteConnectionDB.Open()
        Dim SQLiteCommandDB As SQLiteCommand
        SQLiteCommandDB = SQLiteConnectionDB.CreateCommand
        SQLiteCommandDB.CommandText = "SELECT * FROM Websites"
        Dim SQLiteDataReaderDB As SQLiteDataReader = SQLiteCommandDB.ExecuteReader

        Database_Zalvara.lstDatabaseZalvara.Items.Clear()
        ' The varPersonal counter is shared with Carica_Database, which also resets and counts
        ' with it.
        varPersonal = 0

        Do While SQLiteDataReaderDB.Read()
            Dim datiSito(4) As String
            datiSito(0) = SQLiteDataReaderDB.Item(0)
            datiSito(1) = SQLiteDataReaderDB.Item(1)
            ' Four known status values are translated to localized labels. Any other text is shown
            ' as stored.
            If datiSito(1) = "lock" Then
                datiSito(1) = varStatoBloccato
            ElseIf datiSito(1) = "unlock" Then
                datiSito(1) = varStatoSbloccato
            ElseIf datiSito(1) = "inactive" Then
                datiSito(1) = varStatoInattivo
            ElseIf datiSito(1) = "dead" Then
                datiSito(1) = varStatoChiuso
            End If
            datiSito(2) = SQLiteDataReaderDB.Item(2)
            datiSito(3) = SQLiteDataReaderDB.Item(3)
            Dim rigaSito = New ListViewItem(datiSito)
            Database_Zalvara.lstDatabaseZalvara.Items.Add(rigaSito)
            varPersonal += 1
        Loop

        SQLiteDataReaderDB.Close()
        SQLiteCommandDB.Dispose()
        SQLiteConnectionDB.Close()

        ' coloriDatabase runs only after all rows have been added.
        Database_Zalvara.coloriDatabase()

    End Sub

    'Funzione che aggiorna il database di Zalvara
    Public Sub Aggiorna_DatabaseZalvara()

        ' Any update.db3 left over from an earlier run is deleted before a new download.
        If My.Computer.FileSystem.FileExists(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\update.db3") Then
            My.Computer.FileSystem.DeleteFile(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\update.db3", Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently, Microsoft.VisualBasic.FileIO.UICancelOption.DoNothing)
        End If

        Try
            ' Ping waits up to 1000 ms. A failed ping shows varNoConnection, and an exception,
            ' such as an unresolvable name, reaches the outer Catch, which shows the same message.
            If My.Computer.Network.Ping("www.zalvara.example", 1000) Then
                Dim versioneServer As Integer = 0
                Dim myWebRequest As Net.HttpWebRequest = DirectCast(Net.WebRequest.Create("http://www.zalvara.example/database/sitelocker/signature/versione.txt"), System.Net.HttpWebRequest)
                Dim myWebResponse As Net.HttpWebResponse = DirectCast(myWebRequest.GetResponse, System.Net.HttpWebResponse)
                Using sReader As New System.IO.StreamReader(myWebResponse.GetResponseStream)
                    ' The response text is converted to Integer. Text that is not a number throws,
                    ' and the outer Catch reports it as varNoConnection.
                    versioneServer = sReader.ReadToEnd()
                End Using

                ' The server version is compared with the registry value. With a server version of
                ' 5 and a stored 4, for example, file "5.s3db" is downloaded. Equal versions show
                ' varNoUpdates.
                If versioneServer > My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Zalvara\SiteLocker", "ZalvaraDatabaseVersion", "0") Then

                    ' No credentials are passed and no progress UI is shown. The timeout is 1000
                    ' ms, and True lets the download overwrite update.db3.
                    My.Computer.Network.DownloadFile("http://www.zalvara.example/database/sitelocker/signature/" & versioneServer & ".s3db", System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\update.db3", "", "", False, 1000, True, Microsoft.VisualBasic.FileIO.UICancelOption.DoNothing)

                    Dim SQLiteConnectionUpdate As SQLiteConnection = New SQLiteConnection()
                    Dim SQLiteConnectionW As SQLiteConnection = New SQLiteConnection()
                    Dim SQLiteCommandUpdate As SQLiteCommand
                    Dim SQLiteCommandX As New SQLiteCommand
                    SQLiteConnectionUpdate.ConnectionString = "Data Source=" & System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\update.db3;"
                    SQLiteConnectionUpdate.Open()
                    SQLiteCommandUpdate = SQLiteConnectionUpdate.CreateCommand
                    SQLiteCommandUpdate.CommandText = "SELECT * FROM Websites"
                    Dim SQLiteDataReaderUpdate As SQLiteDataReader = SQLiteCommandUpdate.ExecuteReader

                    ' Each row of the downloaded table is inserted only if its Name is not already
                    ' in the local list. Existing names keep their current Status, Reason and
                    ' Date.
                    Do While SQLiteDataReaderUpdate.Read()
                        Dim datiSito(3) As String
                        datiSito(0) = SQLiteDataReaderUpdate.Item(0)
                        datiSito(1) = SQLiteDataReaderUpdate.Item(1)
                        datiSito(2) = SQLiteDataReaderUpdate.Item(2)
                        datiSito(3) = SQLiteDataReaderUpdate.Item(3)
                        Try
                            SQLiteConnectionW.ConnectionString = "Data Source=" & System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\zalvara_database.db3;Password=YOUR_DATABASE_PASSWORD;"
                            SQLiteConnectionW.Open()
                            SQLiteCommandX = SQLiteConnectionW.CreateCommand
                            SQLiteCommandX.CommandText = "SELECT * FROM Websites WHERE Name =@Name"
                            SQLiteCommandX.Parameters.AddWithValue("@Name", datiSito(0))
                            ' ExecuteScalar returns Nothing when the query finds no row, so 0
                            ' means the name is new.
                            Dim Risultato As Integer = If(SQLiteCommandX.ExecuteScalar() Is Nothing, 0, 1)
                            If Risultato = 0 Then

                                ' The insert uses the connection that is already open, and the new
                                ' name is then added to the hosts file.
                                Dim SQLiteCommandY As SQLiteCommand = SQLiteConnectionW.CreateCommand
                                SQLiteCommandY.CommandText = "INSERT INTO Websites (Name, Status, Reason, Date) VALUES (@Name, @Status, @Reason, @Date)"
                                SQLiteCommandY.Parameters.AddWithValue("@Name", datiSito(0))
                                SQLiteCommandY.Parameters.AddWithValue("@Status", datiSito(1))
                                SQLiteCommandY.Parameters.AddWithValue("@Reason", datiSito(2))
                                SQLiteCommandY.Parameters.AddWithValue("@Date", datiSito(3))
                                SQLiteCommandY.ExecuteNonQuery()
                                SQLiteCommandY.Dispose()

                                'Modifica il file Hosts
                                ModificaHosts(datiSito(0))

                            End If
                            ' The per-row connection is closed on both the success path and in the
                            ' Catch, so the next row can open it again.
                            SQLiteCommandX.Dispose()
                            SQLiteConnectionW.Close()
                        Catch ex As Exception
                            If ex.Message.Contains("UNIQUE constraint failed: Websites.Name") = True Then

                            Else
                                MessageBox.Show(ex.Message)
                            End If
                            SQLiteCommandX.Dispose()
                            SQLiteConnectionW.Close()
                        End Try
                    Loop

                    SQLiteDataReaderUpdate.Close()
                    SQLiteCommandUpdate.Dispose()
                    SQLiteConnectionUpdate.Close()

                    ' The new version is written only after the loop. Per-row errors are reported
                    ' inside the loop and do not prevent this write.
                    My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\Zalvara\SiteLocker", "ZalvaraDatabaseVersion", versioneServer)

                    ' The count is refreshed first so that the labels below show numeroOggetti for
                    ' the updated table.
                    ContaOggettiDatabase(2)

                    Database_Zalvara.lblDatabaseVersion.Text = varStatusDatabaseVersion & " " & My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Zalvara\SiteLocker", "ZalvaraDatabaseVersion", "0")

                    Database_Zalvara.lblSitiBloccati.Text = varStatusFilter & " " & numeroOggetti

                    SiteLocker.lblDatabase.Text = varStatusDatabase & " " & numeroOggetti

                Else
                    MessageBox.Show(varNoUpdates)
                End If

            Else
                MessageBox.Show(varNoConnection)
            End If
        Catch ex As Exception
            MessageBox.Show(varNoConnection)
        End Try

    End Sub

    'Funzione per la segnalazione del sito web
    Public Sub SegnalaZalvara(ByVal sitoweb As String, ByVal motivo As String, ByVal data As String, ByVal note As String)

        Dim parte1, parte2, contenuto As String
        Dim computername As String = My.Computer.Name
        Dim host As String = System.Net.Dns.GetHostName()
        Try
            ' GetMyIP returns the raw response body. Any failure there ends in the Catch below
            ' with varNoConnection.
            Dim ip As String = GetMyIP()

            ' The response is split at each '<'. Piece 5, minus its first 11 characters, is used
            ' as the address. A response with fewer than six pieces raises an exception, which
            ' ends in varNoConnection.
            Dim IPArray() As String = ip.Split(New Char() {"<"c})
            IPArray(3) = IPArray(3).Remove(0, 14)
            IPArray(5) = IPArray(5).Remove(0, 11)
            parte1 = "Nome Computer :" & computername & vbNewLine & _
            "Host Name: " & host & vbNewLine & _
            "Indirizzo IP: " & IPArray(5)
            parte2 = "Sito Web: " & sitoweb & vbNewLine & _
            "Motivo: " & motivo & vbNewLine & _
            "Data :" & data & vbNewLine & _
            "Note: " & note
            contenuto = parte1 & vbNewLine & vbNewLine &
            parte2

            ' UploadValues sends the three fields as a form POST. The thank-you message appears
            ' only if the upload returns without an exception.
            Using web As New System.Net.WebClient
                Dim values As New System.Collections.Specialized.NameValueCollection
                values.Add("email", "SiteLocker@zalvara.example")
                values.Add("subject", "SITE LOCKER: Sito Segnalato")
                values.Add("message", contenuto)
                web.UploadValues("http://www.zalvara.example/gestione/submit.php", "POST", values)
            End Using
            MessageBox.Show(varSubmitDone & vbCrLf & varNomeSitoWeb & ": " & sitoweb & vbCrLf & varMotivoSitoWeb & ": " & motivo, varSubmitThanks)
        Catch ex As Exception
            MessageBox.Show(varNoConnection)
        End Try

    End Sub

    'Funzione per l'indirizzo IP dell'utente
    Private Function GetMyIP() As String

        Dim myString As String = String.Empty
        ' Makes a plain GET request and returns the whole response body as a string. Errors are
        ' not caught here and pass to the caller.
        Dim myWebRequest As Net.HttpWebRequest = DirectCast(Net.WebRequest.Create("http://www.zalvara.example/other/user-info.php"), System.Net.HttpWebRequest)
        Dim myWebResponse As Net.HttpWebResponse = DirectCast(myWebRequest.GetResponse, System.Net.HttpWebResponse)
        Using sReader As New System.IO.StreamReader(myWebResponse.GetResponseStream)
            myString = sReader.ReadToEnd()
        End Using
        Return myString

    End Function

End Module
