<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Info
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
        Me.components = New System.ComponentModel.Container()
        Me.lblSoftware = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblTranslation = New System.Windows.Forms.Label()
        Me.lblTranslationName = New System.Windows.Forms.Label()
        Me.lblAuthor = New System.Windows.Forms.Label()
        Me.lblAutorName = New System.Windows.Forms.LinkLabel()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtChangelog = New System.Windows.Forms.TextBox()
        Me.lbl_downloaddisponibile = New System.Windows.Forms.LinkLabel()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSoftware
        '
        Me.lblSoftware.AutoSize = True
        Me.lblSoftware.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSoftware.ForeColor = System.Drawing.Color.White
        Me.lblSoftware.Location = New System.Drawing.Point(239, 35)
        Me.lblSoftware.Name = "lblSoftware"
        Me.lblSoftware.Size = New System.Drawing.Size(153, 24)
        Me.lblSoftware.TabIndex = 0
        Me.lblSoftware.Text = "SiteLocker 0.10"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.site_locker
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(192, 192)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Image = My.Resources.Resources.zalvara
        Me.PictureBox2.Location = New System.Drawing.Point(267, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(100, 30)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 2
        Me.PictureBox2.TabStop = False
        '
        'lblTranslation
        '
        Me.lblTranslation.AutoSize = True
        Me.lblTranslation.ForeColor = System.Drawing.Color.White
        Me.lblTranslation.Location = New System.Drawing.Point(6, 16)
        Me.lblTranslation.Name = "lblTranslation"
        Me.lblTranslation.Size = New System.Drawing.Size(63, 13)
        Me.lblTranslation.TabIndex = 3
        Me.lblTranslation.Text = "Traduzione:"
        '
        'lblTranslationName
        '
        Me.lblTranslationName.AutoSize = True
        Me.lblTranslationName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTranslationName.ForeColor = System.Drawing.Color.White
        Me.lblTranslationName.Location = New System.Drawing.Point(6, 29)
        Me.lblTranslationName.Name = "lblTranslationName"
        Me.lblTranslationName.Size = New System.Drawing.Size(49, 13)
        Me.lblTranslationName.TabIndex = 4
        Me.lblTranslationName.Text = "Italiano"
        '
        'lblAuthor
        '
        Me.lblAuthor.AutoSize = True
        Me.lblAuthor.ForeColor = System.Drawing.Color.White
        Me.lblAuthor.Location = New System.Drawing.Point(6, 42)
        Me.lblAuthor.Name = "lblAuthor"
        Me.lblAuthor.Size = New System.Drawing.Size(41, 13)
        Me.lblAuthor.TabIndex = 5
        Me.lblAuthor.Text = "Autore:"
        '
        'lblAutorName
        '
        Me.lblAutorName.AutoSize = True
        Me.lblAutorName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutorName.ForeColor = System.Drawing.Color.White
        Me.lblAutorName.LinkColor = System.Drawing.Color.White
        Me.lblAutorName.Location = New System.Drawing.Point(5, 55)
        Me.lblAutorName.Name = "lblAutorName"
        Me.lblAutorName.Size = New System.Drawing.Size(58, 13)
        Me.lblAutorName.TabIndex = 6
        Me.lblAutorName.TabStop = True
        Me.lblAutorName.Text = "Zalvara"
        '
        'lblCopyright
        '
        Me.lblCopyright.AutoSize = True
        Me.lblCopyright.ForeColor = System.Drawing.Color.White
        Me.lblCopyright.Location = New System.Drawing.Point(230, 275)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(172, 13)
        Me.lblCopyright.TabIndex = 7
        Me.lblCopyright.Text = "Copyright (c) 2011 - 2013 Zalvara"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblTranslation)
        Me.GroupBox1.Controls.Add(Me.lblTranslationName)
        Me.GroupBox1.Controls.Add(Me.lblAutorName)
        Me.GroupBox1.Controls.Add(Me.lblAuthor)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 210)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(192, 78)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        '
        'txtChangelog
        '
        Me.txtChangelog.Location = New System.Drawing.Point(211, 65)
        Me.txtChangelog.Multiline = True
        Me.txtChangelog.Name = "txtChangelog"
        Me.txtChangelog.ReadOnly = True
        Me.txtChangelog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtChangelog.Size = New System.Drawing.Size(181, 207)
        Me.txtChangelog.TabIndex = 9
        '
        'lbl_downloaddisponibile
        '
        Me.lbl_downloaddisponibile.AutoSize = True
        Me.lbl_downloaddisponibile.LinkColor = System.Drawing.Color.White
        Me.lbl_downloaddisponibile.Location = New System.Drawing.Point(13, 294)
        Me.lbl_downloaddisponibile.Name = "lbl_downloaddisponibile"
        Me.lbl_downloaddisponibile.Size = New System.Drawing.Size(246, 13)
        Me.lbl_downloaddisponibile.TabIndex = 11
        Me.lbl_downloaddisponibile.TabStop = True
        Me.lbl_downloaddisponibile.Text = "Clicca per controllare la presenza di nuove versioni"
        Me.lbl_downloaddisponibile.VisitedLinkColor = System.Drawing.Color.LightGray
        '
        'Info
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(404, 316)
        Me.Controls.Add(Me.lbl_downloaddisponibile)
        Me.Controls.Add(Me.txtChangelog)
        Me.Controls.Add(Me.lblSoftware)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Info"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Zalvara SiteLocker 0.10"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSoftware As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTranslation As System.Windows.Forms.Label
    Friend WithEvents lblTranslationName As System.Windows.Forms.Label
    Friend WithEvents lblAuthor As System.Windows.Forms.Label
    Friend WithEvents lblAutorName As System.Windows.Forms.LinkLabel
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtChangelog As System.Windows.Forms.TextBox
    Friend WithEvents lbl_downloaddisponibile As System.Windows.Forms.LinkLabel
End Class
