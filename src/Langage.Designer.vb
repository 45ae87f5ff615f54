<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Langage
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DGV_langue = New System.Windows.Forms.DataGridView()
        Me.CTM_dgv = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CTM_insere_index_au_dessus = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTM_ajoute_index_fin = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CTM_supprime_ligne = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CTM_insere_categorie_au_dessus = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTM_ajoute_categorie_fin = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.TSM_Fichiers = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_charge_lng_source = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_charge_lng_dest = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_sauve_lng_source = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_sauve_lng_dest = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Edition = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_ed_replie = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_ed_deplie = New System.Windows.Forms.ToolStripMenuItem()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.SFD = New System.Windows.Forms.SaveFileDialog()
        Me.Col_ordre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_index = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_txtOr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_txtDest = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DGV_langue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CTM_dgv.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGV_langue
        '
        Me.DGV_langue.AllowUserToAddRows = False
        Me.DGV_langue.AllowUserToDeleteRows = False
        Me.DGV_langue.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_langue.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.DGV_langue.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_langue.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col_ordre, Me.Col_index, Me.Col_txtOr, Me.Col_txtDest})
        Me.DGV_langue.ContextMenuStrip = Me.CTM_dgv
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_langue.DefaultCellStyle = DataGridViewCellStyle1
        Me.DGV_langue.Location = New System.Drawing.Point(12, 27)
        Me.DGV_langue.Name = "DGV_langue"
        Me.DGV_langue.RowHeadersVisible = False
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_langue.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DGV_langue.Size = New System.Drawing.Size(631, 549)
        Me.DGV_langue.TabIndex = 0
        '
        'CTM_dgv
        '
        Me.CTM_dgv.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CTM_insere_index_au_dessus, Me.CTM_ajoute_index_fin, Me.ToolStripSeparator2, Me.CTM_supprime_ligne, Me.ToolStripSeparator3, Me.CTM_insere_categorie_au_dessus, Me.CTM_ajoute_categorie_fin})
        Me.CTM_dgv.Name = "CTM_dgv"
        Me.CTM_dgv.Size = New System.Drawing.Size(429, 126)
        '
        'CTM_insere_index_au_dessus
        '
        Me.CTM_insere_index_au_dessus.Name = "CTM_insere_index_au_dessus"
        Me.CTM_insere_index_au_dessus.Size = New System.Drawing.Size(428, 22)
        Me.CTM_insere_index_au_dessus.Text = "Insérer une ligne avec index au dessus de la cellule sélectionnée"
        '
        'CTM_ajoute_index_fin
        '
        Me.CTM_ajoute_index_fin.Name = "CTM_ajoute_index_fin"
        Me.CTM_ajoute_index_fin.Size = New System.Drawing.Size(428, 22)
        Me.CTM_ajoute_index_fin.Text = "Ajouter une ligne avec index en fin de table"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(425, 6)
        '
        'CTM_supprime_ligne
        '
        Me.CTM_supprime_ligne.Name = "CTM_supprime_ligne"
        Me.CTM_supprime_ligne.Size = New System.Drawing.Size(428, 22)
        Me.CTM_supprime_ligne.Text = "Supprimer les lignes ayant au moins une cellule de sélectionnée"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(425, 6)
        '
        'CTM_insere_categorie_au_dessus
        '
        Me.CTM_insere_categorie_au_dessus.Name = "CTM_insere_categorie_au_dessus"
        Me.CTM_insere_categorie_au_dessus.Size = New System.Drawing.Size(428, 22)
        Me.CTM_insere_categorie_au_dessus.Text = "Insérer une ligne avec catégorie au dessus de la cellule sélectionnée"
        '
        'CTM_ajoute_categorie_fin
        '
        Me.CTM_ajoute_categorie_fin.Name = "CTM_ajoute_categorie_fin"
        Me.CTM_ajoute_categorie_fin.Size = New System.Drawing.Size(428, 22)
        Me.CTM_ajoute_categorie_fin.Text = "Ajouter une ligne avec catégorie en fin de table"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Fichiers, Me.TSM_Edition})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(655, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'TSM_Fichiers
        '
        Me.TSM_Fichiers.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_charge_lng_source, Me.TSM_charge_lng_dest, Me.ToolStripSeparator1, Me.TSM_sauve_lng_source, Me.TSM_sauve_lng_dest})
        Me.TSM_Fichiers.Name = "TSM_Fichiers"
        Me.TSM_Fichiers.Size = New System.Drawing.Size(63, 20)
        Me.TSM_Fichiers.Text = "Langues"
        '
        'TSM_charge_lng_source
        '
        Me.TSM_charge_lng_source.Name = "TSM_charge_lng_source"
        Me.TSM_charge_lng_source.Size = New System.Drawing.Size(268, 22)
        Me.TSM_charge_lng_source.Text = "Charger la langue à traduire (source)"
        '
        'TSM_charge_lng_dest
        '
        Me.TSM_charge_lng_dest.Name = "TSM_charge_lng_dest"
        Me.TSM_charge_lng_dest.Size = New System.Drawing.Size(268, 22)
        Me.TSM_charge_lng_dest.Text = "Charger la langue de destination"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(265, 6)
        '
        'TSM_sauve_lng_source
        '
        Me.TSM_sauve_lng_source.Name = "TSM_sauve_lng_source"
        Me.TSM_sauve_lng_source.Size = New System.Drawing.Size(268, 22)
        Me.TSM_sauve_lng_source.Text = "Sauvegarder la langue source"
        '
        'TSM_sauve_lng_dest
        '
        Me.TSM_sauve_lng_dest.Name = "TSM_sauve_lng_dest"
        Me.TSM_sauve_lng_dest.Size = New System.Drawing.Size(268, 22)
        Me.TSM_sauve_lng_dest.Text = "Sauvegarder la langue de destination"
        '
        'TSM_Edition
        '
        Me.TSM_Edition.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_ed_replie, Me.TSM_ed_deplie})
        Me.TSM_Edition.Name = "TSM_Edition"
        Me.TSM_Edition.Size = New System.Drawing.Size(56, 20)
        Me.TSM_Edition.Text = "Edition"
        '
        'TSM_ed_replie
        '
        Me.TSM_ed_replie.Name = "TSM_ed_replie"
        Me.TSM_ed_replie.Size = New System.Drawing.Size(136, 22)
        Me.TSM_ed_replie.Text = "Replier tout"
        '
        'TSM_ed_deplie
        '
        Me.TSM_ed_deplie.Name = "TSM_ed_deplie"
        Me.TSM_ed_deplie.Size = New System.Drawing.Size(136, 22)
        Me.TSM_ed_deplie.Text = "Déplier tout"
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'Col_ordre
        '
        Me.Col_ordre.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Col_ordre.HeaderText = "Ordre"
        Me.Col_ordre.Name = "Col_ordre"
        Me.Col_ordre.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Col_ordre.Visible = False
        Me.Col_ordre.Width = 50
        '
        'Col_index
        '
        Me.Col_index.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Col_index.HeaderText = "Index"
        Me.Col_index.Name = "Col_index"
        Me.Col_index.ReadOnly = True
        Me.Col_index.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Col_index.Width = 50
        '
        'Col_txtOr
        '
        Me.Col_txtOr.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Col_txtOr.HeaderText = "Texte original"
        Me.Col_txtOr.Name = "Col_txtOr"
        Me.Col_txtOr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Col_txtDest
        '
        Me.Col_txtDest.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Col_txtDest.HeaderText = "Texte langue destination"
        Me.Col_txtDest.Name = "Col_txtDest"
        Me.Col_txtDest.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Langage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(655, 588)
        Me.Controls.Add(Me.DGV_langue)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Langage"
        Me.Text = "Langage"
        CType(Me.DGV_langue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CTM_dgv.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DGV_langue As System.Windows.Forms.DataGridView
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents TSM_Fichiers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_charge_lng_source As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_charge_lng_dest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSM_sauve_lng_source As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_sauve_lng_dest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_Edition As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SFD As System.Windows.Forms.SaveFileDialog
    Friend WithEvents CTM_dgv As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CTM_insere_index_au_dessus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CTM_ajoute_index_fin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CTM_supprime_ligne As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CTM_insere_categorie_au_dessus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CTM_ajoute_categorie_fin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_ed_replie As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_ed_deplie As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Col_ordre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_index As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_txtOr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_txtDest As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
