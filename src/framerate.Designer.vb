<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class framerate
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
        Me.CB_fa = New System.Windows.Forms.ComboBox()
        Me.CB_fv = New System.Windows.Forms.ComboBox()
        Me.BT_ok = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BT_cancel = New System.Windows.Forms.Button()
        Me.ChB_resync = New System.Windows.Forms.CheckBox()
        Me.ChB_ref = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'CB_fa
        '
        Me.CB_fa.Items.AddRange(New Object() {"23.976", "24", "25", "29.97", "30", "50", "59.94", "60"})
        Me.CB_fa.Location = New System.Drawing.Point(110, 7)
        Me.CB_fa.Name = "CB_fa"
        Me.CB_fa.Size = New System.Drawing.Size(61, 21)
        Me.CB_fa.TabIndex = 0
        Me.CB_fa.Text = "25"
        '
        'CB_fv
        '
        Me.CB_fv.Items.AddRange(New Object() {"23.976", "24", "25", "29.97", "30", "50", "59.94", "60"})
        Me.CB_fv.Location = New System.Drawing.Point(110, 34)
        Me.CB_fv.Name = "CB_fv"
        Me.CB_fv.Size = New System.Drawing.Size(61, 21)
        Me.CB_fv.TabIndex = 1
        Me.CB_fv.Text = "25"
        '
        'BT_ok
        '
        Me.BT_ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BT_ok.Location = New System.Drawing.Point(47, 61)
        Me.BT_ok.Name = "BT_ok"
        Me.BT_ok.Size = New System.Drawing.Size(66, 23)
        Me.BT_ok.TabIndex = 2
        Me.BT_ok.Text = "OK"
        Me.BT_ok.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Fréquence actuelle :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Fréquence voulue :"
        '
        'BT_cancel
        '
        Me.BT_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BT_cancel.Location = New System.Drawing.Point(119, 61)
        Me.BT_cancel.Name = "BT_cancel"
        Me.BT_cancel.Size = New System.Drawing.Size(93, 23)
        Me.BT_cancel.TabIndex = 5
        Me.BT_cancel.Text = "Annuler"
        Me.BT_cancel.UseVisualStyleBackColor = True
        '
        'ChB_resync
        '
        Me.ChB_resync.AutoSize = True
        Me.ChB_resync.Checked = True
        Me.ChB_resync.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChB_resync.Location = New System.Drawing.Point(178, 10)
        Me.ChB_resync.Name = "ChB_resync"
        Me.ChB_resync.Size = New System.Drawing.Size(77, 17)
        Me.ChB_resync.TabIndex = 6
        Me.ChB_resync.Text = "Resynchro"
        Me.ChB_resync.UseVisualStyleBackColor = True
        '
        'ChB_ref
        '
        Me.ChB_ref.AutoSize = True
        Me.ChB_ref.Location = New System.Drawing.Point(178, 37)
        Me.ChB_ref.Name = "ChB_ref"
        Me.ChB_ref.Size = New System.Drawing.Size(76, 17)
        Me.ChB_ref.TabIndex = 7
        Me.ChB_ref.Text = "Référence"
        Me.ChB_ref.UseVisualStyleBackColor = True
        '
        'framerate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(258, 91)
        Me.Controls.Add(Me.ChB_ref)
        Me.Controls.Add(Me.ChB_resync)
        Me.Controls.Add(Me.BT_cancel)
        Me.Controls.Add(Me.CB_fv)
        Me.Controls.Add(Me.CB_fa)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BT_ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "framerate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "framerate"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CB_fa As System.Windows.Forms.ComboBox
    Friend WithEvents CB_fv As System.Windows.Forms.ComboBox
    Friend WithEvents BT_ok As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BT_cancel As System.Windows.Forms.Button
    Friend WithEvents ChB_resync As System.Windows.Forms.CheckBox
    Friend WithEvents ChB_ref As System.Windows.Forms.CheckBox
End Class
