<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class offset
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NUD_offset = New System.Windows.Forms.NumericUpDown()
        Me.BT_ok = New System.Windows.Forms.Button()
        CType(Me.NUD_offset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(134, 39)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Donner la valeur de temps " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(en millisecondes)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "à ajo" &
    "uter ou retrancher"
        '
        'NUD_offset
        '
        Me.NUD_offset.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NUD_offset.Location = New System.Drawing.Point(21, 70)
        Me.NUD_offset.Maximum = New Decimal(New Integer() {600000, 0, 0, 0})
        Me.NUD_offset.Minimum = New Decimal(New Integer() {600000, 0, 0, -2147483648})
        Me.NUD_offset.Name = "NUD_offset"
        Me.NUD_offset.Size = New System.Drawing.Size(69, 20)
        Me.NUD_offset.TabIndex = 1
        Me.NUD_offset.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BT_ok
        '
        Me.BT_ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BT_ok.Location = New System.Drawing.Point(97, 70)
        Me.BT_ok.Name = "BT_ok"
        Me.BT_ok.Size = New System.Drawing.Size(59, 23)
        Me.BT_ok.TabIndex = 2
        Me.BT_ok.Text = "OK"
        Me.BT_ok.UseVisualStyleBackColor = True
        '
        'offset
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(177, 112)
        Me.Controls.Add(Me.BT_ok)
        Me.Controls.Add(Me.NUD_offset)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "offset"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "offset"
        CType(Me.NUD_offset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NUD_offset As System.Windows.Forms.NumericUpDown
    Friend WithEvents BT_ok As System.Windows.Forms.Button
End Class
