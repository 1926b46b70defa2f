Imports System.IO
Imports System.Reflection
Imports NUnit.Framework
Imports SiteLocker.My
Imports SiteLocker

''' <summary>
''' Drives the personal block list through the main window; Setup.Row is expected to return a stored
''' row as name, status, reason, date and note joined by "|".
''' </summary>
<TestFixture> Public Class PersonalListTests

    Private Main As Global.SiteLocker.SiteLocker
    ''' <summary>
    ''' Captured once as CStr of today's date; this is the text expected in the date field of any
    ''' row blocked without a chosen date.
    ''' </summary>
    Private ReadOnly Today As String = CStr(Date.Today)

    <SetUp> Public Sub ShowMainWindow()
        Main = MyProject.Forms.SiteLocker
        Main.Show()
    End Sub

    ''' <summary>
    ''' Blocks through the text box and the Block button, as a user would.
    ''' </summary>
    Private Sub Block(site As String)
        Main.txtWebSite.Text = site
        Main.btnBlocca.PerformClick()
    End Sub

    ''' <summary>
    ''' Site names in the list's current display order.
    ''' </summary>
    Private Function Listed() As String()
        Return Main.lstElencoSiti.Items.Cast(Of ListViewItem).Select(Function(item) item.Text).ToArray()
    End Function

    ''' <summary>
    ''' Clears other selections so only this row is selected, and also focuses it, so row menu
    ''' commands find it through either the selection or the focus.
    ''' </summary>
    Private Sub SelectRow(site As String)
        Dim item As ListViewItem = Main.lstElencoSiti.Items.Cast(Of ListViewItem).First(Function(i) i.Text = site)
        Main.lstElencoSiti.SelectedItems.Clear()
        item.Selected = True
        Main.lstElencoSiti.FocusedItem = item
    End Sub

    <Test> Public Sub Block_StoresTheRowAndTheHostsLineAndReloadsTheList()
        ' Mixed case with a scheme: the expected row holds the lower-case host without the scheme,
        ' no reason or note, and today's date.
        Block("HTTPS://Block.Example.ORG")

        Assert.AreEqual("block.example.org|lock||" & Today & "|", Setup.Row("block.example.org"))
        StringAssert.Contains(Setup.HostsLine("block.example.org"), File.ReadAllText(Setup.HostsFile))
        CollectionAssert.Contains(Listed(), "block.example.org")
        ' The personal count label is expected to match the reloaded list.
        Assert.AreEqual(StartTests.English("status_personal") & " " & Main.lstElencoSiti.Items.Count, Main.lblFiltroPersonale.Text)
    End Sub

    <Test> Public Sub Block_EmptyBoxDoesNothing_VendorSiteAndListedSiteAreRefused()
        Using boxes As New MessageBoxes
            ' An empty box raises no message box at all.
            Block("")
            Assert.IsEmpty(boxes.Texts)
            ' The vendor's own site is refused and no row is stored; blocking the same site twice
            ' gives the "in list" message, and the two boxes must come in exactly that order.
            Block("www.zalvara.example")
            Assert.IsNull(Setup.Row("www.zalvara.example"))
            Block("twice.example")
            Block("twice.example")
            CollectionAssert.AreEqual({StartTests.English("dialog_zalvara_lock"), StartTests.English("dialog_inlist")}, boxes.Texts)
        End Using
    End Sub

    <Test> Public Sub Unblock_FromTheRowMenu_DeletesTheRowAndTheHostsLine_UnknownSiteIsNotInTheList()
        Block("unblock.example")
        SelectRow("unblock.example")
        Using boxes As New MessageBoxes
            ' Unblocks from the row menu, then tries the Unblock button with a site never blocked,
            ' which is expected to give the "not in list" box.
            Main.CtxSblocca.PerformClick()
            Main.txtWebSite.Text = "never.example"
            Main.btnSblocca.PerformClick()
            CollectionAssert.AreEqual({StartTests.English("dialog_unlock"), StartTests.English("dialog_nolist")}, boxes.Texts)
        End Using

        Assert.IsNull(Setup.Row("unblock.example"))
        StringAssert.DoesNotContain(Setup.HostsLine("unblock.example"), File.ReadAllText(Setup.HostsFile))
        CollectionAssert.DoesNotContain(Listed(), "unblock.example")
    End Sub

    <Test> Public Sub BlockPlus_SavesReasonsDateAndNote_AddsTheHostsLineAndCloses()
        ' Kept outside the action, so once the dialog's loop has ended the test can check that
        ' Save hid it.
        Dim dialog As BloccaPlus = Nothing
        Dim fill As New WhenShown(MyProject.Forms.BloccaPlus,
                                  Sub(f)
                                      dialog = CType(f, BloccaPlus)
                                      ' Normalised like the main box; the two checked reasons are
                                      ' expected to be joined as "Adv, Malware", in that order.
                                      dialog.txtWebsite.Text = "http://Plus.Example"
                                      dialog.chkAdv.Checked = True
                                      dialog.chkMalware.Checked = True
                                      dialog.sltDate.Value = #11/20/2026#
                                      dialog.txtNote.Text = "pop-ups"
                                      dialog.btnSave.PerformClick()
                                  End Sub)

        Main.btnBloccaAvanzato.PerformClick()

        Assert.AreEqual("plus.example|lock|Adv, Malware|11/20/2026|pop-ups", Setup.Row("plus.example"))
        StringAssert.Contains(Setup.HostsLine("plus.example"), File.ReadAllText(Setup.HostsFile))
        Assert.IsFalse(dialog.Visible)
        CollectionAssert.Contains(Listed(), "plus.example")
    End Sub

    <Test> Public Sub Edit_FirstOfTheSession_OpensWithTheRowAndUpdatesReasonDateAndNote()
        Block("edit.example")
        ' Disposes the default BloccaPlus, so Edit opens a new instance, the first of the session,
        ' filled from the selected row.
        MyProject.Forms.BloccaPlus = Nothing
        SelectRow("edit.example")
        Dim shown As String = Nothing
        Dim fill As New WhenShown(MyProject.Forms.BloccaPlus,
                                  Sub(f)
                                      Dim dialog As BloccaPlus = CType(f, BloccaPlus)
                                      ' Expected: the site filled in, its box disabled, and Spam
                                      ' unchecked because the row was stored with no reason.
                                      shown = dialog.txtWebsite.Text & " " & dialog.txtWebsite.Enabled & " " & dialog.chkSpam.Checked
                                      dialog.chkSpam.Checked = True
                                      dialog.sltDate.Value = #11/21/2026#
                                      dialog.txtNote.Text = "changed"
                                      dialog.btnSave.PerformClick()
                                  End Sub)

        Main.CtxEdit.PerformClick()

        Assert.AreEqual("edit.example False False", shown)
        Assert.AreEqual("edit.example|lock|Spam|11/21/2026|changed", Setup.Row("edit.example"))
    End Sub

    <Test> Public Sub Import_DatabaseOldRecordsAndText_AddsNewSitesAndSkipsListedOnesQuietly()
        ' listed-import.example is already blocked and also appears in all three import files, to
        ' check that it is skipped without a box.
        Block("listed-import.example")
        Dim folder As String = Path.GetDirectoryName(Setup.PersonalDatabase())
        Dim database As String = Path.Combine(folder, "import.sldb")
        Setup.Execute("Data Source=" & database,
                      "CREATE TABLE Websites(Name TEXT UNIQUE, Status TEXT, Reason TEXT, Date TEXT, Note TEXT);" &
                      "INSERT INTO Websites VALUES (@p0, 'lock', 'Scam', '11/02/2026', 'from sldb'), (@p1, 'lock', 'Adv', '11/02/2026', '')",
                      "sldb-one.example", "listed-import.example")
        Dim records As String = Path.Combine(folder, "import.slpf")
        File.WriteAllText(records, "[1]" & vbLf & "Website=<slpf-one.example>" & vbLf & "LockType=<lock>" & vbLf & "Reasoning=<Spam>" & vbLf & "BlockedDate=<10/01/2026>" & vbLf &
                                   "[2]" & vbLf & "Website=<listed-import.example>" & vbLf & "LockType=<lock>" & vbLf & "Reasoning=<Adv>" & vbLf & "BlockedDate=<10/01/2026>" & vbLf)
        Dim text As String = Path.Combine(folder, "import.txt")
        File.WriteAllText(text, "txt-one.example" & vbLf & "listed-import.example" & vbLf)

        Using boxes As New MessageBoxes
            For Each file As String In {database, records, text}
                Main.dlgImporta.FileName = file
                ' FilterIndex counts from 1, so database, records and text get 1, 2 and 3, the
                ' filter order the import is expected to use to choose a reader.
                Main.dlgImporta.FilterIndex = Array.IndexOf({database, records, text}, file) + 1
                ' Starts polling before the click opens the file dialog; the timer then fires
                ' inside the dialog's loop and presses Open, accepting the file name set above.
                WhenShown.FileDialog("Open")
                Main.btnImporta.PerformClick()
            Next
            Assert.IsEmpty(boxes.Texts)
        End Using

        Assert.AreEqual("sldb-one.example|lock|Scam|11/02/2026|from sldb", Setup.Row("sldb-one.example"))
        Assert.AreEqual("slpf-one.example|lock|Spam|10/01/2026|", Setup.Row("slpf-one.example"))
        Assert.AreEqual("txt-one.example|lock||" & Today & "|", Setup.Row("txt-one.example"))
        ' The row that was already listed keeps its values: no reason and today's date, not the
        ' Adv reason the imports carry.
        Assert.AreEqual("listed-import.example|lock||" & Today & "|", Setup.Row("listed-import.example"))
        Dim hosts As String = File.ReadAllText(Setup.HostsFile)
        For Each site As String In {"sldb-one.example", "slpf-one.example", "txt-one.example"}
            StringAssert.Contains(Setup.HostsLine(site), hosts)
            CollectionAssert.Contains(Listed(), site)
        Next
    End Sub

    <Test> Public Sub Export_CopiesThePersonalDatabaseAndConfirms()
        Block("export.example")
        ' A unique name, so repeated runs never collide with an earlier export.
        Dim target As String = Path.Combine(Path.GetDirectoryName(Setup.PersonalDatabase()), "export-" & Guid.NewGuid().ToString("N") & ".sldb")
        Main.dlgEsporta.FileName = target
        WhenShown.FileDialog("Save")
        Using boxes As New MessageBoxes
            Main.btnEsporta.PerformClick()
            ' The confirmation text is expected in Italian even while English is active.
            CollectionAssert.AreEqual({"Database creato con successo"}, boxes.Texts)
        End Using
        ' Byte-for-byte equality: the export is expected to be a plain copy of the personal
        ' database file.
        CollectionAssert.AreEqual(File.ReadAllBytes(Setup.PersonalDatabase()), File.ReadAllBytes(target))
    End Sub

    <Test> Public Sub ColumnClick_SortsAscendingThenDescending()
        Block("a-sort.example")
        Block("z-sort.example")
        ' OnColumnClick is protected, so it is invoked through reflection to act as a click on the
        ' name column's header.
        Dim click As MethodInfo = GetType(ListView).GetMethod("OnColumnClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' The expected order covers every row in the list, sorted with the current culture's
        ' comparison.
        Dim ascending As String() = Listed().OrderBy(Function(n) n, StringComparer.CurrentCulture).ToArray()

        click.Invoke(Main.lstElencoSiti, {New ColumnClickEventArgs(0)})
        CollectionAssert.AreEqual(ascending, Listed())
        ' A second click on the same column reverses the order.
        click.Invoke(Main.lstElencoSiti, {New ColumnClickEventArgs(0)})
        CollectionAssert.AreEqual(ascending.Reverse(), Listed())
    End Sub

    <Test> Public Sub SizeBar_GrowsTheWindowThenShrinksIt()
        ' The size button switches between two heights: 400 after the first click and 210 after
        ' the second, with the window expected to start at 210.
        Main.btnSizeForm.PerformClick()
        Assert.AreEqual(400, Main.Height)
        Main.btnSizeForm.PerformClick()
        Assert.AreEqual(210, Main.Height)
    End Sub

End Class
