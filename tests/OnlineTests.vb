Imports System.IO
Imports System.Data.SQLite
Imports System.Net
Imports System.Reflection
Imports Microsoft.Win32
Imports NUnit.Framework
Imports SiteLocker.My
Imports SiteLocker

''' <summary>
''' The jobs that talk to www.zalvara.example and www.vendor.example, served by the stand-in in
''' stubs/ZalvaraServer (both names point at this machine in /etc/hosts).
''' </summary>
<TestFixture> Public Class OnlineTests

    Private Const Key As String = "HKEY_LOCAL_MACHINE\Software\Zalvara\SiteLocker"
    Private Server As HttpListener
    ''' <summary>
    ''' A fresh temporary folder for each fixture run; Start creates its signature, releases and
    ''' reports subfolders, and tests delete a subfolder to make the server answer 500, then
    ''' recreate it.
    ''' </summary>
    Private ServerFolder As String
    Private Main As Global.SiteLocker.SiteLocker

    ''' <summary>
    ''' Start listens on its default prefix, port 80 on every host name, and serves on a background
    ''' thread, so this call returns at once.
    ''' </summary>
    <OneTimeSetUp> Public Sub StartServer()
        ServerFolder = Path.Combine(Path.GetTempPath(), "zalvara-server-" & Guid.NewGuid().ToString("N"))
        Server = ZalvaraServer.ZalvaraServer.Start(ServerFolder)
    End Sub

    ''' <summary>
    ''' Closing the listener makes the pending GetContext throw, which ends the server's loop.
    ''' </summary>
    <OneTimeTearDown> Public Sub StopServer()
        Server.Close()
    End Sub

    ''' <summary>
    ''' Each test starts with the main window shown, so its buttons and menus act on a live form.
    ''' </summary>
    <SetUp> Public Sub ShowMainWindow()
        Main = MyProject.Forms.SiteLocker
        Main.Show()
    End Sub

    ''' <summary>
    ''' Points at the signature database file kept in the same folder as the personal database, so
    ''' the tests can read what an update merged.
    ''' </summary>
    Private Shared Function ZalvaraConnection() As String
        Return "Data Source=" & Path.Combine(Path.GetDirectoryName(Setup.PersonalDatabase()), "zalvara_database.db3") & ";Password=YOUR_DATABASE_PASSWORD;"
    End Function

    ''' <summary>
    ''' Returns an open connection; each caller owns it and disposes it with Using.
    ''' </summary>
    Private Shared Function ZalvaraDatabase() As SQLiteConnection
        Dim connection As New SQLiteConnection(ZalvaraConnection())
        connection.Open()
        Return connection
    End Function

    ''' <summary>
    ''' Reads a site's Status from the signature database through a parameterised query.
    ''' </summary>
    Private Shared Function ZalvaraStatus(site As String) As String
        Using connection As SQLiteConnection = ZalvaraDatabase()
            Dim command As SQLiteCommand = connection.CreateCommand()
            command.CommandText = "SELECT Status FROM Websites WHERE Name=@Name"
            command.Parameters.AddWithValue("@Name", site)
            Return CStr(command.ExecuteScalar())
        End Using
    End Function

    ''' <summary>
    ''' Orders report files by their number, not by name, so 10.txt counts as later than 9.txt; the
    ''' server names each report one past the current file count, so the highest number is the
    ''' newest.
    ''' </summary>
    Private Function LastReport() As String
        Return File.ReadAllText(Directory.GetFiles(Path.Combine(ServerFolder, "reports")).OrderBy(Function(f) CInt(Path.GetFileNameWithoutExtension(f))).Last())
    End Function

    <Test> Public Sub Update_MergesANewerSignature_ThenFindsNothingNewer_ThenCannotReachTheServer()
        ' Puts signature 7 on the server, with two sites of opposite status; the server answers
        ' its signature version as the highest file number, here 7.
        Setup.Execute("Data Source=" & Path.Combine(ServerFolder, "signature", "7.s3db"),
                      "CREATE TABLE Websites(Name TEXT UNIQUE, Status TEXT, Reason TEXT, Date TEXT);" &
                      "INSERT INTO Websites VALUES (@p0, 'lock', 'Malware', '12/01/2026'), (@p1, 'unlock', 'Spam', '12/02/2026')",
                      "merged-lock.example", "merged-unlock.example")
        ' Version 6 makes 7 newer, so the first update merges; after it the registry holds 7 and
        ' the second update finds nothing newer.
        Registry.SetValue(Key, "ZalvaraDatabaseVersion", "6")
        Dim shown As New List(Of String)
        Dim update As New WhenShown(MyProject.Forms.Database_Zalvara,
                                    Sub(f)
                                        Dim window As Database_Zalvara = CType(f, Database_Zalvara)
                                        ' Stored as "True" or "False" because shown holds only
                                        ' strings; the first assertion after the dialog closes
                                        ' checks it.
                                        shown.Add(CStr(window.banner_Zalvara.Image IsNot Nothing))
                                        window.btnAggiorna.PerformClick()
                                        ' One entry per row, the name followed by its status
                                        ' column, which the assertions compare with the translated
                                        ' lock and unlock words.
                                        shown.AddRange(window.lstDatabaseZalvara.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(1).Text))
                                        shown.Add(window.lblDatabaseVersion.Text)
                                        shown.Add(window.lblSitiBloccati.Text)
                                        window.btnAggiorna.PerformClick()
                                        ' Without its signature folder the stand-in answers 500.
                                        Directory.Delete(Path.Combine(ServerFolder, "signature"), True)
                                        Try
                                            ' The expected outcome is a "cannot connect" box,
                                            ' which MessageBoxes closes; the Catch only records an
                                            ' exception that escapes the click, so the action
                                            ' still goes on to close the window.
                                            window.btnAggiorna.PerformClick()
                                        Catch ex As Exception
                                            shown.Add(ex.Message)
                                        End Try
                                        ' Recreated before the window closes, so later tests in
                                        ' the fixture find the folder.
                                        Directory.CreateDirectory(Path.Combine(ServerFolder, "signature"))
                                        window.Close()
                                    End Sub)
        ' Total rows after the merge, compared with the site counts shown in the dialog and in the
        ' main window.
        Dim count As Integer
        Using boxes As New MessageBoxes
            ' Opens the dialog modally; this returns only after the action has closed it, while
            ' the MessageBoxes timer closes each box the three clicks raise.
            Main.menu_database.PerformClick()
            Using connection As SQLiteConnection = ZalvaraDatabase()
                Dim command As SQLiteCommand = connection.CreateCommand()
                command.CommandText = "SELECT COUNT(*) FROM Websites"
                count = CInt(command.ExecuteScalar())
            End Using
            CollectionAssert.Contains(boxes.Texts, StartTests.English("dialog_noupdates"))
            CollectionAssert.Contains(boxes.Texts, StartTests.English("dialog_noconnect"))
        End Using

        Assert.AreEqual("True", shown(0))
        ' Subset checks, because shown also holds the banner flag, the two labels and any other
        ' rows of the database.
        CollectionAssert.IsSubsetOf({"merged-lock.example " & StartTests.English("database_lock"), "merged-unlock.example " & StartTests.English("database_unlock")}, shown)
        CollectionAssert.IsSubsetOf({StartTests.English("status_databaseversion") & " 7", StartTests.English("status_sites") & " " & count}, shown)
        Assert.AreEqual("lock", ZalvaraStatus("merged-lock.example"))
        Assert.AreEqual("7", CStr(Registry.GetValue(Key, "ZalvaraDatabaseVersion", Nothing)))
        Assert.AreEqual(StartTests.English("status_database") & " " & count, Main.lblDatabase.Text)
        ' Both merged sites are expected in the hosts file, the one with unlock status included.
        Dim hosts As String = File.ReadAllText(Setup.HostsFile)
        StringAssert.Contains(Setup.HostsLine("merged-lock.example"), hosts)
        StringAssert.Contains(Setup.HostsLine("merged-unlock.example"), hosts)
    End Sub

    <Test> Public Sub LockButton_TogglesTheSelectedRowsStatusAndRemovesItsHostsLine_SelectedAgainItLocksItBack()
        ' Starts from a locked row in the signature database plus its hosts line; the leading line
        ' feed keeps the added line off the end of the file's last line.
        Setup.Execute(ZalvaraConnection, "INSERT INTO Websites (Name, Status, Reason, Date) VALUES (@p0, 'lock', 'Scam', '12/03/2026')", "toggle.example")
        File.AppendAllText(Setup.HostsFile, vbLf & Setup.HostsLine("toggle.example"))
        Dim unlocked As String = Nothing
        Dim button As String = Nothing
        Dim toggle As New WhenShown(MyProject.Forms.Database_Zalvara,
                                    Sub(f)
                                        Dim window As Database_Zalvara = CType(f, Database_Zalvara)
                                        Dim row As ListViewItem = window.lstDatabaseZalvara.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "toggle.example")
                                        ' The row is both focused and selected before the button
                                        ' is clicked.
                                        window.lstDatabaseZalvara.FocusedItem = row
                                        row.Selected = True
                                        window.btnSblocca.PerformClick()
                                        ' Read right after the first click; the expected value is
                                        ' the status unlock and no hosts line, that is "unlock
                                        ' False".
                                        unlocked = ZalvaraStatus("toggle.example") & " " & File.ReadAllText(Setup.HostsFile).Contains(Setup.HostsLine("toggle.example"))
                                        ' Deselecting and selecting again raises the selection
                                        ' change that refreshes the button; it is then expected
                                        ' enabled with the lock text.
                                        row.Selected = False
                                        row.Selected = True
                                        button = window.btnSblocca.Enabled & " " & window.btnSblocca.Text
                                        ' The second click locks the row back, which the
                                        ' assertions after the dialog check as status lock and the
                                        ' hosts line present again.
                                        window.btnSblocca.PerformClick()
                                        window.Close()
                                    End Sub)
        Using boxes As New MessageBoxes
            Main.menu_database.PerformClick()
            CollectionAssert.Contains(boxes.Texts, StartTests.English("dialog_unlock"))
        End Using

        Assert.AreEqual("unlock False", unlocked)
        Assert.AreEqual("True " & StartTests.English("button_lock"), button)
        Assert.AreEqual("lock", ZalvaraStatus("toggle.example"))
        StringAssert.Contains(Setup.HostsLine("toggle.example"), File.ReadAllText(Setup.HostsFile))
    End Sub

    <Test> Public Sub Report_FromTheRowMenu_PostsComputerHostIpSiteReasonDateAndNote_ElseCannotConnect()
        ' Blocking first puts the site in the personal list, because the row menu's Report works
        ' on the focused row.
        Main.txtWebSite.Text = "reported.example"
        Main.btnBlocca.PerformClick()
        Dim row As ListViewItem = Main.lstElencoSiti.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "reported.example")
        Main.lstElencoSiti.FocusedItem = row

        Using boxes As New MessageBoxes
            ' The program posts to the server's submit route; the server stores the report and
            ' answers OK, and exactly one confirmation box is expected.
            Main.CtxReport.PerformClick()
            StringAssert.StartsWith(StartTests.English("dialog_submitdone"), boxes.Texts.Single())
        End Using

        Dim report As String = LastReport()
        ' The server writes the email and subject fields before the message, so the report begins
        ' with them.
        StringAssert.StartsWith("email: SiteLocker@zalvara.example" & vbLf & "subject: SITE LOCKER: Sito Segnalato", report)
        ' The IP comes from the server's user-info page, which echoes the caller's address,
        ' expected to be loopback here; reason and note stay empty because the site was blocked
        ' with neither.
        For Each part As String In {"Nome Computer :" & Environment.MachineName, "Host Name: " & Dns.GetHostName(), "Indirizzo IP: 127.0.0.1",
                                    "Sito Web: reported.example", "Motivo: ", "Data :" & CStr(Date.Today), "Note: "}
            StringAssert.Contains(part, report)
        Next

        ' Without its reports folder the stand-in answers 500.
        Directory.Delete(Path.Combine(ServerFolder, "reports"), True)
        ' With the reports folder gone the server cannot write the report and answers 500, so the
        ' only box expected is "cannot connect"; Finally restores the folder even if that
        ' assertion fails.
        Try
            Using boxes As New MessageBoxes
                Main.CtxReport.PerformClick()
                CollectionAssert.AreEqual({StartTests.English("dialog_noconnect")}, boxes.Texts)
            End Using
        Finally
            Directory.CreateDirectory(Path.Combine(ServerFolder, "reports"))
        End Try
    End Sub

    <Test> Public Sub ReportButton_NeedsASiteAndAReason()
        ' Three clicks: first with no site, then with a site but no reason, then with the Scam
        ' reason and a note; each gives one box, in that order.
        Dim report As New WhenShown(MyProject.Forms.BloccaPlus,
                                    Sub(f)
                                        Dim dialog As BloccaPlus = CType(f, BloccaPlus)
                                        dialog.txtWebsite.Text = ""
                                        dialog.btnReport.PerformClick()
                                        dialog.txtWebsite.Text = "dialog-report.example"
                                        dialog.btnReport.PerformClick()
                                        dialog.chkScam.Checked = True
                                        dialog.txtNote.Text = "fake shop"
                                        dialog.btnReport.PerformClick()
                                        dialog.Close()
                                    End Sub)
        Using boxes As New MessageBoxes
            Main.btnBloccaAvanzato.PerformClick()
            Assert.AreEqual(3, boxes.Texts.Count)
            Assert.AreEqual(StartTests.English("dialog_nowebsite"), boxes.Texts(0))
            Assert.AreEqual(StartTests.English("dialog_noreason"), boxes.Texts(1))
            StringAssert.StartsWith(StartTests.English("dialog_submitdone"), boxes.Texts(2))
        End Using
        ' Line endings are turned into LF, so the check that the reason line directly follows the
        ' site line holds whichever ending the posted message uses.
        StringAssert.Contains("Sito Web: dialog-report.example" & vbLf & "Motivo: Scam", LastReport().Replace(vbCrLf, vbLf))
        StringAssert.Contains("Note: fake shop", LastReport())
    End Sub

    <Test> Public Sub About_ShowsVersionCreditsAndChangelog_TheLinkComparesTheVendorsVersion_AFailedCheckFindsNoUpdate()
        ' OnLinkClicked is protected, so it is invoked through reflection to act as a click; any
        ' exception it throws arrives wrapped in TargetInvocationException.
        Dim click As MethodInfo = GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim shown As New List(Of String)
        Dim look As Action(Of Form) = Sub(f)
                                          Dim info As Info = CType(f, Info)
                                          shown.AddRange({info.lblSoftware.Text, info.lblTranslationName.Text, info.txtChangelog.Text})
                                          ' Without its releases folder the stand-in answers 500: a failed check.
                                          Directory.Delete(Path.Combine(ServerFolder, "releases"))
                                          Try
                                              ' The server cannot list the missing folder and
                                              ' answers 500; the label is still expected to show
                                              ' "no new version".
                                              click.Invoke(info.lbl_downloaddisponibile, {New LinkLabelLinkClickedEventArgs(info.lbl_downloaddisponibile.Links(0))})
                                          Catch ex As TargetInvocationException
                                              shown.Add(ex.InnerException.Message)
                                          End Try
                                          shown.Add(info.lbl_downloaddisponibile.Text)
                                          ' An empty releases folder makes the server answer 0,
                                          ' again expected as no new version.
                                          Directory.CreateDirectory(Path.Combine(ServerFolder, "releases"))
                                          click.Invoke(info.lbl_downloaddisponibile, {New LinkLabelLinkClickedEventArgs(info.lbl_downloaddisponibile.Links(0))})
                                          shown.Add(info.lbl_downloaddisponibile.Text)
                                          ' A file named 1 raises the server's answer to 1, which
                                          ' the program is expected to report as a new version;
                                          ' the file is deleted again right after.
                                          File.WriteAllText(Path.Combine(ServerFolder, "releases", "1.zip"), "")
                                          click.Invoke(info.lbl_downloaddisponibile, {New LinkLabelLinkClickedEventArgs(info.lbl_downloaddisponibile.Links(0))})
                                          shown.Add(info.lbl_downloaddisponibile.Text)
                                          File.Delete(Path.Combine(ServerFolder, "releases", "1.zip"))
                                          info.Close()
                                      End Sub
        Try
            ' Setting the default instance to Nothing disposes it, so the next access builds a new
            ' Info whose texts come from the language just applied.
            MyProject.Forms.Info = Nothing
            languages.seleziona_lingua()
            Dim english As New WhenShown(MyProject.Forms.Info, look)
            Main.menu_info.PerformClick()
            ' Version, translation name and English changelog, then the three link results in
            ' order: failed check, answer 0, answer 1.
            CollectionAssert.AreEqual({"SiteLocker 0.20", "English", Global.SiteLocker.My.Resources.changelog_en, StartTests.English("dialog_nonewversion"), StartTests.English("dialog_nonewversion"), StartTests.English("dialog_newversion")}, shown)

            ' A second pass in Italian with a new Info; only the translation name and a phrase of
            ' the Italian changelog are checked.
            Registry.SetValue(Key, "Language", "ita")
            MyProject.Forms.Info = Nothing
            languages.seleziona_lingua()
            shown.Clear()
            Dim italian As New WhenShown(MyProject.Forms.Info, look)
            Main.menu_info.PerformClick()
            Assert.AreEqual("Italiano", shown(1))
            StringAssert.Contains("Aggiunto il supporto completato", shown(2))
        Finally
            ' Back to English even when an assertion failed, so later fixtures see English texts.
            Registry.SetValue(Key, "Language", "eng")
            languages.seleziona_lingua()
        End Try
    End Sub

End Class
