''' <summary>
''' Records a key binding for one of three actions: when a key is pressed while a capture checkbox
''' is ticked, the key's name goes into the matching textbox, its numeric value goes into that
''' textbox's Tag, and the checkbox is cleared.
''' </summary>
Public Class Configuration

    Private Sub Configuration_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' If several checkboxes are ticked, only the first in this order takes the key.
        If Me.ChB_deplaceGauche.Checked Then
            ' Suppressing the key press keeps it from being handled as ordinary input.
            e.SuppressKeyPress = True
            Me.TB_deplaceGauche.Text = e.KeyCode.ToString
            Me.TB_deplaceGauche.Tag = e.KeyValue
            ' Unticking ends capture, so a later key does not overwrite this binding.
            Me.ChB_deplaceGauche.Checked = False
        ElseIf Me.ChB_deplaceDroite.Checked Then
            e.SuppressKeyPress = True
            Me.TB_deplaceDroite.Text = e.KeyCode.ToString
            Me.TB_deplaceDroite.Tag = e.KeyValue
            Me.ChB_deplaceDroite.Checked = False
        ElseIf Me.ChB_Symbole_I.Checked Then
            e.SuppressKeyPress = True
            Me.TB_symbole_I.Text = e.KeyCode.ToString
            Me.TB_symbole_I.Tag = e.KeyValue
            Me.ChB_Symbole_I.Checked = False
        End If
    End Sub
End Class
