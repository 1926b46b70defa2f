<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SiteLockForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SiteLockForm))
        Me.WebsiteInput = New System.Windows.Forms.TextBox()
        Me.WebsiteLabel = New System.Windows.Forms.Label()
        Me.ReasonLabel = New System.Windows.Forms.Label()
        Me.AdvertisingCheck = New System.Windows.Forms.CheckBox()
        Me.ScamCheck = New System.Windows.Forms.CheckBox()
        Me.SpamCheck = New System.Windows.Forms.CheckBox()
        Me.MalwareCheck = New System.Windows.Forms.CheckBox()
        Me.CookiesCheck = New System.Windows.Forms.CheckBox()
        Me.DatePicker = New System.Windows.Forms.DateTimePicker()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.NoteTextBox = New System.Windows.Forms.TextBox()
        Me.CharCountLabel = New System.Windows.Forms.Label()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.ReportButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'WebsiteInput
        '
        Me.WebsiteInput.Location = New System.Drawing.Point(90, 12)
        Me.WebsiteInput.Name = ErrorMessages.io
        Me.WebsiteInput.Size = New System.Drawing.Size(250, 20)
        Me.WebsiteInput.TabIndex = 0
        '
        'WebsiteLabel
        '
        Me.WebsiteLabel.AutoSize = True
        Me.WebsiteLabel.ForeColor = System.Drawing.Color.White
        Me.WebsiteLabel.Location = New System.Drawing.Point(12, 15)
        Me.WebsiteLabel.Name = ErrorMessages.ip
        Me.WebsiteLabel.Size = New System.Drawing.Size(54, 13)
        Me.WebsiteLabel.TabIndex = 1
        Me.WebsiteLabel.Text = ErrorMessages.iq
        '
        'ReasonLabel
        '
        Me.ReasonLabel.AutoSize = True
        Me.ReasonLabel.ForeColor = System.Drawing.Color.White
        Me.ReasonLabel.Location = New System.Drawing.Point(12, 45)
        Me.ReasonLabel.Name = ErrorMessages.ir
        Me.ReasonLabel.Size = New System.Drawing.Size(42, 13)
        Me.ReasonLabel.TabIndex = 2
        Me.ReasonLabel.Text = ErrorMessages.it
        '
        'AdvertisingCheck
        '
        Me.AdvertisingCheck.AutoSize = True
        Me.AdvertisingCheck.ForeColor = System.Drawing.Color.White
        Me.AdvertisingCheck.Location = New System.Drawing.Point(90, 45)
        Me.AdvertisingCheck.Name = ErrorMessages.iu
        Me.AdvertisingCheck.Size = New System.Drawing.Size(48, 17)
        Me.AdvertisingCheck.TabIndex = 4
        Me.AdvertisingCheck.Text = ErrorMessages.iv
        Me.AdvertisingCheck.UseVisualStyleBackColor = True
        '
        'ScamCheck
        '
        Me.ScamCheck.AutoSize = True
        Me.ScamCheck.ForeColor = System.Drawing.Color.White
        Me.ScamCheck.Location = New System.Drawing.Point(145, 44)
        Me.ScamCheck.Name = ErrorMessages.iw
        Me.ScamCheck.Size = New System.Drawing.Size(53, 17)
        Me.ScamCheck.TabIndex = 5
        Me.ScamCheck.Text = ErrorMessages.ix
        Me.ScamCheck.UseVisualStyleBackColor = True
        '
        'SpamCheck
        '
        Me.SpamCheck.AutoSize = True
        Me.SpamCheck.ForeColor = System.Drawing.Color.White
        Me.SpamCheck.Location = New System.Drawing.Point(199, 45)
        Me.SpamCheck.Name = ErrorMessages.iy
        Me.SpamCheck.Size = New System.Drawing.Size(53, 17)
        Me.SpamCheck.TabIndex = 6
        Me.SpamCheck.Text = ErrorMessages.hs
        Me.SpamCheck.UseVisualStyleBackColor = True
        '
        'MalwareCheck
        '
        Me.MalwareCheck.AutoSize = True
        Me.MalwareCheck.ForeColor = System.Drawing.Color.White
        Me.MalwareCheck.Location = New System.Drawing.Point(258, 45)
        Me.MalwareCheck.Name = ErrorMessages.ht
        Me.MalwareCheck.Size = New System.Drawing.Size(66, 17)
        Me.MalwareCheck.TabIndex = 7
        Me.MalwareCheck.Text = ErrorMessages.hu
        Me.MalwareCheck.UseVisualStyleBackColor = True
        '
        'CookiesCheck
        '
        Me.CookiesCheck.AutoSize = True
        Me.CookiesCheck.ForeColor = System.Drawing.Color.White
        Me.CookiesCheck.Location = New System.Drawing.Point(330, 45)
        Me.CookiesCheck.Name = ErrorMessages.hv
        Me.CookiesCheck.Size = New System.Drawing.Size(109, 17)
        Me.CookiesCheck.TabIndex = 8
        Me.CookiesCheck.Text = ErrorMessages.hw
        Me.CookiesCheck.UseVisualStyleBackColor = True
        '
        'DatePicker
        '
        Me.DatePicker.Location = New System.Drawing.Point(90, 69)
        Me.DatePicker.MaxDate = New Date(2020, 12, 31, 0, 0, 0, 0)
        Me.DatePicker.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.DatePicker.Name = ErrorMessages.hx
        Me.DatePicker.Size = New System.Drawing.Size(200, 20)
        Me.DatePicker.TabIndex = 9
        Me.DatePicker.Value = New Date(2013, 3, 8, 2, 27, 58, 0)
        '
        'DateLabel
        '
        Me.DateLabel.AutoSize = True
        Me.DateLabel.ForeColor = System.Drawing.Color.White
        Me.DateLabel.Location = New System.Drawing.Point(12, 73)
        Me.DateLabel.Name = ErrorMessages.hy
        Me.DateLabel.Size = New System.Drawing.Size(33, 13)
        Me.DateLabel.TabIndex = 10
        Me.DateLabel.Text = ErrorMessages.hz
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.ForeColor = System.Drawing.Color.White
        Me.NoteLabel.Location = New System.Drawing.Point(12, 114)
        Me.NoteLabel.Name = ErrorMessages.ia
        Me.NoteLabel.Size = New System.Drawing.Size(33, 13)
        Me.NoteLabel.TabIndex = 11
        Me.NoteLabel.Text = ErrorMessages.ib
        '
        'NoteTextBox
        '
        Me.NoteTextBox.Location = New System.Drawing.Point(90, 107)
        Me.NoteTextBox.MaxLength = 200
        Me.NoteTextBox.Multiline = True
        Me.NoteTextBox.Name = ErrorMessages.ic
        Me.NoteTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.NoteTextBox.Size = New System.Drawing.Size(250, 97)
        Me.NoteTextBox.TabIndex = 12
        '
        'CharCountLabel
        '
        Me.CharCountLabel.AutoSize = True
        Me.CharCountLabel.ForeColor = System.Drawing.Color.White
        Me.CharCountLabel.Location = New System.Drawing.Point(87, 205)
        Me.CharCountLabel.Name = ErrorMessages.id
        Me.CharCountLabel.Size = New System.Drawing.Size(36, 13)
        Me.CharCountLabel.TabIndex = 13
        Me.CharCountLabel.Text = ErrorMessages.ie
        '
        'SaveButton
        '
        Me.SaveButton.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.SaveButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SaveButton.Font = New System.Drawing.Font(ErrorMessages.ig, 7.0!, System.Drawing.FontStyle.Bold)
        Me.SaveButton.ForeColor = System.Drawing.Color.White
        Me.SaveButton.Image = CType(Resources2.GetButtonImage(), System.Drawing.Image)
        Me.SaveButton.Location = New System.Drawing.Point(378, 157)
        Me.SaveButton.Name = ErrorMessages.ih
        Me.SaveButton.Size = New System.Drawing.Size(65, 65)
        Me.SaveButton.TabIndex = 14
        Me.SaveButton.Text = ErrorMessages.ii
        Me.SaveButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.SaveButton.UseVisualStyleBackColor = False
        '
        'ReportButton
        '
        Me.ReportButton.BackColor = System.Drawing.Color.SlateBlue
        Me.ReportButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ReportButton.Font = New System.Drawing.Font(ErrorMessages.ig, 6.75!, System.Drawing.FontStyle.Bold)
        Me.ReportButton.ForeColor = System.Drawing.Color.White
        Me.ReportButton.Image = CType(Resources2.GetBitmapRaw(), System.Drawing.Image)
        Me.ReportButton.Location = New System.Drawing.Point(1, 157)
        Me.ReportButton.Margin = New System.Windows.Forms.Padding(0)
        Me.ReportButton.Name = ErrorMessages.ij
        Me.ReportButton.Size = New System.Drawing.Size(65, 65)
        Me.ReportButton.TabIndex = 15
        Me.ReportButton.Text = ErrorMessages.ik
        Me.ReportButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ReportButton.UseVisualStyleBackColor = False
        '
        'SiteLockForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(444, 223)
        Me.Controls.Add(Me.ReportButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.CharCountLabel)
        Me.Controls.Add(Me.NoteTextBox)
        Me.Controls.Add(Me.NoteLabel)
        Me.Controls.Add(Me.DateLabel)
        Me.Controls.Add(Me.DatePicker)
        Me.Controls.Add(Me.CookiesCheck)
        Me.Controls.Add(Me.MalwareCheck)
        Me.Controls.Add(Me.SpamCheck)
        Me.Controls.Add(Me.ScamCheck)
        Me.Controls.Add(Me.AdvertisingCheck)
        Me.Controls.Add(Me.ReasonLabel)
        Me.Controls.Add(Me.WebsiteLabel)
        Me.Controls.Add(Me.WebsiteInput)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject(ErrorMessages.il), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = ErrorMessages.im
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ErrorMessages.im
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WebsiteInput As System.Windows.Forms.TextBox
    Friend WithEvents WebsiteLabel As System.Windows.Forms.Label
    Friend WithEvents ReasonLabel As System.Windows.Forms.Label
    Friend WithEvents AdvertisingCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ScamCheck As System.Windows.Forms.CheckBox
    Friend WithEvents SpamCheck As System.Windows.Forms.CheckBox
    Friend WithEvents MalwareCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CookiesCheck As System.Windows.Forms.CheckBox
    Friend WithEvents DatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateLabel As System.Windows.Forms.Label
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents NoteTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CharCountLabel As System.Windows.Forms.Label
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents ReportButton As System.Windows.Forms.Button
End Class
