<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SiteLocker
    Inherits System.Windows.Forms.Form

    'Form sovrascrive il metodo Dispose per pulire l'elenco dei componenti.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SiteLocker))
        Me.barra_menu = New System.Windows.Forms.MenuStrip()
        Me.menu_file = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_database = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_opzioni = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menu_exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_help = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_website = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_forum = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.menu_info = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtWebSite = New System.Windows.Forms.TextBox()
        Me.lstElencoSiti = New System.Windows.Forms.ListView()
        Me.colName = New System.Windows.Forms.ColumnHeader()
        Me.colStatus = New System.Windows.Forms.ColumnHeader()
        Me.colReason = New System.Windows.Forms.ColumnHeader()
        Me.colDate = New System.Windows.Forms.ColumnHeader()
        Me.colNote = New System.Windows.Forms.ColumnHeader()
        Me.lblIndirizzoSitoWeb = New System.Windows.Forms.Label()
        Me.lblSitiBloccati = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblFiltroPersonale = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblDatabase = New System.Windows.Forms.ToolStripStatusLabel()
        Me.barra_stato = New System.Windows.Forms.StatusStrip()
        Me.stsSaveIcon = New System.Windows.Forms.ToolStripSplitButton()
        Me.btnBloccaAvanzato = New System.Windows.Forms.Button()
        Me.btnEsporta = New System.Windows.Forms.Button()
        Me.btnImporta = New System.Windows.Forms.Button()
        Me.btnSblocca = New System.Windows.Forms.Button()
        Me.btnBlocca = New System.Windows.Forms.Button()
        Me.btnSizeForm = New System.Windows.Forms.Button()
        Me.dlgEsporta = New System.Windows.Forms.SaveFileDialog()
        Me.dlgImporta = New System.Windows.Forms.OpenFileDialog()
        Me.CtxDatabase = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CtxSblocca = New System.Windows.Forms.ToolStripMenuItem()
        Me.CtxEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.CtxReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.barra_menu.SuspendLayout()
        Me.barra_stato.SuspendLayout()
        Me.CtxDatabase.SuspendLayout()
        Me.SuspendLayout()
        '
        'barra_menu
        '
        Me.barra_menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_file, Me.menu_help})
        Me.barra_menu.Location = New System.Drawing.Point(0, 0)
        Me.barra_menu.Name = "barra_menu"
        Me.barra_menu.Size = New System.Drawing.Size(360, 24)
        Me.barra_menu.TabIndex = 0
        Me.barra_menu.Text = "MenuStrip1"
        '
        'menu_file
        '
        Me.menu_file.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_database, Me.menu_opzioni, Me.ToolStripSeparator1, Me.menu_exit})
        Me.menu_file.Name = "menu_file"
        Me.menu_file.Size = New System.Drawing.Size(37, 20)
        Me.menu_file.Text = "File"
        '
        'menu_database
        '
        Me.menu_database.Name = "menu_database"
        Me.menu_database.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.menu_database.Size = New System.Drawing.Size(223, 22)
        Me.menu_database.Text = "Database Zalvara"
        '
        'menu_opzioni
        '
        Me.menu_opzioni.Name = "menu_opzioni"
        Me.menu_opzioni.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.menu_opzioni.Size = New System.Drawing.Size(223, 22)
        Me.menu_opzioni.Text = "Opzioni"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(220, 6)
        '
        'menu_exit
        '
        Me.menu_exit.Name = "menu_exit"
        Me.menu_exit.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.menu_exit.Size = New System.Drawing.Size(223, 22)
        Me.menu_exit.Text = "Esci"
        '
        'menu_help
        '
        Me.menu_help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_website, Me.menu_forum, Me.ToolStripSeparator2, Me.menu_info})
        Me.menu_help.Name = "menu_help"
        Me.menu_help.Size = New System.Drawing.Size(24, 20)
        Me.menu_help.Text = "?"
        '
        'menu_website
        '
        Me.menu_website.Name = "menu_website"
        Me.menu_website.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.menu_website.Size = New System.Drawing.Size(187, 22)
        Me.menu_website.Text = "Sito Web"
        '
        'menu_forum
        '
        Me.menu_forum.Name = "menu_forum"
        Me.menu_forum.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.menu_forum.Size = New System.Drawing.Size(187, 22)
        Me.menu_forum.Text = "Forum"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(184, 6)
        '
        'menu_info
        '
        Me.menu_info.Name = "menu_info"
        Me.menu_info.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.menu_info.Size = New System.Drawing.Size(187, 22)
        Me.menu_info.Text = "Informazioni"
        '
        'txtWebSite
        '
        Me.txtWebSite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWebSite.Location = New System.Drawing.Point(12, 48)
        Me.txtWebSite.Name = "txtWebSite"
        Me.txtWebSite.Size = New System.Drawing.Size(336, 20)
        Me.txtWebSite.TabIndex = 1
        '
        'lstElencoSiti
        '
        Me.lstElencoSiti.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colStatus, Me.colReason, Me.colDate, Me.colNote})
        Me.lstElencoSiti.FullRowSelect = True
        Me.lstElencoSiti.GridLines = True
        Me.lstElencoSiti.Location = New System.Drawing.Point(0, 138)
        Me.lstElencoSiti.MultiSelect = False
        Me.lstElencoSiti.Name = "lstElencoSiti"
        Me.lstElencoSiti.ShowGroups = False
        Me.lstElencoSiti.ShowItemToolTips = True
        Me.lstElencoSiti.Size = New System.Drawing.Size(359, 188)
        Me.lstElencoSiti.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstElencoSiti.TabIndex = 7
        Me.lstElencoSiti.UseCompatibleStateImageBehavior = False
        Me.lstElencoSiti.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "Nome"
        Me.colName.Width = 80
        '
        'colStatus
        '
        Me.colStatus.Text = "Stato"
        '
        'colReason
        '
        Me.colReason.Text = "Motivo"
        Me.colReason.Width = 70
        '
        'colDate
        '
        Me.colDate.Text = "Data"
        Me.colDate.Width = 70
        '
        'colNote
        '
        Me.colNote.Text = "Note"
        Me.colNote.Width = 70
        '
        'lblIndirizzoSitoWeb
        '
        Me.lblIndirizzoSitoWeb.AutoSize = True
        Me.lblIndirizzoSitoWeb.ForeColor = System.Drawing.Color.White
        Me.lblIndirizzoSitoWeb.Location = New System.Drawing.Point(12, 32)
        Me.lblIndirizzoSitoWeb.Name = "lblIndirizzoSitoWeb"
        Me.lblIndirizzoSitoWeb.Size = New System.Drawing.Size(95, 13)
        Me.lblIndirizzoSitoWeb.TabIndex = 10
        Me.lblIndirizzoSitoWeb.Text = "Indirizzo Sito Web:"
        '
        'lblSitiBloccati
        '
        Me.lblSitiBloccati.BackColor = System.Drawing.Color.Transparent
        Me.lblSitiBloccati.Name = "lblSitiBloccati"
        Me.lblSitiBloccati.Size = New System.Drawing.Size(71, 19)
        Me.lblSitiBloccati.Text = "Siti bloccati:"
        '
        'lblFiltroPersonale
        '
        Me.lblFiltroPersonale.BackColor = System.Drawing.Color.Transparent
        Me.lblFiltroPersonale.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblFiltroPersonale.Name = "lblFiltroPersonale"
        Me.lblFiltroPersonale.Size = New System.Drawing.Size(104, 19)
        Me.lblFiltroPersonale.Text = "Filtro Personale: 0"
        '
        'lblDatabase
        '
        Me.lblDatabase.BackColor = System.Drawing.Color.Transparent
        Me.lblDatabase.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblDatabase.Name = "lblDatabase"
        Me.lblDatabase.Size = New System.Drawing.Size(121, 19)
        Me.lblDatabase.Text = "Database Zalvara: 0"
        '
        'barra_stato
        '
        Me.barra_stato.GripMargin = New System.Windows.Forms.Padding(0)
        Me.barra_stato.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblSitiBloccati, Me.lblFiltroPersonale, Me.lblDatabase, Me.stsSaveIcon})
        Me.barra_stato.Location = New System.Drawing.Point(0, 344)
        Me.barra_stato.Name = "barra_stato"
        Me.barra_stato.Size = New System.Drawing.Size(360, 24)
        Me.barra_stato.SizingGrip = False
        Me.barra_stato.TabIndex = 9
        Me.barra_stato.Text = "StatusStrip1"
        '
        'stsSaveIcon
        '
        Me.stsSaveIcon.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.stsSaveIcon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.stsSaveIcon.DropDownButtonWidth = 0
        Me.stsSaveIcon.Image = My.Resources.Resources.icnSave
        Me.stsSaveIcon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.stsSaveIcon.Margin = New System.Windows.Forms.Padding(22, 2, 0, 0)
        Me.stsSaveIcon.Name = "stsSaveIcon"
        Me.stsSaveIcon.Size = New System.Drawing.Size(21, 22)
        Me.stsSaveIcon.Text = "ToolStripSplitButton1"
        Me.stsSaveIcon.Visible = False
        '
        'btnBloccaAvanzato
        '
        Me.btnBloccaAvanzato.BackColor = System.Drawing.Color.DarkRed
        Me.btnBloccaAvanzato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBloccaAvanzato.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold)
        Me.btnBloccaAvanzato.ForeColor = System.Drawing.Color.White
        Me.btnBloccaAvanzato.Image = My.Resources.Resources.icnLockPlus
        Me.btnBloccaAvanzato.Location = New System.Drawing.Point(78, 71)
        Me.btnBloccaAvanzato.Name = "btnBloccaAvanzato"
        Me.btnBloccaAvanzato.Size = New System.Drawing.Size(65, 65)
        Me.btnBloccaAvanzato.TabIndex = 3
        Me.btnBloccaAvanzato.Text = "Blocca+"
        Me.btnBloccaAvanzato.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnBloccaAvanzato.UseVisualStyleBackColor = False
        '
        'btnEsporta
        '
        Me.btnEsporta.BackColor = System.Drawing.Color.CornflowerBlue
        Me.btnEsporta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEsporta.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold)
        Me.btnEsporta.ForeColor = System.Drawing.Color.White
        Me.btnEsporta.Image = My.Resources.Resources.icnExport
        Me.btnEsporta.Location = New System.Drawing.Point(283, 71)
        Me.btnEsporta.Name = "btnEsporta"
        Me.btnEsporta.Size = New System.Drawing.Size(65, 65)
        Me.btnEsporta.TabIndex = 6
        Me.btnEsporta.Text = "Esporta"
        Me.btnEsporta.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnEsporta.UseVisualStyleBackColor = False
        '
        'btnImporta
        '
        Me.btnImporta.BackColor = System.Drawing.Color.SkyBlue
        Me.btnImporta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnImporta.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold)
        Me.btnImporta.ForeColor = System.Drawing.Color.White
        Me.btnImporta.Image = My.Resources.Resources.icnImport
        Me.btnImporta.Location = New System.Drawing.Point(217, 71)
        Me.btnImporta.Name = "btnImporta"
        Me.btnImporta.Size = New System.Drawing.Size(65, 65)
        Me.btnImporta.TabIndex = 5
        Me.btnImporta.Text = "Importa"
        Me.btnImporta.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnImporta.UseVisualStyleBackColor = False
        '
        'btnSblocca
        '
        Me.btnSblocca.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.btnSblocca.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSblocca.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold)
        Me.btnSblocca.ForeColor = System.Drawing.Color.White
        Me.btnSblocca.Image = My.Resources.Resources.icnUnlock
        Me.btnSblocca.Location = New System.Drawing.Point(144, 71)
        Me.btnSblocca.Name = "btnSblocca"
        Me.btnSblocca.Size = New System.Drawing.Size(65, 65)
        Me.btnSblocca.TabIndex = 4
        Me.btnSblocca.Text = "Sblocca"
        Me.btnSblocca.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnSblocca.UseVisualStyleBackColor = False
        '
        'btnBlocca
        '
        Me.btnBlocca.BackColor = System.Drawing.Color.DarkRed
        Me.btnBlocca.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBlocca.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold)
        Me.btnBlocca.ForeColor = System.Drawing.Color.White
        Me.btnBlocca.Image = My.Resources.Resources.icnLock
        Me.btnBlocca.Location = New System.Drawing.Point(12, 71)
        Me.btnBlocca.Name = "btnBlocca"
        Me.btnBlocca.Size = New System.Drawing.Size(65, 65)
        Me.btnBlocca.TabIndex = 2
        Me.btnBlocca.Text = "Blocca"
        Me.btnBlocca.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnBlocca.UseVisualStyleBackColor = False
        '
        'btnSizeForm
        '
        Me.btnSizeForm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSizeForm.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSizeForm.Image = My.Resources.Resources.icnMore
        Me.btnSizeForm.Location = New System.Drawing.Point(0, 328)
        Me.btnSizeForm.Name = "btnSizeForm"
        Me.btnSizeForm.Size = New System.Drawing.Size(360, 18)
        Me.btnSizeForm.TabIndex = 8
        Me.btnSizeForm.UseMnemonic = False
        Me.btnSizeForm.UseVisualStyleBackColor = True
        '
        'dlgEsporta
        '
        Me.dlgEsporta.Filter = "SiteLocker Database File|*.sldb"
        '
        'dlgImporta
        '
        Me.dlgImporta.Filter = "SiteLocker Database File|*.sldb|SiteLocker Old Database|*.slpf|Text File|*.txt"
        '
        'CtxDatabase
        '
        Me.CtxDatabase.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CtxSblocca, Me.CtxEdit, Me.CtxReport})
        Me.CtxDatabase.Name = "CtxDatabase"
        Me.CtxDatabase.Size = New System.Drawing.Size(182, 70)
        '
        'CtxSblocca
        '
        Me.CtxSblocca.Image = My.Resources.Resources.unlock_black
        Me.CtxSblocca.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.CtxSblocca.Name = "CtxSblocca"
        Me.CtxSblocca.Size = New System.Drawing.Size(181, 22)
        Me.CtxSblocca.Text = "Sblocca"
        '
        'CtxEdit
        '
        Me.CtxEdit.Image = My.Resources.Resources.icnEdit
        Me.CtxEdit.Name = "CtxEdit"
        Me.CtxEdit.Size = New System.Drawing.Size(181, 22)
        Me.CtxEdit.Text = "Modifica"
        '
        'CtxReport
        '
        Me.CtxReport.Image = My.Resources.Resources.icnSubmit
        Me.CtxReport.Name = "CtxReport"
        Me.CtxReport.Size = New System.Drawing.Size(181, 22)
        Me.CtxReport.Text = "Segnala ad Zalvara"
        '
        'SiteLocker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(360, 368)
        Me.Controls.Add(Me.lblIndirizzoSitoWeb)
        Me.Controls.Add(Me.btnBloccaAvanzato)
        Me.Controls.Add(Me.btnEsporta)
        Me.Controls.Add(Me.btnImporta)
        Me.Controls.Add(Me.btnSblocca)
        Me.Controls.Add(Me.btnBlocca)
        Me.Controls.Add(Me.txtWebSite)
        Me.Controls.Add(Me.btnSizeForm)
        Me.Controls.Add(Me.barra_stato)
        Me.Controls.Add(Me.barra_menu)
        Me.Controls.Add(Me.lstElencoSiti)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.barra_menu
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(370, 400)
        Me.MinimumSize = New System.Drawing.Size(370, 210)
        Me.Name = "SiteLocker"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Zalvara SiteLocker"
        Me.barra_menu.ResumeLayout(False)
        Me.barra_menu.PerformLayout()
        Me.barra_stato.ResumeLayout(False)
        Me.barra_stato.PerformLayout()
        Me.CtxDatabase.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents barra_menu As System.Windows.Forms.MenuStrip
    Friend WithEvents menu_file As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menu_help As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnSizeForm As System.Windows.Forms.Button
    Friend WithEvents txtWebSite As System.Windows.Forms.TextBox
    Friend WithEvents btnBlocca As System.Windows.Forms.Button
    Friend WithEvents btnSblocca As System.Windows.Forms.Button
    Friend WithEvents btnImporta As System.Windows.Forms.Button
    Friend WithEvents btnEsporta As System.Windows.Forms.Button
    Friend WithEvents menu_database As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menu_exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menu_website As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menu_info As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menu_forum As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lstElencoSiti As System.Windows.Forms.ListView
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents colReason As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents colNote As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnBloccaAvanzato As System.Windows.Forms.Button
    Friend WithEvents lblIndirizzoSitoWeb As System.Windows.Forms.Label
    Friend WithEvents lblSitiBloccati As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblFiltroPersonale As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblDatabase As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stsSaveIcon As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents barra_stato As System.Windows.Forms.StatusStrip
    Friend WithEvents dlgEsporta As System.Windows.Forms.SaveFileDialog
    Friend WithEvents dlgImporta As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CtxDatabase As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CtxSblocca As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CtxEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CtxReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menu_opzioni As System.Windows.Forms.ToolStripMenuItem
End Class
