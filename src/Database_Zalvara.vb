' A form lists website entries stored in an SQLite database and lets the user switch the selected
' entry between locked and unlocked. The toggle reads the status shown in column 1 and maps it to
' a stored status word. It writes the row back by name, passes the site name to operazioni for the
' hosts file, and reloads the list. Selecting a row restyles the toggle button to match that row's
' status. Clicking a column header sorts by that column, alternating ascending and descending
' through the two comparer classes. On load the form fills the list, shows a count and a database
' version, and picks a banner whose click opens its page.
Imports System.Environment
Imports System.IO
Imports System.Threading
Imports System.Data.SQLite
Public Class Database_Zalvara

    ''' <summary>
    ''' True when the last sort on varUltimaColonna was ascending, so the next click on that same
    ''' column sorts descending.
    ''' </summary>
    Dim varColonnaOrdinata As Boolean = False
    ''' <summary>
    ''' The column sorted last: a click on another column starts again from ascending order.
    ''' </summary>
    Dim varUltimaColonna As Integer
    ''' <summary>
    ''' Example: a row showing the localized locked label is relabelled unlocked and stores
    ''' "unlock". Inactive and dead rows keep their text and store the same word. A status that
    ''' matches no case leaves varStato as initialised, and that value is still written.
    ''' </summary>
    Private Sub btnSblocca_Click(sender As System.Object, e As System.EventArgs) Handles btnSblocca.Click
        Try
            If lstDatabaseZalvara.SelectedItems.Count = 0 Then
                MessageBox.Show("Selezionare un sito da bloccare/sbloccare")
            Else

                Dim varStato As String = ""

                MessageBox.Show(lstDatabaseZalvara.SelectedItems(0).Text)
                MessageBox.Show(lstDatabaseZalvara.SelectedItems(0).SubItems(1).Text)

                ' Each case accepts both the localized label and the raw database word, since a
                ' row may show either form.
                Select Case lstDatabaseZalvara.SelectedItems(0).SubItems(1).Text
                    Case languages.varStatoBloccato, "lock"
                        varStato = "unlock"
                        lstDatabaseZalvara.SelectedItems(0).SubItems(1).Text = languages.varStatoSbloccato
                    Case languages.varStatoSbloccato, "unlock"
                        varStato = "lock"
                        lstDatabaseZalvara.SelectedItems(0).SubItems(1).Text = languages.varStatoBloccato
                    Case languages.varStatoInattivo, "inactive"
                        varStato = "inactive"
                    Case languages.varStatoChiuso, "dead"
                        varStato = "dead"
                End Select

                Dim dbConnection As New SQLiteConnection
                Dim dbCommand As New SQLiteCommand
                Try
                    ' The database file sits under the user's roaming application data folder.
                    dbConnection.ConnectionString = "Data Source=" & System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\zalvara_database.db3;Password=YOUR_DATABASE_PASSWORD;"
                    dbConnection.Open()

                    dbCommand = dbConnection.CreateCommand
                    ' The row is found by its current name. Reason and Date are rewritten from
                    ' columns 2 and 3 of the selected row, so those subitems must exist or the
                    ' outer Catch reports the error.
                    dbCommand.CommandText = "UPDATE Websites SET Name=@Name, " & "Status =@Status, " & "Reason=@Reason, " & "Date=@Date " & "WHERE Name=@OldName"
                    dbCommand.Parameters.AddWithValue("@Name", lstDatabaseZalvara.SelectedItems(0).Text)
                    dbCommand.Parameters.AddWithValue("@Status", varStato)
                    dbCommand.Parameters.AddWithValue("@Reason", lstDatabaseZalvara.SelectedItems(0).SubItems(2).Text)
                    dbCommand.Parameters.AddWithValue("@Date", lstDatabaseZalvara.SelectedItems(0).SubItems(3).Text)
                    dbCommand.Parameters.AddWithValue("@OldName", lstDatabaseZalvara.SelectedItems(0).Text)

                    dbCommand.ExecuteNonQuery()

                    dbCommand.Dispose()
                    dbConnection.Close()

                    'Aggiungo al file HOSTS il sito bloccato, rimuovo quello sbloccato
                    If varStato = "lock" Then
                        ' Only a new status of lock calls ModificaHosts; every other status,
                        ' including inactive and dead, calls RimuoviSitodaHosts.
                        operazioni.ModificaHosts(lstDatabaseZalvara.SelectedItems(0).Text)
                    Else
                        operazioni.RimuoviSitodaHosts(lstDatabaseZalvara.SelectedItems(0).Text)
                    End If


                Catch ex As Exception
                    ' Releasing the command and connection here as well means a failed open or
                    ' update still frees both before the message is shown.
                    dbCommand.Dispose()
                    dbConnection.Close()
                    MessageBox.Show(ex.Message)
                End Try

                ' Runs even when the update failed, because the inner Catch shows the message and
                ' goes on.
                operazioni.Carica_Database()

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        lstDatabaseZalvara.Focus()
    End Sub

    Private Sub Database_Zalvara_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        operazioni.Carica_DatabaseZalvara()

        ' lblSitiBloccati below shows costanti.numeroOggetti, which is read only after this call.
        operazioni.ContaOggettiDatabase(2)
        ' If the registry value is absent, GetValue returns the default "0", which is then shown
        ' as the version.
        lblDatabaseVersion.Text = languages.varStatusDatabaseVersion & " " & My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Zalvara\SiteLocker", "ZalvaraDatabaseVersion", "0")
        lblSitiBloccati.Text = languages.varStatusFilter & " " & costanti.numeroOggetti

        lstDatabaseZalvara.Focus()

        carica_banner()

    End Sub

    ''' <summary>
    ''' The database is refreshed first and the list reloaded second, so the list shows the
    ''' refreshed data.
    ''' </summary>
    Private Sub btnAggiorna_Click(sender As Object, e As EventArgs) Handles btnAggiorna.Click
        operazioni.Aggiorna_DatabaseZalvara()
        operazioni.Carica_DatabaseZalvara()
    End Sub


    ''' <summary>
    ''' Green with the unlock icon for locked rows, dark red with the lock icon for unlocked rows.
    ''' </summary>
    Private Sub lstDatabaseZalvara_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstDatabaseZalvara.SelectedIndexChanged

        Try
            ' FocusedItem is Nothing when the selection is cleared. The empty Catch absorbs that
            ' and leaves the button unchanged. Only localized labels match here, so any other
            ' status falls to Case Else and disables the button.
            Select Case lstDatabaseZalvara.FocusedItem.SubItems(1).Text
                Case languages.varStatoBloccato
                    btnSblocca.Enabled = True
                    btnSblocca.Text = languages.varbtnSblocca
                    btnSblocca.BackColor = Color.PaleGreen
                    btnSblocca.Image = My.Resources.icnUnlock
                Case languages.varStatoSbloccato
                    btnSblocca.Enabled = True
                    btnSblocca.Text = languages.varbtnBlocca
                    btnSblocca.BackColor = Color.DarkRed
                    btnSblocca.Image = My.Resources.icnLock
                Case Else
                    btnSblocca.BackColor = Color.DarkGray
                    btnSblocca.Enabled = False
                    btnSblocca.Text = ""
                    btnSblocca.Image = Nothing
            End Select

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Gives each unlocked row a bold, dark red status cell. UseItemStyleForSubItems must be False
    ''' first, or the subitem colour and font are ignored.
    ''' </summary>
    Sub coloriDatabase()

        For i As Integer = 0 To lstDatabaseZalvara.Items.Count - 1

            If lstDatabaseZalvara.Items(i).SubItems(1).Text = languages.varStatoSbloccato Then
                MessageBox.Show("Sbloccato")
                lstDatabaseZalvara.Items(i).UseItemStyleForSubItems = False
                lstDatabaseZalvara.Items(i).SubItems(1).ForeColor = Color.DarkRed
                lstDatabaseZalvara.Items(i).SubItems(1).Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
                lstDatabaseZalvara.Refresh()

            End If
        Next
    End Sub

    ''' <summary>
    ''' Example: the first click on column 2 sorts ascending and sets the flag. A second click on
    ''' column 2 sorts descending and clears it. A click on column 0 then resets the flag and sorts
    ''' ascending again.
    ''' </summary>
    Private Sub lstDatabaseZalvara_ColumnClick(sender As Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles lstDatabaseZalvara.ColumnClick
        lstDatabaseZalvara.ListViewItemSorter = New ListViewItemComparer(e.Column)
        If e.Column <> varUltimaColonna Then varColonnaOrdinata = False
        varUltimaColonna = e.Column

        'ordinamento ascendente
        If varColonnaOrdinata = False Then
            lstDatabaseZalvara.ListViewItemSorter = New ListViewItemComparer(e.Column)
            varColonnaOrdinata = True
        ElseIf varColonnaOrdinata = True Then
            'ordinamento discendente

            lstDatabaseZalvara.ListViewItemSorter = New ListViewItemComparerReverse(e.Column)
            varColonnaOrdinata = False

        End If
    End Sub

    ''' <summary>
    ''' Page opened by a banner click; carica_banner sets it, and it stays empty until a banner has
    ''' been chosen.
    ''' </summary>
    Dim paginabanner As String = ""
    Sub carica_banner()
        Dim elenco_picture() As String = {"1", "2", "1", "2", "1", "2", "1", "2", "1", "2", "1", "2", "1", "2"}
        Dim limite As Integer = elenco_picture.Length
        Dim rnd As Random = New Random()
        ' Next(1, limite) yields 1 to 13, so index 0 is never picked; seven of those indexes hold
        ' "2" and six hold "1".
        Dim numero As Integer = rnd.Next(1, limite)
        Dim sceltaBanner As String = elenco_picture(numero)


        If sceltaBanner = "1" Then
            ' The image is loaded from a banner folder beside the executable; if the file is
            ' missing, the Bitmap constructor throws.
            Dim picture As Bitmap = New Bitmap(Path.Combine(Application.StartupPath, "banner", "backup-restore-en.jpg"))
            paginabanner = "http://www.vendor.example/backup-restore.php"
            banner_Zalvara.Image = picture
        ElseIf sceltaBanner = "2" Then
            Dim picture1 As Bitmap = New Bitmap(Path.Combine(Application.StartupPath, "banner", "hekapad-en.jpg"))
            paginabanner = "http://www.vendor.example/notepad.php"
            banner_Zalvara.Image = picture1

        End If


    End Sub

    ''' <summary>
    ''' Starts paginabanner through the shell, which opens an http address in the default browser.
    ''' </summary>
    Private Sub banner_Zalvara_MouseClick(sender As Object, e As MouseEventArgs) Handles banner_Zalvara.MouseClick
        System.Diagnostics.Process.Start(paginabanner)
    End Sub
End Class
