Imports System.IO
Imports System.Data.SQLite
Imports System.Xml
Imports Microsoft.Win32
Imports NUnit.Framework
Imports SiteLocker.My

''' <summary>
''' Each test starts from the run-wide state that Setup prepares once, then replaces the parts it
''' needs fresh.
''' </summary>
<TestFixture> Public Class StartTests

    ''' <summary>The text of a tag in lang/eng.xml beside the program.</summary>
    Public Shared Function English(tag As String) As String
        Dim doc As New XmlDocument
        doc.Load(Path.Combine(TestContext.CurrentContext.TestDirectory, "lang", "eng.xml"))
        ' The first element with the tag is used; if the tag is absent, Item(0) is Nothing and
        ' reading InnerText throws.
        Return doc.GetElementsByTagName(tag).Item(0).InnerText
    End Function

    <Test> Public Sub Start_OnEmptyDataFolder_MakesBothDatabasesAndShowsEnglishTexts()
        Dim folder As String = Setup.NewDataFolder()
        Registry.LocalMachine.CreateSubKey("Software\Zalvara\SiteLocker").DeleteValue("Language", False)
        ' Clearing the default instance makes the next access build a new form, so start-up runs
        ' against the new folder.
        MyProject.Forms.SiteLocker = Nothing

        ' NewDataFolder pointed XDG_CONFIG_HOME at an empty folder, so the databases are expected
        ' at the path it returned.
        MyProject.Forms.SiteLocker.Show()

        Assert.That(File.Exists(Path.Combine(folder, "personal_database.db3")))
        Using plain As New SQLiteConnection("Data Source=" & Path.Combine(folder, "zalvara_database.db3"))
            plain.Open()
            Dim command As SQLiteCommand = plain.CreateCommand()
            command.CommandText = "SELECT COUNT(*) FROM Websites"
            ' Assert.Catch passes only if the query throws, so this database must have no usable
            ' Websites table yet.
            Assert.Catch(Sub() command.ExecuteScalar())
        End Using
        Assert.AreEqual(English("button_lock"), MyProject.Forms.SiteLocker.btnBlocca.Text)
        Assert.AreEqual(English("button_lockplus"), MyProject.Forms.SiteLocker.btnBloccaAvanzato.Text)
        Assert.AreEqual(English("button_unlock"), MyProject.Forms.SiteLocker.btnSblocca.Text)
        Assert.AreEqual(English("button_import"), MyProject.Forms.SiteLocker.btnImporta.Text)
        Assert.AreEqual(English("button_export"), MyProject.Forms.SiteLocker.btnEsporta.Text)
        ' The status label is the tag text, a space and the count, here 0 because the new list is
        ' empty.
        Assert.AreEqual(English("status_personal") & " 0", MyProject.Forms.SiteLocker.lblFiltroPersonale.Text)
        Assert.AreEqual(English("status_database") & " 0", MyProject.Forms.SiteLocker.lblDatabase.Text)
    End Sub

End Class
