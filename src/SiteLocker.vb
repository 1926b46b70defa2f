''' <summary>
''' Main window of the site blocker. It forwards nearly every button and menu action to the
''' operazioni module and opens the other forms as modal dialogs. On load it runs a fixed sequence:
''' check that the database exists, load the language, load the database, then count entries for the
''' status label. The form switches between a collapsed height of 210 and an expanded height of 400.
''' Two fields keep ListView column-sort state between clicks, and a right-click selection in the
''' list opens the CtxDatabase context menu.
''' </summary>
Public Class SiteLocker

    ' Varibile utilizzata per la logica di ordinamento colonne in ListView
    Dim varColonnaOrdinata As Boolean = False
    ' Ultima colonna ordinata: un clic su un'altra colonna riparte dall'ordine ascendente
    Dim varUltimaColonna As Integer

    ''' <summary>
    ''' The status label comes last in this sequence, after the language and database steps, because
    ''' its text combines a language string with the object count.
    ''' </summary>
    Private Sub SiteLocker_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Imposta altezza e titolo
        Me.Height = 210
        Me.Text = "Zalvara SiteLocker " & software_version

        ' Verifica l'esistenza del Database
        operazioni.Database_Esistenti()

        ' Carica il file di lingua
        languages.seleziona_lingua()

        ' Carica il Database
        operazioni.Carica_Database()

        ' Conteggio oggetti
        ' The count is read back from costanti.numeroOggetti, so the label can only be set after
        ' this call.
        operazioni.ContaOggettiDatabase(2)
        lblDatabase.Text = languages.varStatusDatabase & " " & costanti.numeroOggetti

    End Sub

    ''' <summary>
    ''' Only an exact height of 210 counts as collapsed; any other height, including one the user
    ''' dragged to such as 300, collapses back to 210. Both branches swap the toggle icon and return
    ''' focus to the site text box.
    ''' </summary>
    Private Sub btnSizeForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSizeForm.Click

        ' Controllo per adattare la dimensione della form.
        If Me.Height = 210 Then
            Me.Height = 400
            btnSizeForm.Image = My.Resources.Resources.icnLess
            txtWebSite.Focus()
        Else
            Me.Height = 210
            btnSizeForm.Image = My.Resources.Resources.icnMore
            txtWebSite.Focus()
        End If

    End Sub
    ''' <summary>
    ''' The save indicator in the status strip is hidden once the block has been handed to
    ''' operazioni.
    ''' </summary>
    Private Sub btnBlocca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBlocca.Click
        operazioni.BloccaSito()
        stsSaveIcon.Visible = False
    End Sub

    Private Sub btnSblocca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSblocca.Click
        operazioni.SbloccaSito()
    End Sub

    Private Sub menu_info_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menu_info.Click
        My.Forms.Info.ShowDialog()
    End Sub

    Private Sub menu_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menu_exit.Click
        Application.Exit()
    End Sub

    Private Sub menu_website_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menu_website.Click
        Process.Start("http://www.zalvara.example")
    End Sub

    Private Sub menu_forum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menu_forum.Click
        Process.Start("http://www.zalvara.example/forum/viewforum.php?f=10")
    End Sub

    Private Sub btnEsporta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEsporta.Click
        operazioni.EsportaDatabase()
    End Sub

    Private Sub btnImporta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImporta.Click
        operazioni.ImportaDatabase()
    End Sub

    Private Sub menu_database_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menu_database.Click
        My.Forms.Database_Zalvara.ShowDialog()
    End Sub

    Private Sub CtxSblocca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtxSblocca.Click
        operazioni.SbloccaSito()
    End Sub

    Private Sub btnBloccaAvanzato_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBloccaAvanzato.Click
        ' Mode 0 with four empty strings opens ModificaoCrea for a new entry with no prefilled
        ' fields.
        operazioni.ModificaoCrea(0, "", "", "", "")
    End Sub

    Private Sub CtxEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtxEdit.Click
        ' Mode 1 passes the focused row's text and sub-items 2, 3 and 4; sub-item 1 is not passed.
        operazioni.ModificaoCrea(1, lstElencoSiti.FocusedItem.Text, lstElencoSiti.FocusedItem.SubItems(2).Text, lstElencoSiti.FocusedItem.SubItems(3).Text, lstElencoSiti.FocusedItem.SubItems(4).Text)
    End Sub

    ''' <summary>
    ''' SelectedIndexChanged also fires when the selection is cleared, and SelectedItems.Item(0)
    ''' then throws; the outer Try swallows this, so the text box keeps its last value.
    ''' </summary>
    Private Sub lstElencoSiti_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstElencoSiti.SelectedIndexChanged
        Try
            txtWebSite.Text = lstElencoSiti.SelectedItems.Item(0).Text
            ' The context menu opens only when a row is selected with the right button held.
            If Control.MouseButtons = MouseButtons.Right Then
                Try
                    If lstElencoSiti.SelectedItems.Count > 0 Then
                        CtxDatabase.Show(Control.MousePosition, ToolStripDropDownDirection.Default)
                    End If
                Catch ex As Exception

                End Try
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub CtxReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtxReport.Click
        ' Sends the same row fields as the edit command: the item text and sub-items 2 to 4.
        operazioni.SegnalaZalvara(lstElencoSiti.FocusedItem.Text, lstElencoSiti.FocusedItem.SubItems(2).Text, lstElencoSiti.FocusedItem.SubItems(3).Text, lstElencoSiti.FocusedItem.SubItems(4).Text)
    End Sub

    Private Sub lstElencoSiti_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstElencoSiti.ColumnClick
        lstElencoSiti.ListViewItemSorter = New ListViewItemComparer(e.Column)

        ' Each click on the same column flips between ascending and reverse order; a click on
        ' another column starts again from ascending order.
        If e.Column <> varUltimaColonna Then varColonnaOrdinata = False
        varUltimaColonna = e.Column
        ' Example: first click on column 2 sets an ascending sort and the flag to True, a second
        ' click sets a reverse sort and the flag to False, then a click on column 3 resets the
        ' flag and sorts ascending. varUltimaColonna starts at 0, so a first click on column 0 is
        ' also ascending.
        If varColonnaOrdinata = False Then
            lstElencoSiti.ListViewItemSorter = New ListViewItemComparer(e.Column)
            varColonnaOrdinata = True
        ElseIf varColonnaOrdinata = True Then
            lstElencoSiti.ListViewItemSorter = New ListViewItemComparerReverse(e.Column)
            varColonnaOrdinata = False
        End If
    End Sub

    Private Sub menu_opzioni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menu_opzioni.Click
        My.Forms.Opzioni.ShowDialog()
    End Sub
End Class
