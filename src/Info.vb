' Shows an about window with the running version, a changelog in the user's language and an author
' link, and lets the user check for an update. Load fills the labels and the changelog. Clicking
' the download label runs the online check, or opens the download page once a check has set
' varNewVersion. The flag belongs to this form instance, so a new form starts in check mode.
Imports System.Net

Public Class Info
    ''' <summary>
    ''' Set only by a check that finds a newer version; it switches the download label from checking
    ''' to opening the download page.
    ''' </summary>
    Dim varNewVersion As Boolean = False

    Private Sub Info_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Me.Text = "Zalvara SiteLocker " & software_version
        lblSoftware.Text = "SiteLocker " & software_version
        ' Picks the label text that matches what a click on the label will do.
        If varNewVersion = True Then
            lbl_downloaddisponibile.Text = varDownloadNewVersion
        Else
            lbl_downloaddisponibile.Text = varCheckNewVersion
        End If


        ' Delays are in milliseconds: the tip appears after half a second and stays for five
        ' seconds. ShowAlways lets it show while the form is inactive.
        ToolTip1.AutoPopDelay = 5000
        ToolTip1.InitialDelay = 500
        ToolTip1.ReshowDelay = 500
        ToolTip1.ShowAlways = True

        ' A missing Language value falls back to "eng", so any value but "ita" gets the English
        ' changelog.
        If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Zalvara\SiteLocker", "Language", "eng") = "ita" Then
            txtChangelog.Text = My.Resources.changelog_it
        Else
            txtChangelog.Text = My.Resources.changelog_en
        End If

    End Sub

    Private Sub lblAutorName_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblAutorName.LinkClicked
        System.Diagnostics.Process.Start(varSitoWebAutore)
    End Sub

    Private Sub lblAutorName_MouseHover(sender As System.Object, e As System.EventArgs) Handles lblAutorName.MouseHover
        ToolTip1.SetToolTip(lblAutorName, varSitoWebAutore)
    End Sub

    Private Sub lbl_downloaddisponibile_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbl_downloaddisponibile.LinkClicked

        ' After a check finds a newer version, the next click opens the download page instead of
        ' checking again.
        If varNewVersion = True Then
            System.Diagnostics.Process.Start("http://www.vendor.example/sitelocker.php")
        Else

            ' If the host gives no ping reply within 1000 ms, or the check fails, the user sees the
            ' no-update text.
            Try
                If My.Computer.Network.Ping("www.vendor.example", 1000) = True Then
                    Dim ver As Integer
                    Dim myHttpWebRequest As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create("http://www.vendor.example/database/sitelocker/versione.txt")
                    Dim myHttpWebResponse As System.Net.HttpWebResponse
                    myHttpWebResponse = myHttpWebRequest.GetResponse()
                    Using Reader As System.IO.StreamReader = New System.IO.StreamReader(myHttpWebResponse.GetResponseStream())
                        ver = Reader.ReadToEnd()
                    End Using

                    If ver > software_version Then
                        lbl_downloaddisponibile.Text = varDownloadNewVersion
                        varNewVersion = True
                    Else
                        lbl_downloaddisponibile.Text = varNoNewVersion
                    End If

                Else
                    lbl_downloaddisponibile.Text = varNoNewVersion
                End If
            Catch ex As Exception
                lbl_downloaddisponibile.Text = varNoNewVersion
            End Try

        End If

    End Sub

End Class
