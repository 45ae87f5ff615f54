' Handles editing of the subtitle grid DGV_textes. Each row holds a text side (line number, start
' and end display, start and stop values, text) and a reference side with the same fields.
' Merging, inserting, duplicating, numbering and copying timings change cells in place, then take
' a snapshot with memorise_undo and redraw with dessin_globale and DrawAudio; undo walks back
' through those snapshots with Pt_undo. Rows are never deleted to remove a subtitle: that side's
' cells are shifted and the vacated row becomes a "-" placeholder. inhib_cellValueChange is raised
' while these edits run.
Imports WindowsHookLib

Partial Public Class Main
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Clears the listed rows on one side only by shifting that side's later cells up one row; it
	''' holds text-side indices and ir holds reference-side indices. Each list is walked from its
	''' last index down, so a shift cannot move a row that is still to be handled. For example, with
	''' 5 rows and ir = {1}, rows 2-4 move to rows 1-3 and row 4 becomes a "-" placeholder with
	''' empty cells.
	''' </summary>
	Private Sub suppression_effective_lignes(ByVal it As ArrayList, ByVal ir As ArrayList)
		Dim k As Integer
		Dim i_source As Integer
		Dim i_dest As Integer

		inhib_cellValueChange = True
		If ir.Count > 0 Then
			TB_log.AppendText("Début décalage reférence: " & Date.Now.ToLongTimeString & vbCrLf)
			For k = ir.Count - 1 To 0 Step -1
				TB_log.AppendText("ligne de l'élément: " & k.ToString & vbCrLf)
				i_dest = ir(k)
				i_source = ir(k) + 1
				' The last row has nothing below it, so it goes straight to being blanked.
				If i_source >= DGV_textes.RowCount Then
					GoTo note
				End If
				Do While i_source <> DGV_textes.Rows.Count
					' The line number is carried up only from a placeholder, so numbered rows keep
					' their own number and the numbered block ends one row earlier.
					If DGV_textes.Rows(i_source).Cells(Col_ligne_ref.Name).Value = "-" Then
						DGV_textes.Rows(i_dest).Cells(Col_ligne_ref.Name).Value = DGV_textes.Rows(i_source).Cells(Col_ligne_ref.Name).Value
					End If
					DGV_textes.Rows(i_dest).Cells(col_deb_ref.Name).Value = DGV_textes.Rows(i_source).Cells(col_deb_ref.Name).Value
					DGV_textes.Rows(i_dest).Cells(col_fin_ref.Name).Value = DGV_textes.Rows(i_source).Cells(col_fin_ref.Name).Value
					DGV_textes.Rows(i_dest).Cells(col_ref_start.Name).Value = DGV_textes.Rows(i_source).Cells(col_ref_start.Name).Value
					DGV_textes.Rows(i_dest).Cells(col_ref_stop.Name).Value = DGV_textes.Rows(i_source).Cells(col_ref_stop.Name).Value
					DGV_textes.Rows(i_dest).Cells(Col_ref.Name).Value = DGV_textes.Rows(i_source).Cells(Col_ref.Name).Value
					i_dest += 1
					i_source += 1
				Loop
' When the copy loop ends, i_dest is the last row, so only that row is blanked; after the jump
' above, it blanks the removed last row itself.
note:
				Do While i_dest < DGV_textes.Rows.Count
					DGV_textes.Rows(i_dest).Cells(Col_ligne_ref.Name).Value = "-"
					DGV_textes.Rows(i_dest).Cells(col_deb_ref.Name).Value = ""
					DGV_textes.Rows(i_dest).Cells(col_fin_ref.Name).Value = ""
					DGV_textes.Rows(i_dest).Cells(col_ref_start.Name).Value = ""
					DGV_textes.Rows(i_dest).Cells(col_ref_stop.Name).Value = ""
					DGV_textes.Rows(i_dest).Cells(Col_ref.Name).Value = ""
					i_dest += 1
				Loop
			Next
			TB_log.AppendText("Fin décalage reférence: " & Date.Now.ToLongTimeString & vbCrLf)
		End If
		If it.Count > 0 Then
			TB_log.AppendText("Début décalage: " & Date.Now.ToLongTimeString & vbCrLf)
			For k = it.Count - 1 To 0 Step -1
				TB_log.AppendText("ligne de l'élément: " & k.ToString & vbCrLf)
				i_dest = it(k)
				i_source = it(k) + 1
				If i_source >= DGV_textes.RowCount Then
					GoTo note2
				End If
				Do While i_source <> DGV_textes.Rows.Count
					' Same rule as the reference side: col_ligne changes only to take over a
					' placeholder.
					If DGV_textes.Rows(i_source).Cells(col_ligne.Name).Value = "-" Then
						DGV_textes.Rows(i_dest).Cells(col_ligne.Name).Value = DGV_textes.Rows(i_source).Cells(col_ligne.Name).Value
					End If
					DGV_textes.Rows(i_dest).Cells(Col_debut.Name).Value = DGV_textes.Rows(i_source).Cells(Col_debut.Name).Value
					DGV_textes.Rows(i_dest).Cells(Col_fin.Name).Value = DGV_textes.Rows(i_source).Cells(Col_fin.Name).Value
					DGV_textes.Rows(i_dest).Cells(Col_txt_start.Name).Value = DGV_textes.Rows(i_source).Cells(Col_txt_start.Name).Value
					DGV_textes.Rows(i_dest).Cells(Col_txt_stop.Name).Value = DGV_textes.Rows(i_source).Cells(Col_txt_stop.Name).Value
					DGV_textes.Rows(i_dest).Cells(Col_texte.Name).Value = DGV_textes.Rows(i_source).Cells(Col_texte.Name).Value
					i_dest += 1
					i_source += 1
				Loop
note2:
				Do While i_dest < DGV_textes.Rows.Count
					DGV_textes.Rows(i_dest).Cells(col_ligne.Name).Value = "-"
					DGV_textes.Rows(i_dest).Cells(Col_debut.Name).Value = ""
					DGV_textes.Rows(i_dest).Cells(Col_fin.Name).Value = ""
					DGV_textes.Rows(i_dest).Cells(Col_txt_start.Name).Value = ""
					DGV_textes.Rows(i_dest).Cells(Col_txt_stop.Name).Value = ""
					DGV_textes.Rows(i_dest).Cells(Col_texte.Name).Value = ""
					i_dest += 1
				Loop
			Next
			TB_log.AppendText("Fin décalage: " & Date.Now.ToLongTimeString & vbCrLf)
		End If
		' This lowers the flag even when a caller raised it, so a caller that keeps working after
		' this call runs with the flag off.
		inhib_cellValueChange = False
	End Sub

	Private Sub CTM_pb_deux_en_un_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTM_pb_deux_en_un.Click
		reunion_effective()

	End Sub

	''' <summary>
	''' Merges the rows of the first two selected cells into the upper one. This happens on the text
	''' side when the first selected cell is in Col_texte, and on the reference side otherwise. It
	''' needs at least two selected cells, and any cells after the second are ignored. The upper row
	''' takes the lower row's end time and stop value, and the texts are joined, so "A" and "B" give
	''' "A|B"; the lower row is then cleared by shifting.
	''' </summary>
	Private Sub reunion_effective()

		Dim ir As ArrayList
		Dim it As ArrayList
		inhib_cellValueChange = True
		it = New ArrayList
		ir = New ArrayList

		it.Add(DGV_textes.SelectedCells(0).RowIndex)
		it.Add(DGV_textes.SelectedCells(1).RowIndex)
		' Sorting makes it(0) the upper row whatever order the cells were selected in.
		it.Sort()
		If DGV_textes.SelectedCells(0).ColumnIndex = DGV_textes.Columns(Col_texte.Name).Index Then
			DGV_textes.Rows(it(0)).Cells(Col_fin.Name).Value = DGV_textes.Rows(it(1)).Cells(Col_fin.Name).Value

			DGV_textes.Rows(it(0)).Cells(Col_txt_stop.Name).Value = DGV_textes.Rows(it(1)).Cells(Col_txt_stop.Name).Value

			DGV_textes.Rows(it(0)).Cells(Col_texte.Name).Value = DGV_textes.Rows(it(0)).Cells(Col_texte.Name).Value + "|" + DGV_textes.Rows(it(1)).Cells(Col_texte.Name).Value

			' Only the lower row's index is left to be removed.
			it.RemoveAt(0)
			suppression_effective_lignes(it, ir)

		Else
			DGV_textes.Rows(it(0)).Cells(col_fin_ref.Name).Value = DGV_textes.Rows(it(1)).Cells(col_fin_ref.Name).Value

			DGV_textes.Rows(it(0)).Cells(col_ref_stop.Name).Value = DGV_textes.Rows(it(1)).Cells(col_ref_stop.Name).Value


			DGV_textes.Rows(it(0)).Cells(Col_ref.Name).Value = DGV_textes.Rows(it(0)).Cells(Col_ref.Name).Value + "|" + DGV_textes.Rows(it(1)).Cells(Col_ref.Name).Value

			it.RemoveAt(0)
			' Passing it as the second argument makes suppression_effective_lignes shift the
			' reference columns, while the empty ir leaves the text side as it is.
			suppression_effective_lignes(ir, it)

		End If

		' suppression_effective_lignes has already lowered inhib_cellValueChange, so the snapshot
		' and redraws run with it off.
		memorise_undo()
		dessin_globale()

		DrawAudio()
		inhib_cellValueChange = False
	End Sub

	Private Sub CTM_pb_recopie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTM_pb_recopie_hor.Click
		recopie_effective()
	End Sub

	''' <summary>
	''' Copies reference timings (start and end display, start and stop values) into the text-side
	''' timing columns; the texts are not touched. If only Col_texte cells are selected, each row
	''' takes its own reference timing. A mixed selection pairs text-column cells with cells of
	''' other columns by sorted row order.
	''' </summary>
	Private Sub recopie_effective()
		Dim grd As DataGridViewSelectedCellCollection
		Dim fullcol As Boolean
		Dim selCount As Integer
		Dim ind_col As ArrayList
		Dim ind_col_ref As ArrayList
		Dim lim As Integer
		Dim i As Integer
		Dim j As Integer
		inhib_cellValueChange = True
		grd = DGV_textes.SelectedCells
		fullcol = True
		selCount = grd.Count
		' With nothing selected, it returns early and has to lower the flag itself.
		If selCount <= 0 Then
			inhib_cellValueChange = False
			Return
		End If
		For i = 0 To selCount - 1
			If grd(i).ColumnIndex <> DGV_textes.Columns(Col_texte.Name).Index Then
				fullcol = False
				Exit For
			End If
		Next

		If fullcol Then
			ind_col = New ArrayList
			For i = 0 To selCount - 1
				ind_col.Add(grd(i).RowIndex)
			Next
			ind_col.Sort()
			' Only an unbroken run of rows is copied. Rows 2, 3 and 4 give 4-2 = 3-1, but rows 2
			' and 4 give 2 ≠ 1, and then no cell is copied.
			If ind_col(ind_col.Count - 1) - ind_col(0) <> selCount - 1 Then
				fullcol = False
			End If
			If fullcol Then
				For j = 0 To selCount - 1
					DGV_textes.Rows(ind_col(j)).Cells(Col_debut.Name).Value = DGV_textes.Rows(ind_col(j)).Cells(col_deb_ref.Name).Value
					DGV_textes.Rows(ind_col(j)).Cells(Col_fin.Name).Value = DGV_textes.Rows(ind_col(j)).Cells(col_fin_ref.Name).Value
					DGV_textes.Rows(ind_col(j)).Cells(Col_txt_start.Name).Value = DGV_textes.Rows(ind_col(j)).Cells(col_ref_start.Name).Value
					DGV_textes.Rows(ind_col(j)).Cells(Col_txt_stop.Name).Value = DGV_textes.Rows(ind_col(j)).Cells(col_ref_stop.Name).Value
				Next
			End If
		Else

			ind_col = New ArrayList
			ind_col_ref = New ArrayList
			For i = 0 To selCount - 1
				' Cells in Col_texte go to ind_col_ref and name the rows that receive timings;
				' cells of any other column go to ind_col and name the rows that supply them.
				If (grd(i).ColumnIndex = DGV_textes.Columns(Col_texte.Name).Index) Then
					ind_col_ref.Add(grd(i).RowIndex)
				Else
					ind_col.Add(grd(i).RowIndex)
				End If
			Next
			ind_col_ref.Sort()
			ind_col.Sort()
			' Pairs are formed only up to the shorter list. Text cells on rows 3 and 4 with other
			' cells on rows 7, 8 and 9 give 3←7 and 4←8, and row 9 is ignored.
			lim = ind_col_ref.Count
			If ind_col.Count < lim Then
				lim = ind_col.Count
			End If
			If lim > 0 Then
				For j = 0 To lim - 1
					DGV_textes.Rows(ind_col_ref(j)).Cells(Col_debut.Name).Value = DGV_textes.Rows(ind_col(j)).Cells(col_deb_ref.Name).Value
					DGV_textes.Rows(ind_col_ref(j)).Cells(Col_fin.Name).Value = DGV_textes.Rows(ind_col(j)).Cells(col_fin_ref.Name).Value
					DGV_textes.Rows(ind_col_ref(j)).Cells(Col_txt_start.Name).Value = DGV_textes.Rows(ind_col(j)).Cells(col_ref_start.Name).Value
					DGV_textes.Rows(ind_col_ref(j)).Cells(Col_txt_stop.Name).Value = DGV_textes.Rows(ind_col(j)).Cells(col_ref_stop.Name).Value
				Next
			End If
		End If
		memorise_undo()
		dessin_globale()

		DrawAudio()
		inhib_cellValueChange = False

	End Sub

	''' <summary>
	''' One handler serves three menu items, chosen by the sender's Name through late binding. Each
	''' builds entries of the form "start][stop][text" for insert_sous_titres. Insert-empty and
	''' duplicate read the reference start and stop of each selected cell in column zref, with empty
	''' text or with the reference text; the waveform item builds one entry from the audio
	''' selection.
	''' </summary>
	Private Sub CTM_insert_st_vide(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTM_pb_insert_st_vide.Click, CTM_onde_ajout.Click, CTM_pb_duplique_st.Click
		Dim new_list As List(Of String)
		Dim i As Integer
		Dim ligne As Integer
		new_list = New List(Of String)
		Select Case sender.name
			Case CTM_pb_insert_st_vide.Name
				For i = 0 To DGV_textes.SelectedCells.Count - 1
					If DGV_textes.SelectedCells(i).ColumnIndex = zref Then
						ligne = DGV_textes.SelectedCells(i).RowIndex
						new_list.Add(DGV_textes.Rows(ligne).Cells(col_ref_start.Name).Value & "][" & DGV_textes.Rows(ligne).Cells(col_ref_stop.Name).Value & "][")
					End If
				Next
				DGV_textes.ClearSelection()
			Case CTM_onde_ajout.Name
				Dim tmp1 As Integer
				Dim tmp2 As Integer
				' selDep and selFin are divided by fmtAvgBPS and multiplied by 1000, giving values
				' that insert_sous_titres treats as milliseconds; for example, 88200 / 176400 *
				' 1000 = 500.
				tmp1 = CInt((selDep / fmtAvgBPS) * 1000)
				tmp2 = CInt((selFin / fmtAvgBPS) * 1000)
				new_list.Add(tmp1.ToString & "][" & tmp2.ToString & "][")
				' The waveform selection is cleared once it has been used.
				Selection = New Rectangle
			Case CTM_pb_duplique_st.Name
				For i = 0 To DGV_textes.SelectedCells.Count - 1
					If DGV_textes.SelectedCells(i).ColumnIndex = zref Then
						ligne = DGV_textes.SelectedCells(i).RowIndex
						new_list.Add(DGV_textes.Rows(ligne).Cells(col_ref_start.Name).Value & "][" & DGV_textes.Rows(ligne).Cells(col_ref_stop.Name).Value & "][" & DGV_textes.Rows(ligne).Cells(Col_ref.Name).Value)
					End If
				Next
				DGV_textes.ClearSelection()
		End Select
		insert_sous_titres(new_list)
		' A snapshot is taken whenever an entry was built, even if insert_sous_titres only
		' replaced a text.
		If new_list.Count > 0 Then
			memorise_undo()
		End If
		dessin_redraw = True
		dessin_globale()

		DrawAudio()
	End Sub

	''' <summary>
	''' Inserts each "start][stop][text" entry as a text-side row, keeping rows ordered by start
	''' value; other rows' reference columns stay where they are. Each entry needs two "]["
	''' separators, because ligne(2) is read.
	''' </summary>
	Private Sub insert_sous_titres(ByRef lst As List(Of String))
		Dim position As Integer
		Dim s_new As String
		Dim i_ref As Integer
		Dim ts As TimeSpan
		Dim i As Integer
		Dim j As Integer

		inhib_cellValueChange = True
		For i = 0 To lst.Count - 1
			Dim ligne() As String
			ligne = Split(lst(i), "][", -1)
			s_new = ligne(2)
			i_ref = CInt(Val(ligne(0)))
			position = -1
			' An empty grid gets one placeholder row, so the searches below have a row to look at.
			If DGV_textes.Rows.Count = 0 Then
				DGV_textes.Rows.Add()
				DGV_textes.Rows(DGV_textes.Rows.Count - 1).Cells(col_ligne.Name).Value = "-"
				DGV_textes.Rows(DGV_textes.Rows.Count - 1).Cells(Col_ligne_ref.Name).Value = "-"
			End If
			' A row with the same start time only gets its text replaced, unless the new text is
			' empty, and the next entry of the list is handled.
			For j = 0 To DGV_textes.Rows.Count - 1
				If i_ref = Val(DGV_textes.Rows(j).Cells(Col_txt_start.Name).Value) Then
					If s_new <> "" Then DGV_textes.Rows(j).Cells(Col_texte.Name).Value = s_new
					file_txt_ok = True
					GoTo endproc
				End If
			Next
			' A "-" row must stay at the end, because a downward shift overwrites it and it stops
			' the position search below.
			If DGV_textes.Rows(DGV_textes.Rows.Count - 1).Cells(col_ligne.Name).Value <> "-" Then
				DGV_textes.Rows.Add()
				DGV_textes.Rows(DGV_textes.Rows.Count - 1).Cells(col_ligne.Name).Value = "-"
				DGV_textes.Rows(DGV_textes.Rows.Count - 1).Cells(Col_ligne_ref.Name).Value = "-"
			End If

			' The position is the first placeholder or the first row that starts later. For
			' example, starts 1000 and 5000 followed by a "-" row give position 1 for a new start
			' of 3000 and position 2 for 9000.
			For j = 0 To DGV_textes.Rows.Count - 1
				If DGV_textes.Rows(j).Cells(col_ligne.Name).Value = "-" Then
					position = j
					Exit For
				End If
				If i_ref < Val(DGV_textes.Rows(j).Cells(Col_txt_start.Name).Value) Then
					position = j
					Exit For
				End If
			Next

			If position <= -1 Then
				GoTo endproc
			End If
			If DGV_textes.Rows(position).Cells(col_ligne.Name).Value <> "-" Then
				' Shifts the cells from Col_debut to Col_texte, overwriting the trailing placeholder.
				' The row count does not grow here.
				For j = DGV_textes.Rows.Count - 2 To position Step -1
					DGV_textes.Rows(j + 1).Cells(Col_debut.Name).Value = DGV_textes.Rows(j).Cells(Col_debut.Name).Value
					DGV_textes.Rows(j + 1).Cells(Col_fin.Name).Value = DGV_textes.Rows(j).Cells(Col_fin.Name).Value
					DGV_textes.Rows(j + 1).Cells(Col_txt_start.Name).Value = DGV_textes.Rows(j).Cells(Col_txt_start.Name).Value
					DGV_textes.Rows(j + 1).Cells(Col_txt_stop.Name).Value = DGV_textes.Rows(j).Cells(Col_txt_stop.Name).Value
					DGV_textes.Rows(j + 1).Cells(Col_texte.Name).Value = DGV_textes.Rows(j).Cells(Col_texte.Name).Value
					If DGV_textes.Rows(j + 1).Cells(Col_debut.Name).Value <> "" Then
						' Only shifted rows that hold a start time are renumbered; the row now at
						' j + 1 gets j + 2.
						DGV_textes.Rows(j + 1).Cells(col_ligne.Name).Value = (j + 2).ToString
					End If
				Next
			End If

			DGV_textes.Rows(position).Cells(col_ligne.Name).Value = (position + 1).ToString
			DGV_textes.Rows(position).Cells(Col_ligne_ref.Name).Value = (position + 1).ToString
			' The start is read as milliseconds and shown as hh:mm:ss.fff, so 3723456 gives
			' 01:02:03.456. ts.Hours leaves out whole days, so times of 24 hours or more wrap.
			ts = New TimeSpan(0, 0, 0, 0, CInt(Val(ligne(0))))
			DGV_textes.Rows(position).Cells(Col_debut.Name).Value = ts.Hours.ToString("00") & ":" & ts.Minutes.ToString("00") & ":" & ts.Seconds.ToString("00") & "." & ts.Milliseconds.ToString("000")
			ts = New TimeSpan(0, 0, 0, 0, CInt(Val(ligne(1))))
			DGV_textes.Rows(position).Cells(Col_fin.Name).Value = ts.Hours.ToString("00") & ":" & ts.Minutes.ToString("00") & ":" & ts.Seconds.ToString("00") & "." & ts.Milliseconds.ToString("000")
			DGV_textes.Rows(position).Cells(Col_txt_start.Name).Value = ligne(0)
			DGV_textes.Rows(position).Cells(Col_txt_stop.Name).Value = ligne(1)
			DGV_textes.Rows(position).Cells(Col_texte.Name).Value = s_new
			file_txt_ok = True
			' With line-length checking on, valoriser_lignes_trop_longues runs with False and then
			' True, and the views are redrawn after each inserted entry.
			If MN_longueurLigne.Checked Then
				valoriser_lignes_trop_longues(False)
				valoriser_lignes_trop_longues(True)
				dessin_globale()

				DrawAudio()
			End If
