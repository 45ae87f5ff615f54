<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DecoupeSub
    Inherits System.Windows.Forms.Form

    'Form écrase la méthode Dispose pour nettoyer la liste des composants.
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
        Me.Panel_decoupeTexte = New System.Windows.Forms.Panel()
        Me.BT_decoupeFermer = New System.Windows.Forms.Button()
        Me.BT_decoupeValider = New System.Windows.Forms.Button()
        Me.BT_decoupeAnnule = New System.Windows.Forms.Button()
        Me.TB_decoupeInfo = New System.Windows.Forms.TextBox()
        Me.TB_decoupeTexte = New System.Windows.Forms.TextBox()
        Me.Timer_load = New System.Windows.Forms.Timer(Me.components)
        Me.TB_numLigne = New System.Windows.Forms.TextBox()
        Me.BT_decoupeAuto = New System.Windows.Forms.Button()
        Me.ChB_wordwrap = New System.Windows.Forms.CheckBox()
        Me.ChB_cycle = New System.Windows.Forms.CheckBox()
        Me.Panel_decoupeTexte.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel_decoupeTexte
        '
        Me.Panel_decoupeTexte.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_decoupeTexte.BackColor = System.Drawing.Color.White
        Me.Panel_decoupeTexte.Controls.Add(Me.ChB_cycle)
        Me.Panel_decoupeTexte.Controls.Add(Me.ChB_wordwrap)
        Me.Panel_decoupeTexte.Controls.Add(Me.BT_decoupeAuto)
        Me.Panel_decoupeTexte.Controls.Add(Me.TB_numLigne)
        Me.Panel_decoupeTexte.Controls.Add(Me.BT_decoupeFermer)
        Me.Panel_decoupeTexte.Controls.Add(Me.BT_decoupeValider)
        Me.Panel_decoupeTexte.Controls.Add(Me.BT_decoupeAnnule)
        Me.Panel_decoupeTexte.Controls.Add(Me.TB_decoupeInfo)
        Me.Panel_decoupeTexte.Controls.Add(Me.TB_decoupeTexte)
        Me.Panel_decoupeTexte.Location = New System.Drawing.Point(2, 6)
        Me.Panel_decoupeTexte.Name = "Panel_decoupeTexte"
        Me.Panel_decoupeTexte.Size = New System.Drawing.Size(692, 443)
        Me.Panel_decoupeTexte.TabIndex = 43
        '
        'BT_decoupeFermer
        '
        Me.BT_decoupeFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BT_decoupeFermer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BT_decoupeFermer.Location = New System.Drawing.Point(573, 412)
        Me.BT_decoupeFermer.Name = "BT_decoupeFermer"
        Me.BT_decoupeFermer.Size = New System.Drawing.Size(110, 23)
        Me.BT_decoupeFermer.TabIndex = 4
        Me.BT_decoupeFermer.Text = "Fermer"
        Me.BT_decoupeFermer.UseVisualStyleBackColor = True
        '
        'BT_decoupeValider
        '
        Me.BT_decoupeValider.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BT_decoupeValider.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BT_decoupeValider.Location = New System.Drawing.Point(228, 412)
        Me.BT_decoupeValider.Name = "BT_decoupeValider"
        Me.BT_decoupeValider.Size = New System.Drawing.Size(162, 23)
        Me.BT_decoupeValider.TabIndex = 3
        Me.BT_decoupeValider.Text = "Appliquer"
        Me.BT_decoupeValider.UseVisualStyleBackColor = True
        '
        'BT_decoupeAnnule
        '
        Me.BT_decoupeAnnule.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BT_decoupeAnnule.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BT_decoupeAnnule.Location = New System.Drawing.Point(7, 412)
        Me.BT_decoupeAnnule.Name = "BT_decoupeAnnule"
        Me.BT_decoupeAnnule.Size = New System.Drawing.Size(110, 23)
        Me.BT_decoupeAnnule.TabIndex = 2
        Me.BT_decoupeAnnule.Text = "Annuler découipe"
        Me.BT_decoupeAnnule.UseVisualStyleBackColor = True
        '
        'TB_decoupeInfo
        '
        Me.TB_decoupeInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_decoupeInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_decoupeInfo.Location = New System.Drawing.Point(9, 8)
        Me.TB_decoupeInfo.Name = "TB_decoupeInfo"
        Me.TB_decoupeInfo.Size = New System.Drawing.Size(537, 13)
        Me.TB_decoupeInfo.TabIndex = 1
        '
        'TB_decoupeTexte
        '
        Me.TB_decoupeTexte.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_decoupeTexte.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_decoupeTexte.Location = New System.Drawing.Point(57, 34)
        Me.TB_decoupeTexte.Multiline = True
        Me.TB_decoupeTexte.Name = "TB_decoupeTexte"
        Me.TB_decoupeTexte.Size = New System.Drawing.Size(631, 368)
        Me.TB_decoupeTexte.TabIndex = 0
        '
        'Timer_load
        '
        '
        'TB_numLigne
        '
        Me.TB_numLigne.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TB_numLigne.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_numLigne.Location = New System.Drawing.Point(7, 34)
        Me.TB_numLigne.Multiline = True
        Me.TB_numLigne.Name = "TB_numLigne"
        Me.TB_numLigne.Size = New System.Drawing.Size(44, 368)
        Me.TB_numLigne.TabIndex = 5
        Me.TB_numLigne.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BT_decoupeAuto
        '
        Me.BT_decoupeAuto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BT_decoupeAuto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BT_decoupeAuto.Location = New System.Drawing.Point(405, 412)
        Me.BT_decoupeAuto.Name = "BT_decoupeAuto"
        Me.BT_decoupeAuto.Size = New System.Drawing.Size(162, 23)
        Me.BT_decoupeAuto.TabIndex = 6
        Me.BT_decoupeAuto.Text = "Découpe automatique"
        Me.BT_decoupeAuto.UseVisualStyleBackColor = True
        '
        'ChB_wordwrap
        '
        Me.ChB_wordwrap.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ChB_wordwrap.AutoSize = True
        Me.ChB_wordwrap.Checked = True
        Me.ChB_wordwrap.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChB_wordwrap.Location = New System.Drawing.Point(137, 416)
        Me.ChB_wordwrap.Name = "ChB_wordwrap"
        Me.ChB_wordwrap.Size = New System.Drawing.Size(78, 17)
        Me.ChB_wordwrap.TabIndex = 7
        Me.ChB_wordwrap.Text = "WordWrap"
        Me.ChB_wordwrap.UseVisualStyleBackColor = True
        '
        'ChB_cycle
        '
        Me.ChB_cycle.AutoSize = True
        Me.ChB_cycle.Location = New System.Drawing.Point(561, 9)
        Me.ChB_cycle.Name = "ChB_cycle"
        Me.ChB_cycle.Size = New System.Drawing.Size(92, 17)
        Me.ChB_cycle.TabIndex = 8
        Me.ChB_cycle.Text = "Cycle complet"
        Me.ChB_cycle.UseVisualStyleBackColor = True
        '
        'DecoupeSub
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(697, 450)
        Me.Controls.Add(Me.Panel_decoupeTexte)
        Me.KeyPreview = True
        Me.Name = "DecoupeSub"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Redécoupage sous-titres"
        Me.TopMost = True
        Me.Panel_decoupeTexte.ResumeLayout(False)
        Me.Panel_decoupeTexte.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel_decoupeTexte As System.Windows.Forms.Panel
    Friend WithEvents BT_decoupeFermer As System.Windows.Forms.Button
    Friend WithEvents BT_decoupeValider As System.Windows.Forms.Button
    Friend WithEvents BT_decoupeAnnule As System.Windows.Forms.Button
    Friend WithEvents TB_decoupeInfo As System.Windows.Forms.TextBox
    Friend WithEvents TB_decoupeTexte As System.Windows.Forms.TextBox
    Friend WithEvents Timer_load As System.Windows.Forms.Timer
    Friend WithEvents TB_numLigne As System.Windows.Forms.TextBox
    Friend WithEvents BT_decoupeAuto As System.Windows.Forms.Button
    Friend WithEvents ChB_wordwrap As System.Windows.Forms.CheckBox
    Friend WithEvents ChB_cycle As System.Windows.Forms.CheckBox
End Class
