''' <summary>
''' Loads a language file into a grid, lines up a second language file against it, and writes either
''' text column back as a file. Each file line becomes one row holding an order number, a key and a
''' text. A line whose fifth character is "=" splits into a four-character key and the text after
''' it; any other line is kept whole with an empty key, and bracketed text is shaded as a section
''' heading. The source must be loaded before the destination, whose lines are matched to existing
''' rows by key or by heading text. The hidden order column is renumbered after every insert, append
''' or delete. Keyed rows can be hidden and shown, either all at once or one group at a time.
''' </summary>
Public Class Langage
  ''' <summary>
  ''' Base name, without extension, of the last loaded or saved source file; the source save dialog
  ''' offers it as the default name.
  ''' </summary>
  Dim nom_source As String = ""
  ''' <summary>
  ''' Same as nom_source, but for the destination file and its save dialog.
  ''' </summary>
  Dim nom_dest As String = ""
  Private Sub TSM_charge_lng_source_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_charge_lng_source.Click
    With OFD
      .Title = "Sélectionner le fichier à traduire"
      .FileName = ""
      .Filter = "fichier de langue | *.ini;| Tous fichiers |*.*;"
      .InitialDirectory = rep_application + "\Language"
    End With
    If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
      If OFD.FileName <> "" Then
        ' The extension is dropped here, and the save handlers add ".ini" back when the chosen
        ' name lacks it.
        nom_source = System.IO.Path.GetFileNameWithoutExtension(OFD.FileName)
        Main.TB_log.AppendText(nom_source + vbCrLf)
        If System.IO.File.Exists(OFD.FileName) Then
          Dim contenu_langue() As String = System.IO.File.ReadAllLines(OFD.FileName)
          DGV_langue.Rows.Clear()
          For i = 0 To contenu_langue.GetLength(0) - 1
            Dim index As String = ""
            Dim txt_orig As String = ""
            ' "0012=Open" gives key "0012" and text "Open", while "[Menu]" or a line under five
            ' characters keeps an empty key and the whole line. AndAlso stops Substring from
            ' running on lines too short to have a fifth character.
            If contenu_langue(i).Length > 4 AndAlso contenu_langue(i).Substring(4, 1) = "=" Then
              index = contenu_langue(i).Substring(0, 4)
              txt_orig = contenu_langue(i).Substring(5)
            Else
              index = ""
              txt_orig = contenu_langue(i)
            End If
            ' The hidden Ordre column stores the line number as four digits. Rows(i) below only
            ' matches line i because the table is emptied first and rows are appended in file order.
            DGV_langue.Rows.Add(New Object() {i.ToString("0000"), index, txt_orig})
            If txt_orig <> "" Then
              ' A heading must both start with "[" and end with "]"; the test on txt_orig <> ""
              ' above keeps Substring off empty lines.
              If txt_orig.Substring(0, 1) = "[" AndAlso txt_orig.Substring(txt_orig.Length - 1, 1) = "]" Then
                DGV_langue.Rows(i).Cells(Col_txtOr.Name).Style.BackColor = Color.LightGray
                DGV_langue.Rows(i).Cells(Col_txtOr.Name).Style.Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold)
              End If
            End If
          Next i
        End If
      End If
    End If
  End Sub
  Private Sub TSM_charge_lng_dest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_charge_lng_dest.Click
    ' The first four lines of the destination file, or as many as it has, are copied by position
    ' into rows 0 to 3, so the table must already hold more than four rows.
    If DGV_langue.Rows.Count > 4 Then
      With OFD
        .Title = "Sélectionner la langue de destination"
        .FileName = ""
        .Filter = "fichier de langue | *.ini;| Tous fichiers |*.*;"
        .InitialDirectory = rep_application + "\Language"
      End With
      If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
        If OFD.FileName <> "" Then
          nom_dest = System.IO.Path.GetFileNameWithoutExtension(OFD.FileName)
          Main.TB_log.AppendText(nom_dest + vbCrLf)
          If System.IO.File.Exists(OFD.FileName) Then
            Dim contenu_langue() As String = System.IO.File.ReadAllLines(OFD.FileName)
            ' The header lines are copied whole, with no key split. A two-line file fills only
            ' rows 0 and 1, and the remaining header rows keep their earlier destination values.
            For i = 0 To Math.Min(3, contenu_langue.GetLength(0) - 1)
              DGV_langue.Rows(i).Cells(Col_txtDest.Name).Value = contenu_langue(i)
            Next i
            ' Row 0 is shaded however many header lines were copied.
            DGV_langue.Rows(0).Cells(Col_txtDest.Name).Style.BackColor = Color.LightGray
            DGV_langue.Rows(0).Cells(Col_txtDest.Name).Style.Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold)
            ' From the fifth line on, rows are found by content, not by position, so the two files
            ' may order their lines differently.
            For i = 4 To contenu_langue.GetLength(0) - 1
              Dim index As String = ""
              Dim txt_orig As String = ""
              If contenu_langue(i).Length > 4 AndAlso contenu_langue(i).Substring(4, 1) = "=" Then
                index = contenu_langue(i).Substring(0, 4)
                txt_orig = contenu_langue(i).Substring(5)
              Else
                index = ""
                txt_orig = contenu_langue(i)
              End If
              ' A heading goes to the first row whose original text is identical, and the search
              ' stops there. A heading with no match in the source is dropped.
              If txt_orig <> "" AndAlso txt_orig.Substring(0, 1) = "[" AndAlso txt_orig.Substring(txt_orig.Length - 1, 1) = "]" Then
                For j = 0 To DGV_langue.Rows.Count - 1
                  If DGV_langue.Rows(j).Cells(Col_txtOr.Name).Value = txt_orig Then
                    DGV_langue.Rows(j).Cells(Col_txtDest.Name).Value = txt_orig
                    DGV_langue.Rows(j).Cells(Col_txtDest.Name).Style.BackColor = Color.LightGray
                    DGV_langue.Rows(j).Cells(Col_txtDest.Name).Style.Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold)
                    Exit For
                  End If
                Next j
              ElseIf index <> "" Then
                ' No Exit For here, so every row sharing the key gets the text. Keys missing from
                ' the source are dropped. Unmatched rows keep their previous destination value,
                ' because loading a destination does not clear the column.
                For j = 0 To DGV_langue.Rows.Count - 1
                  If DGV_langue.Rows(j).Cells(Col_index.Name).Value = index Then
                    DGV_langue.Rows(j).Cells(Col_txtDest.Name).Value = txt_orig
                  End If
                Next j
              End If
            Next i
          End If
        End If
      End If
    End If
  End Sub
  Private Sub TSM_sauve_lng_source_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_sauve_lng_source.Click
    With SFD
      .Title = "Renommer éventuellement le fichier à sauvegarder"
      .FileName = nom_source
      .Filter = "fichier de langue | *.ini;| Tous fichiers |*.*;"
      .InitialDirectory = rep_application + "\Language"
    End With
    If SFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
      nom_source = System.IO.Path.GetFileNameWithoutExtension(SFD.FileName)
      Main.TB_log.AppendText(nom_source + vbCrLf)
      ' One output line per grid row, in the current display order, not in the order column's
      ' values.
      Dim contenu_langue(DGV_langue.Rows.Count - 1) As String
      For i = 0 To DGV_langue.Rows.Count - 1
        ' This is the inverse of the load parsing: rows without a key are written as bare text,
        ' and keyed rows are written as key, "=", then the text.
        If DGV_langue.Rows(i).Cells(Col_index.Name).Value = "" Then
          contenu_langue(i) = DGV_langue.Rows(i).Cells(Col_txtOr.Name).Value
        Else
          contenu_langue(i) = DGV_langue.Rows(i).Cells(Col_index.Name).Value + "=" + DGV_langue.Rows(i).Cells(Col_txtOr.Name).Value
        End If
      Next i
      ' The comparison ignores case, so "fr.INI" is saved as it is.
      If System.IO.Path.GetExtension(SFD.FileName).ToLowerInvariant() <> ".ini" Then
        ' A name such as "fr.txt" is saved as "fr.txt.ini".
        System.IO.File.WriteAllLines(SFD.FileName + ".ini", contenu_langue)
      Else
        System.IO.File.WriteAllLines(SFD.FileName, contenu_langue)
      End If
    End If

  End Sub
  Private Sub TSM_sauve_lng_dest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_sauve_lng_dest.Click
    With SFD
      .Title = "Nommer éventuellement le fichier à sauvegarder"
      .FileName = nom_dest
      .Filter = "fichier de langue | *.ini;| Tous fichiers |*.*;"
      .InitialDirectory = rep_application + "\Language"
    End With
    If SFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
      nom_dest = System.IO.Path.GetFileNameWithoutExtension(SFD.FileName)
      Main.TB_log.AppendText(nom_dest + vbCrLf)
      Dim contenu_langue(DGV_langue.Rows.Count - 1) As String
      For i = 0 To DGV_langue.Rows.Count - 1
        If DGV_langue.Rows(i).Cells(Col_index.Name).Value = "" Then
          ' Same layout as the source save, but it takes the destination column, so the keys and
          ' the row order always come from the source.
          contenu_langue(i) = DGV_langue.Rows(i).Cells(Col_txtDest.Name).Value
        Else
          contenu_langue(i) = DGV_langue.Rows(i).Cells(Col_index.Name).Value + "=" + DGV_langue.Rows(i).Cells(Col_txtDest.Name).Value
        End If
      Next i
      If System.IO.Path.GetExtension(SFD.FileName).ToLowerInvariant() <> ".ini" Then
        System.IO.File.WriteAllLines(SFD.FileName + ".ini", contenu_langue)
      Else
        System.IO.File.WriteAllLines(SFD.FileName, contenu_langue)
      End If
    End If
  End Sub
  ''' <summary>
  ''' Two menu items share this handler, and the sender's Name chooses between a keyed row and a
  ''' section row. Nothing is inserted unless exactly one cell is selected, and the new row takes
  ''' that cell's row position, pushing it down.
  ''' </summary>
  Private Sub CTM_insere_index_au_dessus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTM_insere_index_au_dessus.Click, CTM_insere_categorie_au_dessus.Click
    If DGV_langue.SelectedCells.Count = 1 Then
      Dim index_cell As Integer = DGV_langue.SelectedCells(0).RowIndex
      If sender.name = CTM_insere_index_au_dessus.Name Then
        ' The new key is one above the highest numeric key in the table. With keys "0003" and
        ' "0010" it gives "0011". A key that is not a number, such as "Name", counts as 0.
        Dim index_libre As Integer = 0
        For i = 0 To DGV_langue.Rows.Count - 1
          If DGV_langue.Rows(i).Cells(Col_index.Name).Value <> "" Then
            Dim index As Integer = Val(DGV_langue.Rows(i).Cells(Col_index.Name).Value)
            If index_libre <= index Then
              index_libre = index + 1
            End If
          End If
        Next i
        ' Values follow the column order: order, key, original text, destination. The order is
        ' left blank for the renumbering loop below.
        DGV_langue.Rows.Insert(index_cell, New Object() {"", index_libre.ToString("0000"), "", ""})
      Else
        ' "[]" in both text columns makes the new row a heading once the file is saved and loaded
        ' again; it is not shaded now.
        DGV_langue.Rows.Insert(index_cell, New Object() {"", "", "[]", "[]"})
      End If
    End If
    ' Renumbering runs even when no row was inserted.
    For i = 0 To DGV_langue.Rows.Count - 1
      DGV_langue.Rows(i).Cells(Col_ordre.Name).Value = i.ToString("0000")
    Next i
  End Sub
  Private Sub CTM_ajoute_index_fin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTM_ajoute_index_fin.Click, CTM_ajoute_categorie_fin.Click
    If sender.name = CTM_ajoute_index_fin.Name Then
      ' The free key is computed the same way as for an insert above, but the row is appended at
      ' the end.
      Dim index_libre As Integer = 0
      For i = 0 To DGV_langue.Rows.Count - 1
        If DGV_langue.Rows(i).Cells(Col_index.Name).Value <> "" Then
          Dim index As Integer = Val(DGV_langue.Rows(i).Cells(Col_index.Name).Value)
          If index_libre <= index Then
            index_libre = index + 1
          End If
        End If
      Next i
      DGV_langue.Rows.Add(New Object() {"", index_libre.ToString("0000"), "", ""})
    Else
      DGV_langue.Rows.Add(New Object() {"", "", "[]", "[]"})
    End If
    For i = 0 To DGV_langue.Rows.Count - 1
      DGV_langue.Rows(i).Cells(Col_ordre.Name).Value = i.ToString("0000")
    Next i

  End Sub
  Private Sub CTM_supprime_ligne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTM_supprime_ligne.Click
    ' Several selected cells in one row give that row only once.
    Dim list_ind As New List(Of Integer)
    For i = 0 To DGV_langue.SelectedCells.Count - 1
      Dim ind As Integer = DGV_langue.SelectedCells(i).RowIndex
      If list_ind.Contains(ind) = False Then
        list_ind.Add(ind)
      End If
    Next i
    If list_ind.Count > 0 Then
      ' Rows are removed from the highest index down, so each removal leaves the lower indices
      ' still to be removed unchanged. With rows 2 and 5 selected, row 5 goes first and row 2 is
      ' still at index 2.
      list_ind.Sort()
      For i = list_ind.Count - 1 To 0 Step -1
        DGV_langue.Rows.RemoveAt(list_ind(i))
      Next i
    End If
    For i = 0 To DGV_langue.Rows.Count - 1
      DGV_langue.Rows(i).Cells(Col_ordre.Name).Value = i.ToString("0000")
    Next i
  End Sub
  Private Sub TSM_ed_replie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_ed_replie.Click
    For i = 0 To DGV_langue.Rows.Count - 1
      ' Only keyed rows are hidden; headings, header lines and other keyless lines stay visible.
      If DGV_langue.Rows(i).Cells(Col_index.Name).Value <> "" Then
        DGV_langue.Rows(i).Visible = False
      End If
    Next i
  End Sub
  Private Sub TSM_ed_deplie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_ed_deplie.Click
    For i = 0 To DGV_langue.Rows.Count - 1
      DGV_langue.Rows(i).Visible = True
    Next i
  End Sub
  Private Sub DGV_langue_CellMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV_langue.CellMouseDoubleClick
    ' on cache ou affiche les lignes d'un groupe d'index
    Dim index_row_cell As Integer = e.RowIndex
    Main.TB_log.AppendText("ligne cliquée: " + index_row_cell.ToString + vbCrLf)
    ' Acts only on a left double-click on a data row (the header row gives -1), where the row is
    ' keyless, past the four header rows, and not the last row.
    If e.Button = MouseButtons.Left AndAlso index_row_cell >= 0 AndAlso (DGV_langue.Rows(index_row_cell).Cells(Col_index.Name).Value = "" And index_row_cell > 3) AndAlso index_row_cell + 1 < DGV_langue.Rows.Count Then
      Dim index_prochain_index As Integer = -1
      ' The group runs up to the row before the next keyless row, or to the last row if there is
      ' none. A heading at 10, keys at 11–14 and a blank line at 15 toggle rows 11–14. If row 11
      ' were keyless the end would be 10, and the loop below would do nothing.
      For i = index_row_cell + 1 To DGV_langue.Rows.Count - 1
        If (DGV_langue.Rows(i).Cells(Col_index.Name).Value = "") Then
          index_prochain_index = i - 1
          Exit For
        End If
      Next i
      If index_prochain_index = -1 Then
        index_prochain_index = DGV_langue.Rows.Count - 1
      End If
      Main.TB_log.AppendText("ligne fin plie: " + index_prochain_index.ToString + vbCrLf)
      ' Each row is flipped on its own, so a group that is partly hidden ends up inverted rather
      ' than all shown.
      For i = index_row_cell + 1 To index_prochain_index
        If DGV_langue.Rows(i).Visible Then
          DGV_langue.Rows(i).Visible = False
        Else
          DGV_langue.Rows(i).Visible = True
        End If
      Next i
    End If
  End Sub
End Class