endproc:
		Next
		inhib_cellValueChange = False
	End Sub

	''' <summary>
	''' Numbers every row, placeholders included, by adding the prefix "[nnnn]|" built from the
	''' row's 1-based index; row index 11 gets "[0012]|". Existing prefixes are stripped first so
	''' that numbers do not stack. That call takes its own snapshot if it changes anything and
	''' lowers inhib_cellValueChange, which is raised again just after.
	''' </summary>
	Private Sub MN_insertNumLi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MN_insertNumLi.Click
		Dim sous_titre As String
		Dim i As Integer
		Dim changed As Boolean

		MN_supprNumLi_Click(Nothing, Nothing)

		inhib_cellValueChange = True
		changed = False
		For i = 0 To DGV_textes.Rows.Count - 1
			sous_titre = DGV_textes.Rows(i).Cells(Col_texte.Name).Value
			sous_titre = "[" & (i + 1).ToString("0000") & "]|" & sous_titre
			DGV_textes.Rows(i).Cells(Col_texte.Name).Value = sous_titre
			changed = True
		Next
		dessin_globale()

		DrawAudio()
		If changed Then
			memorise_undo()
		End If
		inhib_cellValueChange = False
	End Sub

	Private Sub MN_supprNumLi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MN_supprNumLi.Click
		Dim sous_titre As String
		Dim i As Integer
		Dim changed As Boolean

		inhib_cellValueChange = True
		changed = False
		For i = 0 To DGV_textes.Rows.Count - 1
			sous_titre = DGV_textes.Rows(i).Cells(Col_texte.Name).Value
			If sous_titre <> "" Then
				' A prefix is recognised by "[" at index 0 and "]" at index 5 in a text of at
				' least 7 characters; those 7 characters are dropped, so "[0012]|Salut" becomes
				' "Salut".
				If Len(sous_titre) >= 7 AndAlso sous_titre.Substring(0, 1) = "[" AndAlso sous_titre.Substring(5, 1) = "]" Then
					Try
						If sous_titre.Substring(6, 1) = "|" Then
						End If
					Catch ex As Exception

					End Try
					sous_titre = sous_titre.Substring(7)
					' Leading carriage returns are trimmed first and then leading line feeds,
					' which removes a CR LF left after the prefix.
					DGV_textes.Rows(i).Cells(Col_texte.Name).Value = sous_titre.TrimStart(vbCr).TrimStart(vbLf)
					changed = True
				End If
			End If
		Next
		dessin_globale()

		DrawAudio()
		If changed Then
			memorise_undo()
		End If
		inhib_cellValueChange = False
	End Sub

	''' <summary>
	''' Steps back one undo snapshot and rebuilds the grid from it. The keyboard hook is removed
	''' while the grid is rewritten. On every path, including an empty undo list, a new KeyboardHook
	''' is created and installed at the end, and errors at either end are ignored.
	''' </summary>
	Sub MN_undo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MN_undo.Click, BT_undo.Click
		Dim tableau_temp(,) As String
		Dim selected_cells As List(Of Point)
		Dim po As Point

		If Not KeybHook Is Nothing Then
			If KeybHook.State = HookState.Installed Then
				Try
					KeybHook.RemoveHook()
				Catch ex As Exception
				End Try
			End If
		End If

		If undo.Count <= 0 Then
			GoTo skip
		End If
		' Only Pt_undo moves; the undo list is kept. Stepping back from 0 gives -1, which empties
		' the grid instead of loading a snapshot.
		If Pt_undo > -1 Then
			Pt_undo -= 1
		End If

		If Pt_undo <= -1 Then
			inhib_selChange = True
			DGV_textes.ClearSelection()
			DGV_textes.Rows.Clear()
			inhib_selChange = False
			select_redraw = True
			dessin_redraw = True

			dessin_globale()

			DrawAudio()
			PB_Draw.Refresh()

			GoTo skip
		End If

		tableau_temp = undo(Pt_undo)
		inhib_selChange = True

		' Selected cells are saved as Points with X as the row and Y as the column, so the
		' selection can be restored after the rows are rewritten.
		selected_cells = New List(Of Point)
		If DGV_textes.SelectedCells.Count > 0 Then
			For i As Integer = 0 To DGV_textes.SelectedCells.Count - 1
				po = New Point(DGV_textes.SelectedCells(i).RowIndex, DGV_textes.SelectedCells(i).ColumnIndex)
				selected_cells.Add(po)
			Next
		End If

		DGV_textes.ClearSelection()

		' Rows are added or removed at the end until the row count matches the snapshot's first
		' dimension.
		If DGV_textes.Rows.Count < tableau_temp.GetLength(0) Then
			DGV_textes.Rows.Add(tableau_temp.GetLength(0) - DGV_textes.Rows.Count)
		Else
			If DGV_textes.Rows.Count > tableau_temp.GetLength(0) Then
				For i As Integer = DGV_textes.Rows.Count - 1 To tableau_temp.GetLength(0) Step -1
					DGV_textes.Rows.RemoveAt(i)
				Next
			End If
		End If

		inhib_cellValueChange = True
		' An error while copying stops the copy, and the cells not yet written keep their old
		' values.
		Try
			For i As Integer = 0 To tableau_temp.GetLength(0) - 1
				For w As Integer = 0 To tableau_temp.GetLength(1) - 1
					DGV_textes.Rows(i).Cells(w).Value = tableau_temp(i, w)
				Next
			Next
		Catch ex As Exception
		End Try
		inhib_cellValueChange = False
		If selected_cells.Count > 0 Then
			For i As Integer = 0 To selected_cells.Count - 1
				po = selected_cells(i)
				' Only the row is checked against the new grid size before a cell is selected
				' again.
				If po.X < DGV_textes.Rows.Count Then
					DGV_textes.Rows(po.X).Cells(po.Y).Selected = True
				End If
			Next
		End If
		inhib_selChange = False
		select_redraw = True
		dessin_redraw = True

		dessin_globale()

		DrawAudio()
		PB_Draw.Refresh()

skip:
		TB_log.AppendText(ControlChars.NewLine & "position après undo: " & Pt_undo.ToString & ControlChars.NewLine)
		TB_log.AppendText("nombre d'undo: " & undo.Count.ToString & ControlChars.NewLine)
		Try
			KeybHook = New WindowsHookLib.KeyboardHook
			KeybHook.InstallHook()
		Catch ex As Exception
		End Try
	End Sub

End Class
