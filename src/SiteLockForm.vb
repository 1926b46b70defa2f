' Lets the user mark a website as locked, with reasons, a date and a note, and stores it in a
' per-user SQLite database. The Save button builds the reason text into Reasons, then inserts a
' new row or updates an existing one, depending on whether the website box is enabled. Both paths
' lowercase the input, strip a scheme prefix, and refuse empty input or the application's own
' site. They then write a row whose status is 'lock', reload WebsiteLocker's list and close the
' form. The Report button checks the same inputs and passes them to WebsiteLocker.SendReport.
Imports System.Data.SQLite

Public Class SiteLockForm

    ''' <summary>
    ''' SaveButton_Click fills this from BuildReasons before saving. If the save methods are called
    ''' any other way it stays Nothing, which is why they fall back to an empty string.
    ''' </summary>
    Public Reasons As String

    Private Sub SiteLockForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' If the picker's maximum lay before the current time, setting Value to now would throw,
        ' so the maximum is first raised to the largest date the control allows.
        If DatePicker.MaxDate < My.Computer.Clock.LocalTime Then
            DatePicker.MaxDate = DateTimePicker.MaximumDateTime
        End If
        DatePicker.Value = My.Computer.Clock.LocalTime
    End Sub

    Private Sub NoteTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoteTextBox.TextChanged
        ' Runs on every edit. For example, a 12-character note shows 12 followed by the
        ' ErrorMessages.iz text.
        CharCountLabel.Text = CStr(NoteTextBox.Text.Length) + ErrorMessages.iz
    End Sub

    Private Sub SaveButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        Reasons = BuildReasons()
        ' An enabled website box means a new row is inserted. Otherwise the row with the same name
        ' is updated.
        If WebsiteInput.Enabled = True Then
            SaveNewSite()
        Else
            UpdateSite()
        End If
    End Sub

    ''' <summary>
    ''' Joins the checked reasons in a fixed order, and i counts how many have been added so far. A
    ''' reason that comes after another uses its separator-prefixed variant. For example,
    ''' Advertising plus Malware gives "Adv, Malware", and nothing checked gives "".
    ''' </summary>
    Public Function BuildReasons() As String
        Dim i As Integer
        Dim strReasons As String
        strReasons = ""
        i = 0
        If AdvertisingCheck.Checked = True Then
            strReasons += "Adv"
            i = i + 1
        End If
        If MalwareCheck.Checked = True Then
            If i > 0 Then
                strReasons += ", Malware"
                i = i + 1
            Else
                strReasons += "Malware"
                i = i + 1
            End If
        End If
        If ScamCheck.Checked = True Then
            If i > 0 Then
                ' For Scam, Spam and Cookies, both the prefixed and the plain pieces come from
                ' ErrorMessages fields.
                strReasons = strReasons + ErrorMessages.ja
                i = i + 1
            Else
                strReasons += ErrorMessages.ix
                i = i + 1
            End If
        End If
        If SpamCheck.Checked = True Then
            If i > 0 Then
                strReasons = strReasons + ErrorMessages.jb
                i = i + 1
            Else
                strReasons += ErrorMessages.hs
                i = i + 1
            End If
        End If
        If CookiesCheck.Checked = True Then
            If i > 0 Then
                strReasons += ErrorMessages.jc
                i = i + 1
            Else
                strReasons += ErrorMessages.hw
                i = i + 1
            End If
        End If
        Return (strReasons)
    End Function


    Private Sub ReportButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReportButton.Click
        Select Case WebsiteInput.TextLength
            Case 0 : MessageBox.Show(LanguageResources.NoWebsiteDialogText, LanguageResources.ErrorDialogText, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case Else
                ' A report needs a website and at least one reason. Otherwise an error dialog is
                ' shown and nothing is sent.
                If AdvertisingCheck.Checked = False And MalwareCheck.Checked = False And ScamCheck.Checked = False And SpamCheck.Checked = False And CookiesCheck.Checked = False Then
                    MessageBox.Show(LanguageResources.NoReasonDialogText, LanguageResources.ErrorDialogText, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' The date is passed as text converted in the current culture.
                    WebsiteLocker.SendReport(WebsiteInput.Text, BuildReasons(), CStr(DatePicker.Value), NoteTextBox.Text)
                End If
        End Select
    End Sub

    Public Sub SaveNewSite()
        WebsiteInput.Text = WebsiteInput.Text.ToLower
        If WebsiteInput.Text.StartsWith("https://") Then
            WebsiteInput.Text = Replace(WebsiteInput.Text, "https://", "")
        ElseIf WebsiteInput.Text.StartsWith(ErrorMessages.jd) Then
            WebsiteInput.Text = Replace(WebsiteInput.Text, ErrorMessages.jd, "")
        End If
        ' If nothing is left after stripping, the method returns quietly and leaves the form open.
        If WebsiteInput.Text.Length <> 0 Then
            ' Blocking the application's own site is refused, whether it is given as the www host
            ' or in wildcard form.
            If WebsiteInput.Text.Contains("www.zalvara.it") Or WebsiteInput.Text.Contains("*.zalvara.it") Then
                MessageBox.Show(LanguageResources.ZalvaraLockDialogText, LanguageResources.ErrorDialogText, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        Dim DBConnection As New SQLiteConnection
        Dim DBCommand As New SQLiteCommand
        Try
            ' The database file sits under the user's roaming application-data folder.
            DBConnection.ConnectionString = "Data Source=" + Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Zalvara\SiteLocker\personal_database.db3;"
            DBConnection.Open()
            DBCommand = DBConnection.CreateCommand
            DBCommand.CommandText = "INSERT INTO Websites (Name, Status, Reason, Date, Note) VALUES (@Name, 'lock', @Reason, @Date, @Note)"
            DBCommand.Parameters.AddWithValue("@Name", WebsiteInput.Text)
            ' Reason falls back to an empty string when Reasons was never set.
            DBCommand.Parameters.AddWithValue("@Reason", If(Reasons, ""))
            ' Only the date part is stored, as text in the current culture's format.
            DBCommand.Parameters.AddWithValue("@Date", CStr(DatePicker.Value.Date))
            DBCommand.Parameters.AddWithValue("@Note", NoteTextBox.Text)
            DBCommand.ExecuteNonQuery()
            DBCommand.Dispose()
            DBConnection.Close()
            ' The hosts entry is added only after the insert succeeds. An exception jumps past it.
            WebsiteLocker.AddHostsEntry(WebsiteInput.Text)
        Catch ex As Exception
            DBCommand.Dispose()
            DBConnection.Close()
            ' Errors are recognised by SQLite message text. A duplicate name shows the
            ' already-listed dialog.
            If ex.Message.Contains("column Name is not unique") Then
                MessageBox.Show(LanguageResources.InListDialogText)
            ElseIf ex.Message.Contains("database is locked") Then
                MessageBox.Show(LanguageResources.DatabaseLockedDialogText)
            Else
                MessageBox.Show(ex.Message)
            End If
        End Try
        ' Runs after both success and failure, so the list reloads and the form closes even after
        ' an error.
        WebsiteLocker.LoadWebsiteList()
        Me.Close()
    End Sub

    Public Sub UpdateSite()
        WebsiteInput.Text = WebsiteInput.Text.ToLower
        If WebsiteInput.Text.StartsWith("https://") Then
            WebsiteInput.Text = Replace(WebsiteInput.Text, "https://", "")
        ElseIf WebsiteInput.Text.StartsWith("http://") Then
            WebsiteInput.Text = Replace(WebsiteInput.Text, ErrorMessages.jd, "")
        End If
        If WebsiteInput.Text.Length = 0 Then
            Exit Sub
        End If
        If WebsiteInput.Text.Contains("www.zalvara.it") Or WebsiteInput.Text.Contains("*.zalvara.it") Then
            MessageBox.Show(LanguageResources.ZalvaraLockDialogText, LanguageResources.ErrorDialogText, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim DBConnection As New SQLiteConnection
        Dim DBCommand As New SQLiteCommand
        Try
            DBConnection.ConnectionString = "Data Source=" + Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Zalvara\SiteLocker\personal_database.db3;"
            DBConnection.Open()
            DBCommand = DBConnection.CreateCommand
            ' The update is keyed on the name itself, so a name with no matching row changes
            ' nothing and raises no error. Unlike an insert, no hosts entry is added.
            DBCommand.CommandText = "UPDATE Websites SET Name=@Name, Status ='lock', Reason=@Reason, Date=@Date, Note=@Note WHERE Name=@Name"
            DBCommand.Parameters.AddWithValue("@Name", WebsiteInput.Text)
            DBCommand.Parameters.AddWithValue("@Reason", If(Reasons, ""))
            DBCommand.Parameters.AddWithValue("@Date", CStr(DatePicker.Value.Date))
            DBCommand.Parameters.AddWithValue("@Note", NoteTextBox.Text)
            DBCommand.ExecuteNonQuery()
            DBCommand.Dispose()
            DBConnection.Close()
        Catch ex As Exception
            DBCommand.Dispose()
            DBConnection.Close()
            If ex.Message.Contains("column Name is not unique") Then
                MessageBox.Show(LanguageResources.InListDialogText)
            Else
                MessageBox.Show(ex.Message)
            End If
        End Try
        WebsiteLocker.LoadWebsiteList()
        Me.Close()
    End Sub
End Class
