<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Opzioni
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
        Me.grpLingua = New System.Windows.Forms.GroupBox()
        Me.combo_scelta_lingua = New System.Windows.Forms.ComboBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.grpLingua.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpLingua
        '
        Me.grpLingua.Controls.Add(Me.combo_scelta_lingua)
        Me.grpLingua.ForeColor = System.Drawing.Color.White
        Me.grpLingua.Location = New System.Drawing.Point(13, 13)
        Me.grpLingua.Name = "grpLingua"
        Me.grpLingua.Size = New System.Drawing.Size(206, 64)
        Me.grpLingua.TabIndex = 0
        Me.grpLingua.TabStop = False
        Me.grpLingua.Text = "Lingua"
        '
        'combo_scelta_lingua
        '
        Me.combo_scelta_lingua.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combo_scelta_lingua.FormattingEnabled = True
        Me.combo_scelta_lingua.Location = New System.Drawing.Point(25, 22)
        Me.combo_scelta_lingua.Name = "combo_scelta_lingua"
        Me.combo_scelta_lingua.Size = New System.Drawing.Size(157, 21)
        Me.combo_scelta_lingua.TabIndex = 0
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold)
        Me.btnSave.ForeColor = System.Drawing.Color.White
        Me.btnSave.Image = Global.SiteLocker.My.Resources.icnSave1
        Me.btnSave.Location = New System.Drawing.Point(155, 84)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(65, 65)
        Me.btnSave.TabIndex = 15
        Me.btnSave.Text = "Salva"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'Opzioni
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(222, 151)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.grpLingua)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Opzioni"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Opzioni"
        Me.grpLingua.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpLingua As System.Windows.Forms.GroupBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents combo_scelta_lingua As System.Windows.Forms.ComboBox
End Class
