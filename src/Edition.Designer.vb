<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Edition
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
        Me.TB_texte = New System.Windows.Forms.TextBox()
        Me.BT_ok = New System.Windows.Forms.Button()
        Me.TB_buffer = New System.Windows.Forms.TextBox()
        Me.TB_duree = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TB_depassDuree = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Timer_load = New System.Windows.Forms.Timer(Me.components)
        Me.DGV_longueur = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DGV_longueur, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TB_texte
        '
        Me.TB_texte.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_texte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_texte.Location = New System.Drawing.Point(4, 5)
        Me.TB_texte.Multiline = True
        Me.TB_texte.Name = "TB_texte"
        Me.TB_texte.Size = New System.Drawing.Size(362, 172)
        Me.TB_texte.TabIndex = 0
        Me.TB_texte.WordWrap = False
        '
        'BT_ok
        '
        Me.BT_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BT_ok.Location = New System.Drawing.Point(4, 184)
        Me.BT_ok.Name = "BT_ok"
        Me.BT_ok.Size = New System.Drawing.Size(85, 33)
        Me.BT_ok.TabIndex = 2
        Me.BT_ok.Text = "OK"
        Me.BT_ok.UseVisualStyleBackColor = True
        '
        'TB_buffer
        '
        Me.TB_buffer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TB_buffer.Location = New System.Drawing.Point(386, 184)
        Me.TB_buffer.Multiline = True
        Me.TB_buffer.Name = "TB_buffer"
        Me.TB_buffer.Size = New System.Drawing.Size(43, 20)
        Me.TB_buffer.TabIndex = 3
        Me.TB_buffer.Visible = False
        Me.TB_buffer.WordWrap = False
        '
        'TB_duree
        '
        Me.TB_duree.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TB_duree.Location = New System.Drawing.Point(160, 191)
        Me.TB_duree.Name = "TB_duree"
        Me.TB_duree.Size = New System.Drawing.Size(80, 20)
        Me.TB_duree.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(95, 187)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 26)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Durée:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB_depassDuree
        '
        Me.TB_depassDuree.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TB_depassDuree.Location = New System.Drawing.Point(325, 191)
        Me.TB_depassDuree.Name = "TB_depassDuree"
        Me.TB_depassDuree.Size = New System.Drawing.Size(55, 20)
        Me.TB_depassDuree.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(246, 188)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 26)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Dépassement" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Durée"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DGV_longueur
        '
        Me.DGV_longueur.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_longueur.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DGV_longueur.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_longueur.ColumnHeadersVisible = False
        Me.DGV_longueur.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1})
        Me.DGV_longueur.GridColor = System.Drawing.SystemColors.Window
        Me.DGV_longueur.Location = New System.Drawing.Point(372, 5)
        Me.DGV_longueur.Name = "DGV_longueur"
        Me.DGV_longueur.RowHeadersVisible = False
        Me.DGV_longueur.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_longueur.RowTemplate.Height = 16
        Me.DGV_longueur.RowTemplate.ReadOnly = True
        Me.DGV_longueur.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_longueur.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.DGV_longueur.Size = New System.Drawing.Size(45, 172)
        Me.DGV_longueur.TabIndex = 8
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column1.HeaderText = "Col_longueur"
        Me.Column1.Name = "Column1"
        '
        'Edition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(421, 229)
        Me.Controls.Add(Me.DGV_longueur)
        Me.Controls.Add(Me.TB_depassDuree)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TB_duree)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TB_buffer)
        Me.Controls.Add(Me.BT_ok)
        Me.Controls.Add(Me.TB_texte)
        Me.Name = "Edition"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Edition"
        Me.TopMost = True
        CType(Me.DGV_longueur, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TB_texte As System.Windows.Forms.TextBox
    Friend WithEvents BT_ok As System.Windows.Forms.Button
    Friend WithEvents TB_buffer As System.Windows.Forms.TextBox
    Friend WithEvents TB_duree As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TB_depassDuree As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Timer_load As System.Windows.Forms.Timer
    Friend WithEvents DGV_longueur As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
