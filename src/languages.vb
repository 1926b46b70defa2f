' Loads one localized XML file chosen by the "Language" registry value and copies its texts onto
' the captions of several forms and into public string fields that other code reads later. The
' public fields are Nothing until seleziona_lingua has run. That procedure resolves the language
' code to a file, falling back to English when the code cannot be resolved, and then looks up each
' caption by tag name. It finishes by filling the status labels with counts taken right after each
' ContaOggettiDatabase call.
Imports System.IO
Imports System.Xml
Imports System.Collections.ObjectModel

Module languages
    ''' <summary>
    ''' Translated message and status texts for use outside this module; seleziona_lingua assigns
    ''' each of them and must run first, or they stay Nothing.
    ''' </summary>
    Public varLinguaVisualizzata, varSecurityReason, varError, varNoUpdates, varNoConnection, varInList, varUnlocked, varNoList, varNoReason, varNoWebsite As String
    Public varCheckNewVersion, varNoNewVersion, varDownloadNewVersion, varSubmitThanks, varSubmitDone As String
    Public varNomeSitoWeb, varMotivoSitoWeb, varDatabaseOccupato, varStatusPersonal, varStatusDatabase, varStatusFilter, varStatusDatabaseVersion As String
    Public varSitoWebAutore, varStatoBloccato, varStatoSbloccato, varStatoInattivo, varStatoChiuso, varbtnBlocca, varbtnSblocca As String

    ''' <summary>
    ''' A known code (ita, eng, spa, fra, ger, por) maps to a fixed file and a hard-coded display
    ''' name; any other code is matched against file names in the lang folder.
    ''' </summary>
    Sub seleziona_lingua()
        ' "eng" is the default when the value is absent under the key, so a fresh install gets
        ' English without a scan of the folder.
        Dim registro As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Zalvara\SiteLocker", "Language", "eng")
        Dim langdoc As New XmlDocument
        Dim lang_files As ReadOnlyCollection(Of String)
        Dim lang_check As String

        'TRADUCE GLI ELEMENTI DEL FORM PRINCIPALE
        If registro = "ita" Then
            langdoc.Load(My.Application.Info.DirectoryPath & "\lang\ita.xml")
            varLinguaVisualizzata = "Italiano"
        ElseIf registro = "eng" Then
            langdoc.Load(My.Application.Info.DirectoryPath & "\lang\eng.xml")
            varLinguaVisualizzata = "English"
        ElseIf registro = "spa" Then
            langdoc.Load(My.Application.Info.DirectoryPath & "\lang\spa.xml")
            varLinguaVisualizzata = "Español"
        ElseIf registro = "fra" Then
            langdoc.Load(My.Application.Info.DirectoryPath & "\lang\fra.xml")
            varLinguaVisualizzata = "Français"
        ElseIf registro = "ger" Then
            langdoc.Load(My.Application.Info.DirectoryPath & "\lang\ger.xml")
            varLinguaVisualizzata = "Deutsch"
        ElseIf registro = "por" Then
            langdoc.Load(My.Application.Info.DirectoryPath & "\lang\por.xml")
            varLinguaVisualizzata = "Português"
        Else
            ' Only top-level *.xml files count; if there are none, no file is loaded into langdoc
            ' before the lookups below run.
            lang_files = My.Computer.FileSystem.GetFiles(My.Application.Info.DirectoryPath & "\lang", FileIO.SearchOption.SearchTopLevelOnly, "*.xml")
            If lang_files.Count > 0 Then
                Try
                    For i As Integer = 0 To lang_files.Count - 1
                        ' Each candidate is parsed before its name is compared, so a file that
                        ' fails to parse ends the loop in the Catch (English) even when a later
                        ' file would have matched.
                        langdoc.Load(lang_files(i))
                        ' The code is the three characters before ".xml": for
                        ' "C:\App\lang\tur.xml" the last 7 chars are "tur.xml", and removing 4
                        ' chars from index 3 leaves "tur". A name like "en.xml" yields "\en",
                        ' which never equals a code.
                        lang_check = lang_files(i).Remove(0, lang_files(i).Length - 7)
                        lang_check = lang_check.Remove(3, 4)
                        If registro = lang_check Then
                            langdoc.Load(lang_files(i))
                            ' For scanned languages the display name comes from the file's own
                            ' info_language element rather than a fixed string.
                            varLinguaVisualizzata = langdoc.GetElementsByTagName("info_language").Item(0).InnerText
                            Exit For
                        End If
                        ' No file carries the code: English, as in the Catch below.
                        If i = lang_files.Count - 1 Then Throw New FileNotFoundException(registro)
                    Next
                Catch ex As Exception
                    ' Any failure inside the loop lands here, including the deliberate
                    ' FileNotFoundException. The English file is then loaded unconditionally.
                    MessageBox.Show("Cannot load the language. English language will set as default", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    langdoc.Load(My.Application.Info.DirectoryPath & "\lang\eng.xml")
                    varLinguaVisualizzata = "English"
                End Try
            End If
        End If

        'MAIN
        SiteLocker.menu_file.Text = langdoc.GetElementsByTagName("menu_file").Item(0).InnerText
        ' Every lookup reads the first element with the tag. If a file lacks a tag, Item(0) gives
        ' Nothing and reading InnerText fails, so each language file needs all tags used below.
        SiteLocker.menu_database.Text = langdoc.GetElementsByTagName("menu_database").Item(0).InnerText
        SiteLocker.menu_exit.Text = langdoc.GetElementsByTagName("menu_exit").Item(0).InnerText
        SiteLocker.menu_website.Text = langdoc.GetElementsByTagName("menu_website").Item(0).InnerText
        SiteLocker.menu_forum.Text = langdoc.GetElementsByTagName("menu_forum").Item(0).InnerText
        SiteLocker.menu_info.Text = langdoc.GetElementsByTagName("menu_info").Item(0).InnerText
        SiteLocker.menu_opzioni.Text = langdoc.GetElementsByTagName("options_title").Item(0).InnerText

        SiteLocker.lblIndirizzoSitoWeb.Text = langdoc.GetElementsByTagName("text_websitelink").Item(0).InnerText
        SiteLocker.btnBlocca.Text = langdoc.GetElementsByTagName("button_lock").Item(0).InnerText
        ' The lock text is also stored in a field, so it stays available whatever the button
        ' currently shows.
        varbtnBlocca = langdoc.GetElementsByTagName("button_lock").Item(0).InnerText
        SiteLocker.btnBloccaAvanzato.Text = langdoc.GetElementsByTagName("button_lockplus").Item(0).InnerText
        SiteLocker.btnSblocca.Text = langdoc.GetElementsByTagName("button_unlock").Item(0).InnerText
        varbtnSblocca = langdoc.GetElementsByTagName("button_unlock").Item(0).InnerText
        SiteLocker.btnImporta.Text = langdoc.GetElementsByTagName("button_import").Item(0).InnerText
        SiteLocker.btnEsporta.Text = langdoc.GetElementsByTagName("button_export").Item(0).InnerText

        ' button_save is shared with the Opzioni form below.
        BloccaPlus.btnSave.Text = langdoc.GetElementsByTagName("button_save").Item(0).InnerText

        ' The context-menu unlock entry reuses the button_unlock text instead of a tag of its own.
        SiteLocker.CtxSblocca.Text = langdoc.GetElementsByTagName("button_unlock").Item(0).InnerText
        SiteLocker.CtxEdit.Text = langdoc.GetElementsByTagName("button_edit").Item(0).InnerText
        SiteLocker.CtxReport.Text = langdoc.GetElementsByTagName("button_report").Item(0).InnerText

        'VARIABILI
        varStatusFilter = langdoc.GetElementsByTagName("status_sites").Item(0).InnerText
        ' These status prefixes are joined later with a count, with a space between, at the end of
        ' this procedure.
        varStatusPersonal = langdoc.GetElementsByTagName("status_personal").Item(0).InnerText
        varStatusDatabase = langdoc.GetElementsByTagName("status_database").Item(0).InnerText
        varStatusDatabaseVersion = langdoc.GetElementsByTagName("status_databaseversion").Item(0).InnerText

        ' Dialog texts are only stored here and not shown; the code that raises each dialog reads
        ' the field.
        varError = langdoc.GetElementsByTagName("dialog_error").Item(0).InnerText
        varSecurityReason = langdoc.GetElementsByTagName("dialog_zalvara_lock").Item(0).InnerText
        varNoUpdates = langdoc.GetElementsByTagName("dialog_noupdates").Item(0).InnerText
        varNoConnection = langdoc.GetElementsByTagName("dialog_noconnect").Item(0).InnerText
        varInList = langdoc.GetElementsByTagName("dialog_inlist").Item(0).InnerText
        varUnlocked = langdoc.GetElementsByTagName("dialog_unlock").Item(0).InnerText
        varNoList = langdoc.GetElementsByTagName("dialog_nolist").Item(0).InnerText
        varNoWebsite = langdoc.GetElementsByTagName("dialog_nowebsite").Item(0).InnerText
        varNoReason = langdoc.GetElementsByTagName("dialog_noreason").Item(0).InnerText
        varSubmitDone = langdoc.GetElementsByTagName("dialog_submitdone").Item(0).InnerText
        varSubmitThanks = langdoc.GetElementsByTagName("dialog_thanks").Item(0).InnerText

        ' database_name and database_reason also title list columns and labels further down, so
        ' changing either tag changes all of those places.
        varNomeSitoWeb = langdoc.GetElementsByTagName("database_name").Item(0).InnerText
        varMotivoSitoWeb = langdoc.GetElementsByTagName("database_reason").Item(0).InnerText
        varDatabaseOccupato = langdoc.GetElementsByTagName("dialog_databaselocked").Item(0).InnerText

        'TRADUZIONE LISTVIEW
        SiteLocker.colName.Text = langdoc.GetElementsByTagName("database_name").Item(0).InnerText
        ' Column headers of the main list view; the Database_Zalvara form below gets a similar set
        ' plus database_verify.
        SiteLocker.colStatus.Text = langdoc.GetElementsByTagName("database_status").Item(0).InnerText
        SiteLocker.colReason.Text = langdoc.GetElementsByTagName("database_reason").Item(0).InnerText
        SiteLocker.colDate.Text = langdoc.GetElementsByTagName("database_date").Item(0).InnerText
        SiteLocker.colNote.Text = langdoc.GetElementsByTagName("database_notes").Item(0).InnerText

        'TRADUZIONE FORM INFORMAZIONI
        Info.lblTranslationName.Text = langdoc.GetElementsByTagName("info_language").Item(0).InnerText
        ' Info labels take translator metadata (language, author, translator) straight from the
        ' loaded file.
        Info.lblAutorName.Text = langdoc.GetElementsByTagName("info_author").Item(0).InnerText
        Info.lblTranslation.Text = langdoc.GetElementsByTagName("info_translation").Item(0).InnerText
        Info.lblAuthor.Text = langdoc.GetElementsByTagName("info_translator").Item(0).InnerText
        ' The new-version texts go into fields, not controls, for the version check to use.
        varSitoWebAutore = langdoc.GetElementsByTagName("info_website").Item(0).InnerText
        varCheckNewVersion = langdoc.GetElementsByTagName("dialog_checknewversion").Item(0).InnerText
        varNoNewVersion = langdoc.GetElementsByTagName("dialog_nonewversion").Item(0).InnerText
        varDownloadNewVersion = langdoc.GetElementsByTagName("dialog_newversion").Item(0).InnerText

        'TRADUZIONE FORM DATABASE
        Database_Zalvara.btnSblocca.Text = langdoc.GetElementsByTagName("button_unlock").Item(0).InnerText
        ' Only btnSblocca, btnAggiorna and the columns are captioned here; the four state words in
        ' the following fields serve as per-row status values.
        Database_Zalvara.btnAggiorna.Text = langdoc.GetElementsByTagName("button_update").Item(0).InnerText
        Database_Zalvara.colSite.Text = langdoc.GetElementsByTagName("database_name").Item(0).InnerText
        Database_Zalvara.colStatus.Text = langdoc.GetElementsByTagName("database_status").Item(0).InnerText
        Database_Zalvara.colReason.Text = langdoc.GetElementsByTagName("database_reason").Item(0).InnerText
        Database_Zalvara.colVerify.Text = langdoc.GetElementsByTagName("database_verify").Item(0).InnerText
        ' Lock, unlock, inactive and closed state names, stored for filling status cells.
        varStatoBloccato = langdoc.GetElementsByTagName("database_lock").Item(0).InnerText
        varStatoSbloccato = langdoc.GetElementsByTagName("database_unlock").Item(0).InnerText
        varStatoInattivo = langdoc.GetElementsByTagName("database_inactive").Item(0).InnerText
        varStatoChiuso = langdoc.GetElementsByTagName("database_closed").Item(0).InnerText

        'TRADUZIONE FORM BLOCCO AVANZATO
        BloccaPlus.Text = langdoc.GetElementsByTagName("button_lockplus").Item(0).InnerText
        ' Column titles are reused as field labels by appending a colon, e.g. "Reason" becomes
        ' "Reason:".
        BloccaPlus.lblWebsite.Text = langdoc.GetElementsByTagName("database_name").Item(0).InnerText & ":"
        BloccaPlus.lblMotivo.Text = langdoc.GetElementsByTagName("database_reason").Item(0).InnerText & ":"
        BloccaPlus.lblData.Text = langdoc.GetElementsByTagName("database_date").Item(0).InnerText & ":"
        BloccaPlus.lblNote.Text = langdoc.GetElementsByTagName("database_notes").Item(0).InnerText & ":"
        BloccaPlus.btnReport.Text = langdoc.GetElementsByTagName("button_report").Item(0).InnerText


        'TRADUZIONE FORM OPZIONI
        Opzioni.Text = langdoc.GetElementsByTagName("options_title").Item(0).InnerText
        ' options_title serves as both the window caption here and the menu_opzioni entry above.
        Opzioni.btnSave.Text = langdoc.GetElementsByTagName("button_save").Item(0).InnerText
        Opzioni.grpLingua.Text = langdoc.GetElementsByTagName("options_language").Item(0).InnerText


        ' The count labels are built last, after varStatusFilter, varStatusPersonal and
        ' varStatusDatabase have been assigned above.
        SiteLocker.lblSitiBloccati.Text = varStatusFilter
        ' numeroOggetti is read right after each ContaOggettiDatabase call, with argument 1 for
        ' the personal label and 2 for the database label. Keep each call directly before its
        ' label so each label shows the count for its own argument.
        ContaOggettiDatabase(1)
        SiteLocker.lblFiltroPersonale.Text = varStatusPersonal & " " & numeroOggetti
        ContaOggettiDatabase(2)
        SiteLocker.lblDatabase.Text = varStatusDatabase & " " & numeroOggetti

    End Sub

End Module
