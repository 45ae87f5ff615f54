<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditSeq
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
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.BT_ajout = New System.Windows.Forms.Button()
        Me.BT_suppr = New System.Windows.Forms.Button()
        Me.CB_sequences = New System.Windows.Forms.ComboBox()
        Me.CB_commandes = New System.Windows.Forms.ComboBox()
        Me.BT_inserer = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BT_sauvegarde = New System.Windows.Forms.Button()
        Me.BT_loadSeq = New System.Windows.Forms.Button()
        Me.BT_commande = New System.Windows.Forms.Button()
        Me.Timer_load = New System.Windows.Forms.Timer(Me.components)
        Me.BT_test = New System.Windows.Forms.Button()
        Me.Col_commande = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_blabla = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DGV.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.DGV.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col_commande, Me.Col_blabla})
        Me.DGV.Location = New System.Drawing.Point(12, 12)
        Me.DGV.Name = "DGV"
        Me.DGV.RowHeadersVisible = False
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(438, 426)
        Me.DGV.TabIndex = 0
        '
        'BT_ajout
        '
        Me.BT_ajout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BT_ajout.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BT_ajout.Location = New System.Drawing.Point(461, 121)
        Me.BT_ajout.Name = "BT_ajout"
        Me.BT_ajout.Size = New System.Drawing.Size(172, 23)
        Me.BT_ajout.TabIndex = 1
        Me.BT_ajout.Text = "Ajouter une commande"
        Me.BT_ajout.UseVisualStyleBackColor = True
        '
        'BT_suppr
        '
        Me.BT_suppr.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BT_suppr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BT_suppr.Location = New System.Drawing.Point(461, 198)
        Me.BT_suppr.Name = "BT_suppr"
        Me.BT_suppr.Size = New System.Drawing.Size(172, 40)
        Me.BT_suppr.TabIndex = 2
        Me.BT_suppr.Text = "Supprimer les commandes sélectionnées"
        Me.BT_suppr.UseVisualStyleBackColor = True
        '
        'CB_sequences
        '
        Me.CB_sequences.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_sequences.FormattingEnabled = True
        Me.CB_sequences.Location = New System.Drawing.Point(461, 39)
        Me.CB_sequences.Name = "CB_sequences"
        Me.CB_sequences.Size = New System.Drawing.Size(144, 21)
        Me.CB_sequences.TabIndex = 3
        '
        'CB_commandes
        '
        Me.CB_commandes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_commandes.FormattingEnabled = True
        Me.CB_commandes.Items.AddRange(New Object() {"MouseClick", "ControlA", "ControlC", "ControlV", "Delete", "Enter", "ShiftTAB", "TAB", "TempoBase", "TempoServer"})
        Me.CB_commandes.Location = New System.Drawing.Point(461, 86)
        Me.CB_commandes.Name = "CB_commandes"
        Me.CB_commandes.Size = New System.Drawing.Size(144, 21)
        Me.CB_commandes.TabIndex = 4
        '
        'BT_inserer
        '
        Me.BT_inserer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BT_inserer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BT_inserer.Location = New System.Drawing.Point(461, 151)
        Me.BT_inserer.Name = "BT_inserer"
        Me.BT_inserer.Size = New System.Drawing.Size(172, 40)
        Me.BT_inserer.TabIndex = 5
        Me.BT_inserer.Text = "insérer une commande au dessus de la sélection"
        Me.BT_inserer.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(461, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Séquence"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(461, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Commandes"
        '
        'BT_sauvegarde
        '
        Me.BT_sauvegarde.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BT_sauvegarde.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BT_sauvegarde.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BT_sauvegarde.Location = New System.Drawing.Point(461, 245)
        Me.BT_sauvegarde.Name = "BT_sauvegarde"
        Me.BT_sauvegarde.Size = New System.Drawing.Size(90, 43)
        Me.BT_sauvegarde.TabIndex = 8
        Me.BT_sauvegarde.Text = "Sauvegarder la séquence"
        Me.BT_sauvegarde.UseVisualStyleBackColor = True
        '
        'BT_loadSeq
        '
        Me.BT_loadSeq.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BT_loadSeq.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BT_loadSeq.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_loadSeq.Location = New System.Drawing.Point(610, 37)
        Me.BT_loadSeq.Name = "BT_loadSeq"
        Me.BT_loadSeq.Size = New System.Drawing.Size(31, 24)
        Me.BT_loadSeq.TabIndex = 9
        Me.BT_loadSeq.Text = "X"
        Me.BT_loadSeq.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BT_loadSeq.UseVisualStyleBackColor = True
        '
        'BT_commande
        '
        Me.BT_commande.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BT_commande.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BT_commande.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_commande.Location = New System.Drawing.Point(610, 85)
        Me.BT_commande.Name = "BT_commande"
        Me.BT_commande.Size = New System.Drawing.Size(31, 24)
        Me.BT_commande.TabIndex = 10
        Me.BT_commande.Text = "X"
        Me.BT_commande.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BT_commande.UseVisualStyleBackColor = True
        '
        'BT_test
        '
        Me.BT_test.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BT_test.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BT_test.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BT_test.Location = New System.Drawing.Point(557, 245)
        Me.BT_test.Name = "BT_test"
        Me.BT_test.Size = New System.Drawing.Size(76, 43)
        Me.BT_test.TabIndex = 11
        Me.BT_test.Text = "Tester séquence"
        Me.BT_test.UseVisualStyleBackColor = True
        '
        'Col_commande
        '
        Me.Col_commande.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Col_commande.DefaultCellStyle = DataGridViewCellStyle5
        Me.Col_commande.HeaderText = "Commande"
        Me.Col_commande.Name = "Col_commande"
        Me.Col_commande.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Col_commande.Width = 200
        '
        'Col_blabla
        '
        Me.Col_blabla.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Col_blabla.DefaultCellStyle = DataGridViewCellStyle6
        Me.Col_blabla.HeaderText = "Commentaire"
        Me.Col_blabla.Name = "Col_blabla"
        Me.Col_blabla.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'EditSeq
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(646, 450)
        Me.Controls.Add(Me.BT_test)
        Me.Controls.Add(Me.BT_commande)
        Me.Controls.Add(Me.BT_loadSeq)
        Me.Controls.Add(Me.BT_sauvegarde)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BT_inserer)
        Me.Controls.Add(Me.CB_commandes)
        Me.Controls.Add(Me.CB_sequences)
        Me.Controls.Add(Me.BT_suppr)
        Me.Controls.Add(Me.BT_ajout)
        Me.Controls.Add(Me.DGV)
        Me.Name = "EditSeq"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edition des séquences pour les fenêtres des traducteurs"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents BT_ajout As System.Windows.Forms.Button
    Friend WithEvents BT_suppr As System.Windows.Forms.Button
    Friend WithEvents CB_sequences As System.Windows.Forms.ComboBox
    Friend WithEvents CB_commandes As System.Windows.Forms.ComboBox
    Friend WithEvents BT_inserer As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BT_sauvegarde As System.Windows.Forms.Button
    Friend WithEvents BT_loadSeq As System.Windows.Forms.Button
    Friend WithEvents BT_commande As System.Windows.Forms.Button
    Friend WithEvents Timer_load As System.Windows.Forms.Timer
    Friend WithEvents BT_test As System.Windows.Forms.Button
    Friend WithEvents Col_commande As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_blabla As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
