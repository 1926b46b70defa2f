' Lets the user pick a display language from the XML files in the application's lang folder and
' stores its code as the Language value in the registry. On load, the combo box is filled with
' each file's info_language text, and the entry whose file name matches the stored code is
' preselected. On save, the chosen text is mapped back to a code, searching the files again except
' for English and Italiano, and seleziona_lingua is then called.
Imports Microsoft.Win32.Registry
Imports System.IO

Public Class Opzioni
    Private Sub Opzioni_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Carichiamo lingue disponibili
        Dim all_lang As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = New System.Collections.ObjectModel.ReadOnlyCollection(Of String)({})
        ' If the lang folder is missing, the list stays empty and the error message below is
        ' shown.
        If My.Computer.FileSystem.DirectoryExists(My.Application.Info.DirectoryPath & "\lang") Then all_lang = My.Computer.FileSystem.GetFiles(My.Application.Info.DirectoryPath & "\lang", Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "*.xml")

        Try
            If all_lang.Count > 0 Then
                'Pulisco combobox lingue
                Me.combo_scelta_lingua.Items.Clear()

                'Popolo combobox lingue
                Dim lang_xml As New Xml.XmlDocument
                Dim lang As String
                ' The result is "eng" when the Language value is absent.
                lang = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Zalvara\SiteLocker\", "Language", "eng")

                Dim int_lingue As Int32
                For int_lingue = 0 To all_lang.Count - 1
                    Try
                        lang_xml.Load(all_lang.Item(int_lingue))
                        ' A file without an info_language element throws here and is left out of
                        ' the list.
                        Me.combo_scelta_lingua.Items.Add(lang_xml.GetElementsByTagName("info_language").Item(0).InnerText)
                        ' Keeps the last seven characters of the path, such as "ita.xml", and then
                        ' drops ".xml" to leave "ita".
                        Dim l As String = all_lang.Item(int_lingue).Remove(0, all_lang.Item(int_lingue).Length - 7)
                        l = l.Remove(3, 4)
                        If l = lang Then
                            Me.combo_scelta_lingua.SelectedItem = lang_xml.GetElementsByTagName("info_language").Item(0).InnerText
                        End If
                    Catch ex As Exception
                    End Try
                Next
            Else
                MessageBox.Show("No translation found, re-install Zalvara Backup & Restore", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception

        End Try
        ' This runs after the loop, so varLinguaVisualizzata overrides the registry-based
        ' selection made there.
        Me.combo_scelta_lingua.SelectedItem = varLinguaVisualizzata
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' These two names are written directly, without reading the files.
        If Me.combo_scelta_lingua.Text = "English" Then
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\Zalvara\SiteLocker\", "Language", "eng")
        ElseIf Me.combo_scelta_lingua.Text = "Italiano" Then
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\Zalvara\SiteLocker\", "Language", "ita")
        Else

            ' Other names are matched against each file's info_language text, and the code is
            ' taken from the first file that matches.
            Dim all_lang As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(My.Application.Info.DirectoryPath & "\lang\", Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "*.xml")
            If all_lang.Count > 0 Then
                Dim lang_xml As New Xml.XmlDocument

                Dim int_lingue As Int32
                For int_lingue = 0 To all_lang.Count - 1
                    lang_xml.Load(all_lang.Item(int_lingue))
                    If Me.combo_scelta_lingua.Text = lang_xml.GetElementsByTagName("info_language").Item(0).InnerText Then
                        Dim l As String = all_lang.Item(int_lingue).Remove(0, all_lang.Item(int_lingue).Length - 7)
                        l = l.Remove(3, 4)
                        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\Zalvara\SiteLocker\", "Language", l)
                        Exit For
                    End If
                Next
            End If
        End If
        ' This is called whether or not a value was written above.
        seleziona_lingua()
    End Sub
End Class
