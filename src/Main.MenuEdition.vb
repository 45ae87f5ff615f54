Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ' Delegates through which the worker threads (process output, translation sequences) reach
    ' the form on its own thread with Invoke.
    Public Delegate Sub maj_extractionDel(ByVal texte As String)
    Public Delegate Sub maj_curseur_videoDel(ByVal texte As String)
    Public Delegate Sub integreFormeOndeDel()
    Public Delegate Sub ApresStopVideo()
    Public Delegate Function Drecup_clipboard() As String
    Public Delegate Sub Daffiche_mess(ByVal message As String)
    Public Delegate Sub DLance_timer_clipboard()

    ' -------------------- annuler / rétablir --------------------

    ''' <summary>
    ''' Stores the grid as a rows-by-columns snapshot, the form MN_undo_Click restores. A new step
    ''' drops the steps undone before it, then the oldest one past nb_max_undo.
    ''' </summary>
    Public Sub memorise_undo()
        Dim tableau(DGV_textes.Rows.Count - 1, DGV_textes.Columns.Count - 1) As String
        For i As Integer = 0 To DGV_textes.Rows.Count - 1
            For w As Integer = 0 To DGV_textes.Columns.Count - 1
                tableau(i, w) = DGV_textes.Rows(i).Cells(w).Value
            Next
        Next
        While undo.Count > Pt_undo + 1
            undo.RemoveAt(undo.Count - 1)
        End While
        undo.Add(tableau)
        If undo.Count > nb_max_undo Then undo.RemoveAt(0)
        Pt_undo = undo.Count - 1
    End Sub

    Sub MN_redo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MN_redo.Click, BT_redo.Click
        ' MN_undo_Click steps back one snapshot and restores it, so two steps forward first make it
        ' restore the next snapshot.
        If Pt_undo < undo.Count - 1 Then
            Pt_undo += 2
            MN_undo_Click(sender, e)
        End If
    End Sub

    ' -------------------- lignes trop longues, vous / tu --------------------

    ''' <summary>
    ''' False clears the marks of both text columns, True marks the subtitles holding a line too
    ''' long to be read: 37 characters for a subtitle of one line, 40 for each line of a longer one,
    ''' counted as in the edit window.
    ''' </summary>
    Public Sub valoriser_lignes_trop_longues(ByVal marquer As Boolean)
        For Each ligne As DataGridViewRow In DGV_textes.Rows
            For Each colonne As String In {Col_texte.Name, Col_ref.Name}
                Dim cellule As DataGridViewCell = ligne.Cells(colonne)
                If Not marquer Then
                    If cellule.Style.BackColor = coul_nbCarac Then cellule.Style.BackColor = Color.Empty
                ElseIf ligne_trop_longue(CStr(cellule.Value)) Then
                    cellule.Style.BackColor = coul_nbCarac
                End If
            Next
        Next
        ' Under Mono a new style colour doesn't repaint its cell.
        DGV_textes.Invalidate()
    End Sub

    Private Function ligne_trop_longue(ByVal texte As String) As Boolean
        If texte = "" Then Return False
        Dim lignes As String() = texte.Split("|"c)
        Dim limite As Integer = If(lignes.Length = 1, 37, 40)
        For Each l As String In lignes
            Dim tx As String = Regex.Replace(l.TrimStart("-"c), "</?i>|\{\\an[1-9]\}", "")
            If ponctuation Then tx = Regex.Replace(tx, "[,.;!?:]", "")
            If tx.Length > limite Then Return True
        Next
        Return False
    End Function

    Private Sub MN_longueurLigne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MN_longueurLigne.Click
        MN_longueurLigne.Checked = Not MN_longueurLigne.Checked
        valoriser_lignes_trop_longues(False)
        If MN_longueurLigne.Checked Then valoriser_lignes_trop_longues(True)
        dessin_globale()
        DrawAudio()
    End Sub

    ''' <summary>
    ''' Colours the subtitles to resynchronise that say "vous", "tu" or both, and clears these
    ''' colours when the item is unchecked.
    ''' </summary>
    Private Sub MN_VousTu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MN_VousTu.Click
        MN_VousTu.Checked = Not MN_VousTu.Checked
        For Each ligne As DataGridViewRow In DGV_textes.Rows
            Dim cellule As DataGridViewCell = ligne.Cells(Col_texte.Name)
            Dim coul As Color = cellule.Style.BackColor
            If coul = coul_vous Or coul = coul_tu Or coul = coul_tvous Then cellule.Style.BackColor = Color.Empty
            If MN_VousTu.Checked Then
                Dim texte As String = If(CStr(cellule.Value), "")
                Dim vous As Boolean = Regex.IsMatch(texte, "\bvous\b", RegexOptions.IgnoreCase)
                Dim tu As Boolean = Regex.IsMatch(texte, "\btu\b", RegexOptions.IgnoreCase)
                If vous And tu Then
                    cellule.Style.BackColor = coul_tvous
                ElseIf vous Then
                    cellule.Style.BackColor = coul_vous
                ElseIf tu Then
                    cellule.Style.BackColor = coul_tu
                End If
            End If
        Next
        DGV_textes.Invalidate()
        dessin_globale()
        DrawAudio()
    End Sub

    ' -------------------- durées et fréquence --------------------

    Private Sub MN_ajout_duree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MN_ajout_duree.Click
        ' Under Mono a dialog shown again keeps the result of its last OK when its close box is used.
        offset.DialogResult = DialogResult.None
        If offset.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim lignes As New List(Of Integer)
        For i As Integer = 0 To DGV_textes.Rows.Count - 1
            lignes.Add(i)
        Next
        deplace_sous_titres(lignes, CInt(offset.NUD_offset.Value), 0)
    End Sub

    ''' <summary>
    ''' Subtitles timed for a video at the current frame rate are moved to the wanted one: each time
    ''' is multiplied by current / wanted, so 25 to 23.976 makes them 4.27 % later.
    ''' </summary>
    Private Sub MN_framerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MN_framerate.Click
        framerate.DialogResult = DialogResult.None
        If framerate.ShowDialog() <> DialogResult.OK Then Exit Sub
        If Val(framerate.CB_fv.Text) <= 0 Or Val(framerate.CB_fa.Text) <= 0 Then Exit Sub
        Dim rapport As Double = Val(framerate.CB_fa.Text) / Val(framerate.CB_fv.Text)
        Dim colonnes As New List(Of String())
        If framerate.ChB_resync.Checked Then colonnes.Add({Col_txt_start.Name, Col_debut.Name, Col_txt_stop.Name, Col_fin.Name})
        If framerate.ChB_ref.Checked Then colonnes.Add({col_ref_start.Name, col_deb_ref.Name, col_ref_stop.Name, col_fin_ref.Name})
        For Each ligne As DataGridViewRow In DGV_textes.Rows
            For Each c As String() In colonnes
                For k As Integer = 0 To 2 Step 2
                    If CStr(ligne.Cells(c(k)).Value) <> "" Then
                        Dim temps As Integer = CInt(Val(ligne.Cells(c(k)).Value) * rapport)
                        ligne.Cells(c(k)).Value = temps.ToString
                        ligne.Cells(c(k + 1)).Value = format_temps(temps)
                    End If
                Next
            Next
        Next
        If framerate.ChB_resync.Checked Then duree_max_txt = CInt(duree_max_txt * rapport)
        If framerate.ChB_ref.Checked Then duree_max_ref = CInt(duree_max_ref * rapport)
        determine_maxs()
        memorise_undo()
        dessin_globale()
        DrawAudio()
    End Sub

    ''' <summary>
    ''' Milliseconds as the grid shows them: 83456 gives "00:01:23.456".
    ''' </summary>
    Private Function format_temps(ByVal ms As Integer) As String
        Dim temps As New TimeSpan(0, 0, 0, 0, ms)
        Return temps.Hours.ToString("00") + ":" + temps.Minutes.ToString("00") + ":" + temps.Seconds.ToString("00") + "." + temps.Milliseconds.ToString("000")
    End Function

    ' -------------------- textes pour sourds et malentendants --------------------

    Private Sub MN_entendants1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MN_entendants1_01.Click, MN_entendants1_02.Click, MN_entendants1_03.Click, MN_entendants1_04.Click
        ' The item's text gives the two marks, as in "[ ]".
        Dim ouvre As String = Regex.Escape(sender.Text.Substring(0, 1))
        Dim ferme As String = Regex.Escape(sender.Text.Substring(2, 1))
        modifie_textes(Function(t) Regex.Replace(t, ouvre & "[^" & ferme & "]*" & ferme, ""))
    End Sub

    Private Sub MN_entendants2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MN_entendants2.Click
        ' "- JOHN : Bonjour" keeps "- Bonjour"; a time such as "10:30" is left alone.
        modifie_textes(Function(t) Regex.Replace(t, "^(\s*-\s*)?[^:]+:(?!\d)\s*", "$1"))
    End Sub

    Private Sub MN_entendants3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MN_entendants3.Click
        modifie_textes(Function(t) t.Replace("--", "..."))
    End Sub

    ''' <summary>
    ''' Applies transforme to each line of the subtitles to resynchronise. In a subtitle it changed,
    ''' the lines left empty, or holding only a dash, are dropped. One undo step covers the whole run.
    ''' </summary>
    Private Sub modifie_textes(ByVal transforme As Func(Of String, String))
        Dim change As Boolean = False
        inhib_cellValueChange = True
        For Each ligne As DataGridViewRow In DGV_textes.Rows
            Dim avant As String = CStr(ligne.Cells(Col_texte.Name).Value)
            If avant = "" Then Continue For
            Dim parties As String() = avant.Split("|"c).Select(transforme).ToArray()
            If String.Join("|", parties) = avant Then Continue For
            ligne.Cells(Col_texte.Name).Value = String.Join("|", parties.Select(Function(p) p.Trim()).Where(Function(p) p <> "" And p <> "-"))
            change = True
        Next
        inhib_cellValueChange = False
        If change Then
            memorise_undo()
            dessin_globale()
            DrawAudio()
        End If
    End Sub

    ' -------------------- codage, projet, journal --------------------

    Private Sub MN_codage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MN_codage_ANSI.Click, MN_codage_UTF8.Click, MN_codage_UTF8NoB.Click, MN_codage_unicode.Click, MN_codage_utf16BE.Click
        For Each item As ToolStripMenuItem In {MN_codage_ANSI, MN_codage_UTF8, MN_codage_UTF8NoB, MN_codage_unicode, MN_codage_utf16BE}
            item.Checked = item Is sender
        Next
    End Sub

    ''' <summary>
    ''' Writes the project as MN_charge_projet_Click reads it: row 0 holds the file names, the
    ''' durations and the blanks, the next rows the 12 columns of the grid. A project still unnamed
    ''' takes its name from NouveauProjet, and the wave extracted under the temporary name is renamed
    ''' with it, since loading looks for it beside the project.
    ''' </summary>
    Private Sub MN_sauve_projet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MN_sauve_projet.Click
        If nom_projet = "" Then
            NouveauProjet.TB_nom.Text = Path.GetFileNameWithoutExtension(fichierVideo)
            NouveauProjet.DialogResult = DialogResult.None
            If NouveauProjet.ShowDialog() <> DialogResult.OK OrElse NouveauProjet.TB_nom.Text = "" Then Exit Sub
            nom_projet = NouveauProjet.TB_nom.Text
            Dim ondeProjet As String = rep_application & "\Projets\" & nom_projet & ".wav"
            If File.Exists(fichierAudio) AndAlso Not File.Exists(ondeProjet) Then
                File.Move(fichierAudio, ondeProjet)
                If nomFile = fichierAudio Then nomFile = ondeProjet
                fichierAudio = ondeProjet
            End If
        End If
        Dim tableau(DGV_textes.Rows.Count, DGV_textes.Columns.Count - 1) As String
        tableau(0, 0) = nom_resync
        tableau(0, 1) = nom_ref
        tableau(0, 2) = fichierVideo
        tableau(0, 3) = duree_max_txt.ToString
        tableau(0, 4) = duree_max_ref.ToString
        tableau(0, 5) = nom_sauv
        tableau(0, 6) = String.Join("|", blancs)
        For r As Integer = 0 To DGV_textes.Rows.Count - 1
            For c As Integer = 0 To DGV_textes.Columns.Count - 1
                tableau(r + 1, c) = DGV_textes.Rows(r).Cells(c).Value
            Next
        Next
        Using flux As Stream = File.Create(rep_application & "\Projets\" & nom_projet & ".xml")
            Dim formateur As New System.Runtime.Serialization.Formatters.Soap.SoapFormatter
            formateur.Serialize(flux, tableau)
        End Using
        Me.Text = "Resynchro : " & nom_projet
    End Sub

    Private Sub MN_cf_infos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MN_cf_infos.Click
        ' Tag 0 shows the shortcuts, 1 the log, in the same place.
        MN_cf_infos.Tag = If(MN_cf_infos.Tag = "0", "1", "0")
        TB_log.Visible = (MN_cf_infos.Tag = "1")
        BT_clear.Visible = TB_log.Visible
        TB_raccourcis.Visible = Not TB_log.Visible
    End Sub

    Private Sub BT_clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_clear.Click
        TB_log.Clear()
    End Sub

    Private Sub affiche_mess(ByVal message As String)
        TB_log.AppendText(message & vbCrLf)
    End Sub

End Class
