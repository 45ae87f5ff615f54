' Handles events on the main subtitle form. One handler moves the audio view to the next or
' previous entry of blancs. Other handlers redraw the graphics and the waveform when the grid
' text, the grid selection or a checkbox changes, and one records undo steps for text edits. Each
' of these handlers calls dessin_globale before DrawAudio.
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.ComponentModel
Imports WindowsHookLib
Imports System.Drawing.Drawing2D

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form

    Private Sub MN_blancpurePreSuiv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MN_blancpureSuiv.Click, MN_blancpurePrec.Click
        If Not blancs.Count > 0 Then Exit Sub
        ' The cursor's absolute position is its offset in the window plus the window start. The
        ' scans below find the nearest entry only if blancs is in ascending order.
        Dim offsetActuel As Integer = OffsetCurseurVideo + Module1.grapheStart
        Dim index As Integer = -1

        ' Next takes the first entry strictly after the cursor and Previous takes the last entry
        ' strictly before it. An entry equal to the cursor is skipped, so repeated clicks keep
        ' moving.
        If sender.name = MN_blancpureSuiv.Name Then
            For i As Integer = 0 To blancs.Count - 1
                If blancs(i) > offsetActuel Then
                    index = i
                    Exit For
                End If
            Next
        Else
            For i As Integer = blancs.Count - 1 To 0 Step -1
                If blancs(i) < offsetActuel Then
                    index = i
                    Exit For
                End If
            Next
        End If

        ' If no entry lies in that direction, the view stays unchanged.
        If index = -1 Then Exit Sub

        Dim nouveauCurseur As Integer = blancs(index)

        ' Centres the window on the target. For example, target 10000 with grapheTime 4000 gives
        ' grapheStart 8000 and bord_droit 12000. Near the start the value is clamped to 0.
        grapheStart = CInt(nouveauCurseur - grapheTime / 2)
        If grapheStart < 0 Then grapheStart = 0
        bord_droit = grapheStart + grapheTime

        ' The trackbar uses a 0 to 999 scale in proportion to duree_max.
        Dim p As Integer = CInt(grapheStart / duree_max * 999)

        inhib_trb_vc = True
        Trb_pb.Value = Math.Min(p, 999)
        inhib_trb_vc = False

        dessin_redraw = True
        Call dessin_globale()

        If grapheStart > 0 Then
            ' Converts milliseconds to a byte offset through fmtAvgBPS. And Not 3 clears the two
            ' low bits, so 4003 becomes 4000.
            EchDebFen = CLng((grapheStart / 1000) * fmtAvgBPS) And (Not 3)
        Else
            EchDebFen = CLng((Trb_pb.Value / 999) * DataSize) And (Not 3)
        End If

        DrawAudio()

        ' Erases the old cursor, then rebuilds it relative to the new window start, with the
        ' offset divided by niv_zoom for drawing.
        If cursorOn Then supprime_curseur_audio(oldPosition)
        OffsetCurseurVideo = nouveauCurseur - grapheStart
        offsetStart = OffsetCurseurVideo / niv_zoom
        oldPosition = offsetStart
        Dessine_curseur_audio(oldPosition, True)

        PB_Draw.Refresh()

    End Sub


    Private Sub MN_cf_editLangue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MN_cf_editLangue.Click
        Langage.Show()
    End Sub

    Private Sub ChB_stJoints_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChB_stJoints.CheckedChanged
        dessin_globale()
        Call DrawAudio()
    End Sub

    Private Sub DGV_textes_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV_textes.CellValueChanged

        If e.ColumnIndex <> Col_texte.Index Then Exit Sub
        If inhib_cellValueChange Then Exit Sub
        ' A cell left without a change (Mono commits it all the same) makes no undo step.
        If Pt_undo >= 0 AndAlso e.RowIndex < undo(Pt_undo).GetLength(0) AndAlso undo(Pt_undo).GetValue(e.RowIndex, e.ColumnIndex) = DGV_textes(e.ColumnIndex, e.RowIndex).Value Then Exit Sub

        If MN_longueurLigne.Checked Then
            valoriser_lignes_trop_longues(False)
            valoriser_lignes_trop_longues(True)
        End If

        ' The snapshot is taken only after the unchanged-cell check and the long-line marking.
        memorise_undo()

        dessin_globale()
        DrawAudio()

    End Sub

    ''' <summary>
    ''' The panel shows the selected subtitles, and the edit window takes the first selected
    ''' subtitle to resynchronise.
    ''' </summary>
    Private Sub DGV_textes_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV_textes.SelectionChanged
        If inhib_selChange Then Exit Sub
        dessin_globale()
        DrawAudio()
        PB_Draw.Refresh()
        ' Only the first selected text cell feeds Edition. The duration is stop minus start
        ' through Val, so an empty cell counts as 0.
        For Each cellule As DataGridViewCell In DGV_textes.SelectedCells
            If cellule.ColumnIndex = Col_texte.Index Then
                Edition.TB_buffer.Tag = cellule.RowIndex
                Edition.TB_duree.Text = (Val(cellule.OwningRow.Cells(Col_txt_stop.Name).Value) - Val(cellule.OwningRow.Cells(Col_txt_start.Name).Value)).ToString
                Edition.TB_buffer.Text = cellule.Value
                Exit For
            End If
        Next
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally, so the base cleanup still happens if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
