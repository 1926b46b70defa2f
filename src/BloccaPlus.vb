Imports System.Data.SQLite
Imports System.Security
Imports System.Threading

Public Class BloccaPlus

	''' <summary>
	''' btnSave_Click fills this just before BloccaSitoPlus or AggiornaSitoPlus runs. Both methods
	''' read it rather than rebuilding the reason.
	''' </summary>
	Public motivo As String

	Private Sub BloccaPlus_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

		' MaxDate comes from the designer, so once the clock passes it, setting Value to today
		' would throw. Widen the range first and keep this before the Value assignment.
		If sltDate.MaxDate < My.Computer.Clock.LocalTime Then
			sltDate.MaxDate = DateTimePicker.MaximumDateTime
		End If

		sltDate.Value = My.Computer.Clock.LocalTime

	End Sub

	Private Sub txtNote_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtNote.TextChanged

		' conteggio caratteri
		lblCharCount.Text = txtNote.Text.Length & "/200"

	End Sub

	Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click

		motivo = CheckMotivo()

		' A disabled site box means an existing entry is being edited, so it gets an UPDATE. An
		' enabled box means a new entry, which gets an INSERT.
		If txtWebsite.Enabled = False Then

			' si sta cercando di editare un sito in lista
			' siccome il sito è disabilitato al click di aggiungi qua dentro
			' lo facciamo diventare sbloccabile e mettiamo il suo testo in modo
			' tale che se anche per caso provasse a modificarlo, il testo non verrà
			' comunque modificato

			AggiornaSitoPlus()

		ElseIf txtWebsite.Enabled = True Then

			BloccaSitoPlus()

		End If


	End Sub

	''' <summary>
	''' Builds the reason text in a fixed order: Adv, Malware, Scam, Spam, Tracking Cookies. For
	''' example, ADV plus Spam gives "Adv, Spam". With nothing checked it returns "".
	''' </summary>
	Public Function CheckMotivo() As String

		'controlliamo quanti sono selezionati
		Dim numero_selezioni As Integer = Nothing
		' This local hides the motivo field, so calling this function never changes the field.
		Dim motivo As String = ""

		'verifichiamo se uno di questi è selezionato con . checked=true
		numero_selezioni = 0

		If chkAdv.Checked = True Then

			motivo = motivo & "Adv"

			numero_selezioni = numero_selezioni + 1

		End If

		If chkMalware.Checked = True Then
			If numero_selezioni > 0 Then

				motivo = motivo & ", Malware"

				numero_selezioni = numero_selezioni + 1
			Else

				motivo = motivo & "Malware"

				numero_selezioni = numero_selezioni + 1

			End If
		End If


		If chkScam.Checked = True Then

			If numero_selezioni > 0 Then

				motivo = motivo & ", Scam"

				numero_selezioni = numero_selezioni + 1
			Else

				motivo = motivo & "Scam"

				numero_selezioni = numero_selezioni + 1

			End If
		End If

		If chkSpam.Checked = True Then
			If numero_selezioni > 0 Then

				motivo = motivo & ", Spam"

				numero_selezioni = numero_selezioni + 1
			Else

				motivo = motivo & "Spam"

				numero_selezioni = numero_selezioni + 1

			End If
		End If

		If chkTCookies.Checked = True Then
			If numero_selezioni > 0 Then

				motivo = motivo & ", Tracking Cookies"

				numero_selezioni = numero_selezioni + 1
			Else

				motivo = motivo & "Tracking Cookies"

				numero_selezioni = numero_selezioni + 1

			End If

		End If

		Return motivo

	End Function

	Private Sub btnReport_Click(sender As System.Object, e As System.EventArgs) Handles btnReport.Click

		If txtWebsite.TextLength = 0 Then

			MessageBox.Show(languages.varNoWebsite, languages.varError, MessageBoxButtons.OK, MessageBoxIcon.Error)

			Exit Sub

		End If

		' Reporting needs at least one reason. Saving does not check this and can store an empty
		' reason.
		If chkAdv.Checked = False And chkMalware.Checked = False And chkScam.Checked = False And chkSpam.Checked = False And chkTCookies.Checked = False Then

			MessageBox.Show(languages.varNoReason, languages.varError, MessageBoxButtons.OK, MessageBoxIcon.Error)

			Exit Sub

		End If

		SegnalaZalvara(txtWebsite.Text, CheckMotivo(), sltDate.Value, txtNote.Text)

	End Sub

    Public Sub BloccaSitoPlus()

        'Escludiamo in qualunque modo a priori il nostro sito
        txtWebsite.Text = txtWebsite.Text.ToLower()

        If txtWebsite.Text.StartsWith("https://") Then
            txtWebsite.Text = Replace(txtWebsite.Text, "https://", "")
        ElseIf txtWebsite.Text.StartsWith("http://") Then
            txtWebsite.Text = Replace(txtWebsite.Text, "http://", "")
        End If

        ' If nothing is left after removing the scheme, the form stays open and nothing is saved.
        If txtWebsite.Text.Length = 0 Then
            Exit Sub
        End If

        'Escludiamo in qualunque modo a priori il nostro sito
        If txtWebsite.Text.Contains("www.zalvara.it") = True Or txtWebsite.Text.Contains("*.zalvara.it") = True Then

            MessageBox.Show(languages.varSecurityReason, languages.varError, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

            Exit Sub

        End If

        Dim myconnect As New SQLiteConnection
        Dim mycommand As New SQLiteCommand

        Try

            'we open a connection to the db
            myconnect.ConnectionString = "Data Source=" & Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\personal_database.db3;"
            myconnect.Open()

            'create a sql command
            mycommand = myconnect.CreateCommand
            'we create the command and execute it to the connection
            mycommand.CommandText = "INSERT INTO Websites (Name, Status, Reason, Date, Note) VALUES (@name, 'lock', @reason, @date, @note)"
            mycommand.Parameters.AddWithValue("@name", txtWebsite.Text)
            mycommand.Parameters.AddWithValue("@reason", motivo)
            ' CStr formats the date with the current culture, so the stored text depends on the
            ' regional settings.
            mycommand.Parameters.AddWithValue("@date", CStr(sltDate.Value.Date))
            mycommand.Parameters.AddWithValue("@note", txtNote.Text)
            mycommand.ExecuteNonQuery()

            mycommand.Dispose()
            myconnect.Close()

            ' The hosts file changes only after the insert succeeds. An exception skips this call.
            ModificaHosts(txtWebsite.Text)

        Catch ex As Exception

            mycommand.Dispose()
            myconnect.Close()

            ' Duplicates are detected only by the text of the SQLite error message.
            If ex.Message.Contains("UNIQUE constraint failed: Websites.Name") Then

                MessageBox.Show(languages.varInList)

            ElseIf ex.Message.Contains("database is locked") Then

                MessageBox.Show(languages.varDatabaseOccupato)

            Else

                MessageBox.Show(ex.Message)

            End If

        End Try

        ' The list reloads and the form closes even when the insert failed.
        Carica_Database()
        Me.Close()

    End Sub

    Public Sub AggiornaSitoPlus()


        'Escludiamo in qualunque modo a priori il nostro sito

        ' Rimozione http o https

        txtWebsite.Text = txtWebsite.Text.ToLower()

        If txtWebsite.Text.StartsWith("https://") Then
            txtWebsite.Text = Replace(txtWebsite.Text, "https://", "")
        ElseIf txtWebsite.Text.StartsWith("http://") Then
            txtWebsite.Text = Replace(txtWebsite.Text, "http://", "")
        End If

        If txtWebsite.Text.Length = 0 Then
            Exit Sub
        End If

        If txtWebsite.Text.Contains("www.zalvara.it") = True Or txtWebsite.Text.Contains("*.zalvara.it") = True Then

            MessageBox.Show(languages.varSecurityReason, languages.varError, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

            Exit Sub

        End If


        '*******************************
        ' cominciamo la locazione
        ' creazione nome sito da bloccare e collegamento al database
        ' per vedere i siti già bloccati
        ' ******************************

        Dim myconnect As New SQLiteConnection
        Dim mycommand As New SQLiteCommand

        Try

            'apre la connessione del DB
            myconnect.ConnectionString = "Data Source=" & Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalvara\SiteLocker\personal_database.db3;"
            myconnect.Open()

            'crea un comando SQL
            mycommand = myconnect.CreateCommand
            'crea il comando e lo esegue
            mycommand.CommandText = "UPDATE Websites SET Name=@name, Status ='lock', Reason=@reason, Date=@date, Note= @note WHERE Name=@name"
            mycommand.Parameters.AddWithValue("@name", txtWebsite.Text)
            mycommand.Parameters.AddWithValue("@reason", motivo)
            mycommand.Parameters.AddWithValue("@date", CStr(sltDate.Value.Date))
            mycommand.Parameters.AddWithValue("@note", txtNote.Text)
            mycommand.ExecuteNonQuery()

            mycommand.Dispose()
            myconnect.Close()


        Catch ex As Exception

            mycommand.Dispose()
            myconnect.Close()

            If ex.Message.Contains("UNIQUE constraint failed: Websites.Name") Then

                MessageBox.Show(languages.varInList)

            Else

                MessageBox.Show(ex.Message)

            End If

        End Try

        Carica_Database()
        Me.Close()

    End Sub

End Class
