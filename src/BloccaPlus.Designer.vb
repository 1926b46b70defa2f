<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class BloccaPlus
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BloccaPlus))
        Me.txtWebsite = New System.Windows.Forms.TextBox
        Me.lblWebsite = New System.Windows.Forms.Label
        Me.lblMotivo = New System.Windows.Forms.Label
        Me.chkAdv = New System.Windows.Forms.CheckBox
        Me.chkScam = New System.Windows.Forms.CheckBox
        Me.chkSpam = New System.Windows.Forms.CheckBox
        Me.chkMalware = New System.Windows.Forms.CheckBox
        Me.chkTCookies = New System.Windows.Forms.CheckBox
        Me.sltDate = New System.Windows.Forms.DateTimePicker
        Me.lblData = New System.Windows.Forms.Label
        Me.lblNote = New System.Windows.Forms.Label
        Me.txtNote = New System.Windows.Forms.TextBox
        Me.lblCharCount = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnReport = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtWebsite
        '
        Me.txtWebsite.Location = New System.Drawing.Point(90, 12)
        Me.txtWebsite.Name = "txtWebsite"
        Me.txtWebsite.Size = New System.Drawing.Size(250, 20)
        Me.txtWebsite.TabIndex = 0
        '
        'lblWebsite
        '
        Me.lblWebsite.AutoSize = True
        Me.lblWebsite.ForeColor = System.Drawing.Color.White
        Me.lblWebsite.Location = New System.Drawing.Point(12, 15)
        Me.lblWebsite.Name = "lblWebsite"
        Me.lblWebsite.Size = New System.Drawing.Size(54, 13)
        Me.lblWebsite.TabIndex = 1
        Me.lblWebsite.Text = "Sito Web:"
        '
        'lblMotivo
        '
        Me.lblMotivo.AutoSize = True
        Me.lblMotivo.ForeColor = System.Drawing.Color.White
        Me.lblMotivo.Location = New System.Drawing.Point(12, 45)
        Me.lblMotivo.Name = "lblMotivo"
        Me.lblMotivo.Size = New System.Drawing.Size(42, 13)
        Me.lblMotivo.TabIndex = 2
        Me.lblMotivo.Text = "Motivo:"
        '
        'chkAdv
        '
        Me.chkAdv.AutoSize = True
        Me.chkAdv.ForeColor = System.Drawing.Color.White
        Me.chkAdv.Location = New System.Drawing.Point(90, 45)
        Me.chkAdv.Name = "chkAdv"
        Me.chkAdv.Size = New System.Drawing.Size(48, 17)
        Me.chkAdv.TabIndex = 4
        Me.chkAdv.Text = "ADV"
        Me.chkAdv.UseVisualStyleBackColor = True
        '
        'chkScam
        '
        Me.chkScam.AutoSize = True
        Me.chkScam.ForeColor = System.Drawing.Color.White
        Me.chkScam.Location = New System.Drawing.Point(145, 44)
        Me.chkScam.Name = "chkScam"
        Me.chkScam.Size = New System.Drawing.Size(53, 17)
        Me.chkScam.TabIndex = 5
        Me.chkScam.Text = "Scam"
        Me.chkScam.UseVisualStyleBackColor = True
        '
        'chkSpam
        '
        Me.chkSpam.AutoSize = True
        Me.chkSpam.ForeColor = System.Drawing.Color.White
        Me.chkSpam.Location = New System.Drawing.Point(199, 45)
        Me.chkSpam.Name = "chkSpam"
        Me.chkSpam.Size = New System.Drawing.Size(53, 17)
        Me.chkSpam.TabIndex = 6
        Me.chkSpam.Text = "Spam"
        Me.chkSpam.UseVisualStyleBackColor = True
        '
        'chkMalware
        '
        Me.chkMalware.AutoSize = True
        Me.chkMalware.ForeColor = System.Drawing.Color.White
        Me.chkMalware.Location = New System.Drawing.Point(258, 45)
        Me.chkMalware.Name = "chkMalware"
        Me.chkMalware.Size = New System.Drawing.Size(66, 17)
        Me.chkMalware.TabIndex = 7
        Me.chkMalware.Text = "Malware"
        Me.chkMalware.UseVisualStyleBackColor = True
        '
        'chkTCookies
        '
        Me.chkTCookies.AutoSize = True
        Me.chkTCookies.ForeColor = System.Drawing.Color.White
        Me.chkTCookies.Location = New System.Drawing.Point(330, 45)
        Me.chkTCookies.Name = "chkTCookies"
        Me.chkTCookies.Size = New System.Drawing.Size(109, 17)
        Me.chkTCookies.TabIndex = 8
        Me.chkTCookies.Text = "Tracking Cookies"
        Me.chkTCookies.UseVisualStyleBackColor = True
        '
        'sltDate
        '
        Me.sltDate.Location = New System.Drawing.Point(90, 69)
        Me.sltDate.MaxDate = New Date(2020, 12, 31, 0, 0, 0, 0)
        Me.sltDate.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.sltDate.Name = "sltDate"
        Me.sltDate.Size = New System.Drawing.Size(200, 20)
        Me.sltDate.TabIndex = 9
        Me.sltDate.Value = New Date(2013, 3, 8, 2, 27, 58, 0)
        '
        'lblData
        '
        Me.lblData.AutoSize = True
        Me.lblData.ForeColor = System.Drawing.Color.White
        Me.lblData.Location = New System.Drawing.Point(12, 73)
        Me.lblData.Name = "lblData"
        Me.lblData.Size = New System.Drawing.Size(33, 13)
        Me.lblData.TabIndex = 10
        Me.lblData.Text = "Data:"
        '
        'lblNote
        '
        Me.lblNote.AutoSize = True
        Me.lblNote.ForeColor = System.Drawing.Color.White
        Me.lblNote.Location = New System.Drawing.Point(12, 114)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(33, 13)
        Me.lblNote.TabIndex = 11
        Me.lblNote.Text = "Note:"
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(90, 107)
        Me.txtNote.MaxLength = 200
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNote.Size = New System.Drawing.Size(250, 97)
        Me.txtNote.TabIndex = 12
        '
        'lblCharCount
        '
        Me.lblCharCount.AutoSize = True
        Me.lblCharCount.ForeColor = System.Drawing.Color.White
        Me.lblCharCount.Location = New System.Drawing.Point(87, 205)
        Me.lblCharCount.Name = "lblCharCount"
        Me.lblCharCount.Size = New System.Drawing.Size(36, 13)
        Me.lblCharCount.TabIndex = 13
        Me.lblCharCount.Text = "0/200"
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold)
        Me.btnSave.ForeColor = System.Drawing.Color.White
        Me.btnSave.Image = My.Resources.Resources.icnSave1
        Me.btnSave.Location = New System.Drawing.Point(378, 157)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(65, 65)
        Me.btnSave.TabIndex = 14
        Me.btnSave.Text = "Salva"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnReport
        '
        Me.btnReport.BackColor = System.Drawing.Color.SlateBlue
        Me.btnReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold)
        Me.btnReport.ForeColor = System.Drawing.Color.White
        Me.btnReport.Image = My.Resources.Resources.icnReport
        Me.btnReport.Location = New System.Drawing.Point(1, 157)
        Me.btnReport.Margin = New System.Windows.Forms.Padding(0)
        Me.btnReport.Name = "btnReport"
        Me.btnReport.Size = New System.Drawing.Size(65, 65)
        Me.btnReport.TabIndex = 15
        Me.btnReport.Text = "Segnala ad Zalvara"
        Me.btnReport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnReport.UseVisualStyleBackColor = False
        '
        'BloccaPlus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(444, 223)
        Me.Controls.Add(Me.btnReport)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.lblCharCount)
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.lblData)
        Me.Controls.Add(Me.sltDate)
        Me.Controls.Add(Me.chkTCookies)
        Me.Controls.Add(Me.chkMalware)
        Me.Controls.Add(Me.chkSpam)
        Me.Controls.Add(Me.chkScam)
        Me.Controls.Add(Me.chkAdv)
        Me.Controls.Add(Me.lblMotivo)
        Me.Controls.Add(Me.lblWebsite)
        Me.Controls.Add(Me.txtWebsite)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "BloccaPlus"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "BloccaPlus"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtWebsite As System.Windows.Forms.TextBox
    Friend WithEvents lblWebsite As System.Windows.Forms.Label
    Friend WithEvents lblMotivo As System.Windows.Forms.Label
    Friend WithEvents chkAdv As System.Windows.Forms.CheckBox
    Friend WithEvents chkScam As System.Windows.Forms.CheckBox
    Friend WithEvents chkSpam As System.Windows.Forms.CheckBox
    Friend WithEvents chkMalware As System.Windows.Forms.CheckBox
    Friend WithEvents chkTCookies As System.Windows.Forms.CheckBox
    Friend WithEvents sltDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblData As System.Windows.Forms.Label
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents lblCharCount As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnReport As System.Windows.Forms.Button
End Class
