Imports System.IO
Imports System.Xml
Imports Microsoft.Win32
Imports NUnit.Framework
Imports SiteLocker.My
Imports SiteLocker

''' <summary>
''' Tests that the program takes its language from the Language value under Key and that
''' seleziona_lingua reapplies it to forms already open.
''' </summary>
<TestFixture> Public Class LanguageTests

    Private Const Key As String = "HKEY_LOCAL_MACHINE\Software\Zalvara\SiteLocker"

    <SetUp> Public Sub ShowMainWindow()
        MyProject.Forms.SiteLocker.Show()
    End Sub

    ''' <summary>
    ''' Resets to "eng" and reapplies it after every test, so a test that fails with Italian or
    ''' another code active still leaves English texts for the tests that compare against
    ''' StartTests.English.
    ''' </summary>
    <TearDown> Public Sub BackToEnglish()
        Registry.SetValue(Key, "Language", "eng")
        languages.seleziona_lingua()
    End Sub

    <Test> Public Sub Options_ListsTheLanguageFiles_SaveStoresTheChoiceAndReappliesTheTexts()
        Dim listed As New List(Of String)
        ' The action runs inside the Options dialog's modal loop, so the menu click below blocks
        ' until the action closes the dialog, and the assertions after it see what Save did.
        Dim choose As New WhenShown(MyProject.Forms.Opzioni,
                                    Sub(f)
                                        Dim options As Opzioni = CType(f, Opzioni)
                                        ' Read before the selection changes; the expected list is
                                        ' one display name per language file, English before
                                        ' Italiano.
                                        listed.AddRange(options.combo_scelta_lingua.Items.Cast(Of String))
                                        options.combo_scelta_lingua.SelectedItem = "Italiano"
                                        options.btnSave.PerformClick()
                                        options.Close()
                                    End Sub)

        MyProject.Forms.SiteLocker.menu_opzioni.PerformClick()

        CollectionAssert.AreEqual({"English", "Italiano"}, listed)
        Assert.AreEqual("ita", Registry.GetValue(Key, "Language", Nothing))
        ' Saving is expected to retranslate the main window and also the Options form itself.
        Assert.AreEqual("Blocca", MyProject.Forms.SiteLocker.btnBlocca.Text)
        Assert.AreEqual("Salva", MyProject.Forms.Opzioni.btnSave.Text)
        Assert.AreEqual("Italiano", languages.varLinguaVisualizzata)
    End Sub

    <Test> Public Sub LanguageCodeOutsideTheFixedList_IsFoundAmongTheLanguageFiles_EvenAsTheFirstFile_ElseEnglish()
        Dim folder As String = Path.Combine(TestContext.CurrentContext.TestDirectory, "lang")
        Dim aside As String = Path.Combine(TestContext.CurrentContext.TestDirectory, "lang-aside")
        Dim doc As New XmlDocument
        doc.Load(Path.Combine(folder, "eng.xml"))
        ' The copy differs from English only in the display name and the lock button, so the
        ' assertions can tell which file was applied.
        doc.GetElementsByTagName("info_language").Item(0).InnerText = "Nederlands"
        doc.GetElementsByTagName("button_lock").Item(0).InnerText = "Blokkeren"
        ' The added file is the only one in the folder while the program scans it.
        Directory.Move(folder, aside)
        Directory.CreateDirectory(folder)
        doc.Save(Path.Combine(folder, "nld.xml"))
        Try
            Registry.SetValue(Key, "Language", "nld")
            Using boxes As New MessageBoxes
                languages.seleziona_lingua()
                Assert.IsEmpty(boxes.Texts)
            End Using
            Assert.AreEqual("Blokkeren", MyProject.Forms.SiteLocker.btnBlocca.Text)
            Assert.AreEqual("Nederlands", languages.varLinguaVisualizzata)

            ' eng.xml goes back before the unknown code "xyz" is tried, so the English fallback,
            ' expected with exactly one message box, has its texts to apply.
            File.Copy(Path.Combine(aside, "eng.xml"), Path.Combine(folder, "eng.xml"))
            Registry.SetValue(Key, "Language", "xyz")
            Using boxes As New MessageBoxes
                languages.seleziona_lingua()
                CollectionAssert.AreEqual({"Cannot load the language. English language will set as default"}, boxes.Texts)
            End Using
            Assert.AreEqual(StartTests.English("button_lock"), MyProject.Forms.SiteLocker.btnBlocca.Text)
            Assert.AreEqual("English", languages.varLinguaVisualizzata)
        Finally
            Directory.Delete(folder, True)
            Directory.Move(aside, folder)
        End Try
    End Sub

End Class
