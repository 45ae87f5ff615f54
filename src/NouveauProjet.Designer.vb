<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NouveauProjet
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
        Me.TB_nom = New System.Windows.Forms.TextBox()
        Me.BT_nom = New System.Windows.Forms.Button()
        Me.BT_ok = New System.Windows.Forms.Button()
        Me.BT_annule = New System.Windows.Forms.Button()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'TB_nom
        '
        Me.TB_nom.Location = New System.Drawing.Point(13, 13)
        Me.TB_nom.Name = "TB_nom"
        Me.TB_nom.Size = New System.Drawing.Size(535, 20)
        Me.TB_nom.TabIndex = 0
        '
        'BT_nom
        '
        Me.BT_nom.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BT_nom.Location = New System.Drawing.Point(13, 52)
        Me.BT_nom.Name = "BT_nom"
        Me.BT_nom.Size = New System.Drawing.Size(226, 23)
        Me.BT_nom.TabIndex = 1
        Me.BT_nom.Text = "Depuis le nom d'une vidéo"
        Me.BT_nom.UseVisualStyleBackColor = True
        '
        'BT_ok
        '
        Me.BT_ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BT_ok.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BT_ok.Location = New System.Drawing.Point(275, 52)
        Me.BT_ok.Name = "BT_ok"
        Me.BT_ok.Size = New System.Drawing.Size(111, 23)
        Me.BT_ok.TabIndex = 2
        Me.BT_ok.Text = "OK"
        Me.BT_ok.UseVisualStyleBackColor = True
        '
        'BT_annule
        '
        Me.BT_annule.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BT_annule.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BT_annule.Location = New System.Drawing.Point(432, 52)
        Me.BT_annule.Name = "BT_annule"
        Me.BT_annule.Size = New System.Drawing.Size(116, 23)
        Me.BT_annule.TabIndex = 3
        Me.BT_annule.Text = "Annuler"
        Me.BT_annule.UseVisualStyleBackColor = True
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'NouveauProjet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 94)
        Me.Controls.Add(Me.BT_annule)
        Me.Controls.Add(Me.BT_ok)
        Me.Controls.Add(Me.BT_nom)
        Me.Controls.Add(Me.TB_nom)
        Me.Name = "NouveauProjet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Nouveau Projet"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TB_nom As System.Windows.Forms.TextBox
    Friend WithEvents BT_nom As System.Windows.Forms.Button
    Friend WithEvents BT_ok As System.Windows.Forms.Button
    Friend WithEvents BT_annule As System.Windows.Forms.Button
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
End Class
