' Loads the interface language named in the registry from an XML file in the lang folder beside
' the executable, then copies its strings onto form controls and into the public String fields of
' this module. Six built-in codes map straight to fixed files and hard-coded display names. Any
' other code is matched against the first three letters of each XML file name, and English is used
' if that fails. Each text is the first element carrying a given tag, named either as a literal or
' by an ErrorMessages method. The status labels are built last, from the loaded prefixes and
' SharedState.de.
Imports System.Collections.ObjectModel
Imports System.Xml

Module LanguageResources
#Region "Languages"
''' <summary>
''' One String per translated text that is kept beyond this method, filled by LoadLanguage.
''' LanguageName holds the display name of the language actually loaded, which is English after a
''' fallback.
''' </summary>
Public LanguageName, ZalvaraLockDialogText, ErrorDialogText, NoUpdatesDialogText, NoConnectionDialogText, InListDialogText, UnlockedDialogText, NotListedDialogText, NoReasonDialogText, NoWebsiteDialogText, ConfigValueTwelve, ConfigValueThirteen, ConfigValueFourteen, SubmitThanksDialogText, SubmitDoneDialogText, WebsiteNameText, ReasonText, DatabaseLockedDialogText, PersonalStatusText, DatabaseStatusText, SitesStatusText, DatabaseVersionStatusText, NodeText, LockedStatusText, UnlockedStatusText, InactiveStatusText, ClosedStatusText, LockButtonText, UnlockButtonText As String

    Public Sub LoadLanguage()

        'Language
        Dim languageCode As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Zalvara\SiteLocker", "Language", "eng")
        ' Stays empty until one of the branches below calls Load on it.
        Dim xmlDoc As New XmlDocument

            If languageCode = "ita" Then
                xmlDoc.Load(My.Application.Info.DirectoryPath & "\lang\ita.xml")
                LanguageName = "Italiano"
            ElseIf languageCode = "eng" Then
                xmlDoc.Load(My.Application.Info.DirectoryPath & "\lang\eng.xml")
                LanguageName = "English"
            ElseIf languageCode = "spa" Then
                xmlDoc.Load(My.Application.Info.DirectoryPath & "\lang\spa.xml")
                LanguageName = "Español"
            ElseIf languageCode = "fra" Then
                xmlDoc.Load(My.Application.Info.DirectoryPath & "\lang\fra.xml")
                LanguageName = "Français"
            ElseIf languageCode = "ger" Then
                xmlDoc.Load(My.Application.Info.DirectoryPath & "\lang\ger.xml")
                LanguageName = "Deutsch"
            ElseIf languageCode = "por" Then
                xmlDoc.Load(My.Application.Info.DirectoryPath & "\lang\por.xml")
                LanguageName = "Português"
            Else

                ' Lists only the top level of the lang folder. The built-in files such as eng.xml
                ' are included, so they take part in the scan as well.
                Dim languageFiles As ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(My.Application.Info.DirectoryPath & "\lang", FileIO.SearchOption.SearchTopLevelOnly, "*.xml")
            If languageFiles.Count > 0 Then

                'Try to read the custom language file
                Try
                ' Each file is loaded before its name is tested. A malformed XML file therefore
                ' aborts the whole scan into the Catch, even when it comes before the matching
                ' file.
                For index = 0 To languageFiles.Count - 1

                    xmlDoc.Load(languageFiles(index))
                    ' Keeps the last seven characters of the full path, then drops the four
                    ' characters from index 3. For example, ...\lang\deu.xml becomes deu.xml and
                    ' then deu. The code must therefore be exactly three letters and the extension
                    ' must be .xml.
                    Dim fileCode As String = languageFiles(index).Remove(0, languageFiles(index).Length - 7)
                    fileCode = fileCode.Remove(3, 4)

                    If languageCode = fileCode Then
                        xmlDoc.Load(languageFiles(index))
                        ' Custom files supply their own display name through the info_language
                        ' element, unlike the built-in codes, which hard-code it.
                        LanguageName = xmlDoc.GetElementsByTagName("info_language").Item(0).InnerText
                        Exit For
                    End If
                    ' No file carries the code: English, as in the Catch below.
                    If index = languageFiles.Count - 1 Then Throw New System.IO.FileNotFoundException(languageCode)

                Next
                Catch ex As Exception

                    ' Any exception during the scan lands here, from an unreadable XML file, a
                    ' short file name, a missing info_language tag or a code that no file carries.
                    ' The English file is then loaded instead.
                    MessageBox.Show("Cannot load the language. English language will set as default", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' This load is outside any Try, so a missing or unreadable eng.xml raises an
                    ' exception out of LoadLanguage.
                    xmlDoc.Load(My.Application.Info.DirectoryPath & "\lang\eng.xml")
                    LanguageName = "English"

                End Try

            End If
            End If


        'Main Dialog
        aq.__n8a8de823d5ed3e12746a62ef.Text = xmlDoc.GetElementsByTagName("menu_file").Item(0).InnerText
        ' From here on, every lookup takes Item(0) of the nodes with that tag. XmlNodeList.Item
        ' returns Nothing when no node has the tag, so each tag read below must exist in the
        ' loaded file, or reading InnerText throws.
        aq.__nbbf3f11cb5b43e700273a78d.Text = xmlDoc.GetElementsByTagName("menu_database").Item(0).InnerText
        aq.__n380918b946a526640a40df5d.Text = xmlDoc.GetElementsByTagName("menu_exit").Item(0).InnerText

        aq.__n5feceb66ffc86f38d952786c.Text = xmlDoc.GetElementsByTagName("menu_website").Item(0).InnerText
        aq.__nd4735e3a265e16eee03f5971.Text = xmlDoc.GetElementsByTagName("menu_forum").Item(0).InnerText
        aq.__n6b86b273ff34fce19d6b804e.Text = xmlDoc.GetElementsByTagName("menu_info").Item(0).InnerText

        aq.__nb6b0b94b1eeca3d159f819eb.Text = xmlDoc.GetElementsByTagName("options_title").Item(0).InnerText
        aq.__na15404e63ce3f42a39088771.Text = xmlDoc.GetElementsByTagName("text_websitelink").Item(0).InnerText
        aq.__n62b67e1f685b7fef51102005.Text = xmlDoc.GetElementsByTagName("button_lock").Item(0).InnerText
        ' The button_lock text is also kept in LockButtonText, alongside the control's Text.
        LockButtonText = xmlDoc.GetElementsByTagName("button_lock").Item(0).InnerText
        aq.__n3330e5ba53cb09ab97dd287a.Text = xmlDoc.GetElementsByTagName("button_lockplus").Item(0).InnerText
        aq.__nb4fe151e413445357b1c0935.Text = xmlDoc.GetElementsByTagName("button_unlock").Item(0).InnerText
        ' The button_unlock text goes to a second field as well, and again to another control
        ' further down.
        UnlockButtonText = xmlDoc.GetElementsByTagName("button_unlock").Item(0).InnerText
        aq.__n09fc96082d34c2dfc1295d92.Text = xmlDoc.GetElementsByTagName("button_import").Item(0).InnerText
        aq.__nbb7208bc9b5d7c04f1236a82.Text = xmlDoc.GetElementsByTagName("button_export").Item(0).InnerText

        ' SiteLockForm is reached here through its default instance, which is the same object that
        ' the My.Forms.SiteLockForm lines below address.
        SiteLockForm.SaveButton.Text = xmlDoc.GetElementsByTagName("button_save").Item(0).InnerText

        aq.__nee17b0047b7589b9069938d8.Text = xmlDoc.GetElementsByTagName("button_unlock").Item(0).InnerText
        aq.__ncdf652152e3cd5a51823e2e8.Text = xmlDoc.GetElementsByTagName("button_edit").Item(0).InnerText
        aq.__n6534cd9a60e19083c305bbc0.Text = xmlDoc.GetElementsByTagName("button_report").Item(0).InnerText

        SitesStatusText = xmlDoc.GetElementsByTagName("status_sites").Item(0).InnerText
        PersonalStatusText = xmlDoc.GetElementsByTagName("status_personal").Item(0).InnerText
        DatabaseStatusText = xmlDoc.GetElementsByTagName("status_database").Item(0).InnerText
        DatabaseVersionStatusText = xmlDoc.GetElementsByTagName("status_databaseversion").Item(0).InnerText
        ErrorDialogText = xmlDoc.GetElementsByTagName("dialog_error").Item(0).InnerText
        ZalvaraLockDialogText = xmlDoc.GetElementsByTagName("dialog_zalvara_lock").Item(0).InnerText

        '' Custom Text
        NoUpdatesDialogText = xmlDoc.GetElementsByTagName(ErrorMessages.la()).Item(0).InnerText
        ' These tag names come from ErrorMessages methods rather than literals, like the line
        ' above. The same method name always yields the tag used for the matching field elsewhere;
        ' lj, for example, feeds WebsiteNameText and several controls.
        NoConnectionDialogText = xmlDoc.GetElementsByTagName(ErrorMessages.lb()).Item(0).InnerText
        InListDialogText = xmlDoc.GetElementsByTagName(ErrorMessages.lc()).Item(0).InnerText
        UnlockedDialogText = xmlDoc.GetElementsByTagName(ErrorMessages.ld()).Item(0).InnerText
        NotListedDialogText = xmlDoc.GetElementsByTagName(ErrorMessages.le()).Item(0).InnerText
        NoWebsiteDialogText = xmlDoc.GetElementsByTagName(ErrorMessages.lf()).Item(0).InnerText
        NoReasonDialogText = xmlDoc.GetElementsByTagName(ErrorMessages.lg()).Item(0).InnerText
        SubmitDoneDialogText = xmlDoc.GetElementsByTagName(ErrorMessages.lh()).Item(0).InnerText
        SubmitThanksDialogText = xmlDoc.GetElementsByTagName(ErrorMessages.li()).Item(0).InnerText
        WebsiteNameText = xmlDoc.GetElementsByTagName(ErrorMessages.lj()).Item(0).InnerText
        ReasonText = xmlDoc.GetElementsByTagName(ErrorMessages.lk()).Item(0).InnerText
        DatabaseLockedDialogText = xmlDoc.GetElementsByTagName(ErrorMessages.ll()).Item(0).InnerText
        My.Forms.aq.__nef2d127de37b942baad06145.Text = xmlDoc.GetElementsByTagName(ErrorMessages.lj()).Item(0).InnerText
        My.Forms.aq.__ne7f6c011776e8db7cd330b54.Text = xmlDoc.GetElementsByTagName(ErrorMessages.lm()).Item(0).InnerText
        My.Forms.aq.__n7902699be42c8a8e46fbbb45.Text = xmlDoc.GetElementsByTagName(ErrorMessages.lk()).Item(0).InnerText
        My.Forms.aq.__n2c624232cdd221771294dfbb.Text = xmlDoc.GetElementsByTagName(ErrorMessages.ln()).Item(0).InnerText
        My.Forms.aq.__n19581e27de7ced00ff1ce50b.Text = xmlDoc.GetElementsByTagName(ErrorMessages.lo()).Item(0).InnerText
        My.Forms.ao.__ndabd3aff769f07eb2965401e.Text = xmlDoc.GetElementsByTagName(ErrorMessages.lp()).Item(0).InnerText
        My.Forms.ao.__nb4fe151e413445357b1c0935.Text = xmlDoc.GetElementsByTagName(ErrorMessages.lq()).Item(0).InnerText
        My.Forms.ao.__ncbe5cfdf7c2118a9c3d78ef1.Text = xmlDoc.GetElementsByTagName(ErrorMessages.lr()).Item(0).InnerText
        My.Forms.ao.__n62b67e1f685b7fef51102005.Text = xmlDoc.GetElementsByTagName(ErrorMessages.ls()).Item(0).InnerText
        ' Only the first node of this list is used. It is held in a variable rather than read
        ' inline like the others.
        Dim customTextNodes As XmlNodeList = xmlDoc.GetElementsByTagName(ErrorMessages.lt())
        NodeText = customTextNodes.Item(0).InnerText
        ConfigValueTwelve = xmlDoc.GetElementsByTagName(ErrorMessages.lu()).Item(0).InnerText
        ConfigValueThirteen = xmlDoc.GetElementsByTagName(ErrorMessages.lv()).Item(0).InnerText
        ConfigValueFourteen = xmlDoc.GetElementsByTagName(ErrorMessages.lw()).Item(0).InnerText

        ' Several tags read earlier (lj, lm, lk) are read again here for the controls of this
        ' form, so one translation drives matching labels on different forms.
        My.Forms.an.__ncbe5cfdf7c2118a9c3d78ef1.Text = xmlDoc.GetElementsByTagName(ErrorMessages.lx()).Item(0).InnerText
        My.Forms.an.__ndabd3aff769f07eb2965401e.Text = xmlDoc.GetElementsByTagName(ErrorMessages.ly()).Item(0).InnerText
        My.Forms.an.__nb4fe151e413445357b1c0935.Text = xmlDoc.GetElementsByTagName(ErrorMessages.lj()).Item(0).InnerText
        My.Forms.an.__n09fc96082d34c2dfc1295d92.Text = xmlDoc.GetElementsByTagName(ErrorMessages.lm()).Item(0).InnerText
        My.Forms.an.__nbb7208bc9b5d7c04f1236a82.Text = xmlDoc.GetElementsByTagName(ErrorMessages.lk()).Item(0).InnerText
        My.Forms.an.__nbbf3f11cb5b43e700273a78d.Text = xmlDoc.GetElementsByTagName(ErrorMessages.lz()).Item(0).InnerText
        ' Four status words held for later use, read by the same first-element rule.
        LockedStatusText = xmlDoc.GetElementsByTagName(ErrorMessages.ma()).Item(0).InnerText
        UnlockedStatusText = xmlDoc.GetElementsByTagName(ErrorMessages.mb()).Item(0).InnerText
        InactiveStatusText = xmlDoc.GetElementsByTagName(ErrorMessages.mc()).Item(0).InnerText
        ClosedStatusText = xmlDoc.GetElementsByTagName(ErrorMessages.md()).Item(0).InnerText

        'Add Site
        My.Forms.SiteLockForm.Text = xmlDoc.GetElementsByTagName(ErrorMessages.me()).Item(0).InnerText
        ' The same lj tag as WebsiteNameText, with a colon added for use as a field label.
        My.Forms.SiteLockForm.WebsiteLabel.Text = xmlDoc.GetElementsByTagName(ErrorMessages.lj()).Item(0).InnerText & ":"
        ' Field labels on the add-site form get a trailing colon appended. Button and form
        ' captions are used as they stand.
        My.Forms.SiteLockForm.ReasonLabel.Text = xmlDoc.GetElementsByTagName("database_reason").Item(0).InnerText & ":"
        My.Forms.SiteLockForm.DateLabel.Text = xmlDoc.GetElementsByTagName("database_date").Item(0).InnerText & ":"
        My.Forms.SiteLockForm.NoteLabel.Text = xmlDoc.GetElementsByTagName("database_notes").Item(0).InnerText & ":"
        My.Forms.SiteLockForm.ReportButton.Text = xmlDoc.GetElementsByTagName("button_report").Item(0).InnerText

        ' The options_title tag also sets a control on aq above, so the window caption and that
        ' control share one translation.
        My.Forms.ap.Text = xmlDoc.GetElementsByTagName("options_title").Item(0).InnerText
        My.Forms.ap.__n8a8de823d5ed3e12746a62ef.Text = xmlDoc.GetElementsByTagName("button_save").Item(0).InnerText
        My.Forms.ap.__n41b805ea7ac014e23556e98b.Text = xmlDoc.GetElementsByTagName("options_language").Item(0).InnerText

        ' The sites label shows only the prefix text. The two labels below append a value.
        aq.__n6b161a4056ace4511def9dd1.Text = SitesStatusText

        ' SharedState.de is read straight after ReadWebsiteCount(1), and again after
        ' ReadWebsiteCount(2). Each label is its prefix, a space and that value, so each label
        ' must stay right after its call.
        WebsiteLocker.ReadWebsiteCount(1)
        aq.__nba335ee862630ee1ea84607c.Text = PersonalStatusText & " " & SharedState.de
        WebsiteLocker.ReadWebsiteCount(2)
        aq.__nbf2a45fe7d9924519a1f82d8.Text = DatabaseStatusText & " " & SharedState.de

    End Sub
#End Region

End Module
