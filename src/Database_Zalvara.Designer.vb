<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Database_Zalvara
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
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New System.Windows.Forms.ListViewItem.ListViewSubItem() {New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "prova"), New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "ciao", System.Drawing.Color.Maroon, System.Drawing.Color.Gray, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)))}, -1)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Database_Zalvara))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblDatabaseVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblSitiBloccati = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnSblocca = New System.Windows.Forms.Button()
        Me.btnAggiorna = New System.Windows.Forms.Button()
        Me.lstDatabaseZalvara = New System.Windows.Forms.ListView()
        Me.colSite = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colReason = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colVerify = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.banner_Zalvara = New System.Windows.Forms.PictureBox()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.banner_Zalvara, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblDatabaseVersion, Me.lblSitiBloccati})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 288)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(464, 24)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblDatabaseVersion
        '
        Me.lblDatabaseVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblDatabaseVersion.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblDatabaseVersion.Name = "lblDatabaseVersion"
        Me.lblDatabaseVersion.Size = New System.Drawing.Size(119, 19)
        Me.lblDatabaseVersion.Text = "Versione Database: 0"
        '
        'lblSitiBloccati
        '
        Me.lblSitiBloccati.BackColor = System.Drawing.Color.Transparent
        Me.lblSitiBloccati.Name = "lblSitiBloccati"
        Me.lblSitiBloccati.Size = New System.Drawing.Size(80, 19)
        Me.lblSitiBloccati.Text = "Siti Bloccati: 0"
        '
        'btnSblocca
        '
        Me.btnSblocca.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.btnSblocca.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSblocca.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold)
        Me.btnSblocca.ForeColor = System.Drawing.Color.White
        Me.btnSblocca.Image = My.Resources.Resources.icnUnlock
        Me.btnSblocca.Location = New System.Drawing.Point(12, 12)
        Me.btnSblocca.Name = "btnSblocca"
        Me.btnSblocca.Size = New System.Drawing.Size(67, 67)
        Me.btnSblocca.TabIndex = 1
        Me.btnSblocca.Text = "Sblocca"
        Me.btnSblocca.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnSblocca.UseVisualStyleBackColor = False
        '
        'btnAggiorna
        '
        Me.btnAggiorna.BackColor = System.Drawing.Color.MediumPurple
        Me.btnAggiorna.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAggiorna.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold)
        Me.btnAggiorna.ForeColor = System.Drawing.Color.White
        Me.btnAggiorna.Image = My.Resources.Resources.icnUpdate
        Me.btnAggiorna.Location = New System.Drawing.Point(385, 12)
        Me.btnAggiorna.Name = "btnAggiorna"
        Me.btnAggiorna.Size = New System.Drawing.Size(67, 67)
        Me.btnAggiorna.TabIndex = 2
        Me.btnAggiorna.Text = "Aggiorna"
        Me.btnAggiorna.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnAggiorna.UseVisualStyleBackColor = False
        '
        'lstDatabaseZalvara
        '
        Me.lstDatabaseZalvara.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSite, Me.colStatus, Me.colReason, Me.colVerify})
        Me.lstDatabaseZalvara.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lstDatabaseZalvara.FullRowSelect = True
        Me.lstDatabaseZalvara.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem5})
        Me.lstDatabaseZalvara.Location = New System.Drawing.Point(0, 85)
        Me.lstDatabaseZalvara.MultiSelect = False
        Me.lstDatabaseZalvara.Name = "lstDatabaseZalvara"
        Me.lstDatabaseZalvara.Size = New System.Drawing.Size(464, 203)
        Me.lstDatabaseZalvara.TabIndex = 0
        Me.lstDatabaseZalvara.UseCompatibleStateImageBehavior = False
        Me.lstDatabaseZalvara.View = System.Windows.Forms.View.Details
        '
        'colSite
        '
        Me.colSite.Text = "Sito"
        Me.colSite.Width = 150
        '
        'colStatus
        '
        Me.colStatus.Text = "Stato"
        Me.colStatus.Width = 70
        '
        'colReason
        '
        Me.colReason.Text = "Motivo"
        Me.colReason.Width = 100
        '
        'colVerify
        '
        Me.colVerify.Text = "Verifica"
        Me.colVerify.Width = 75
        '
        'banner_Zalvara
        '
        Me.banner_Zalvara.Cursor = System.Windows.Forms.Cursors.Hand
        Me.banner_Zalvara.Location = New System.Drawing.Point(97, 12)
        Me.banner_Zalvara.Name = "banner_Zalvara"
        Me.banner_Zalvara.Size = New System.Drawing.Size(270, 67)
        Me.banner_Zalvara.TabIndex = 4
        Me.banner_Zalvara.TabStop = False
        '
        'Database_Zalvara
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(464, 312)
        Me.Controls.Add(Me.banner_Zalvara)
        Me.Controls.Add(Me.btnAggiorna)
        Me.Controls.Add(Me.btnSblocca)
        Me.Controls.Add(Me.lstDatabaseZalvara)
        Me.Controls.Add(Me.StatusStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(474, 344)
        Me.MinimumSize = New System.Drawing.Size(474, 344)
        Me.Name = "Database_Zalvara"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Database Zalvara"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.banner_Zalvara, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblDatabaseVersion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblSitiBloccati As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnSblocca As System.Windows.Forms.Button
    Friend WithEvents btnAggiorna As System.Windows.Forms.Button
    Friend WithEvents lstDatabaseZalvara As System.Windows.Forms.ListView
    Friend WithEvents colSite As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents colReason As System.Windows.Forms.ColumnHeader
    Friend WithEvents colVerify As System.Windows.Forms.ColumnHeader
    Friend WithEvents banner_Zalvara As System.Windows.Forms.PictureBox
End Class
