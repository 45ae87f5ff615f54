' Turns key presses on the Main form into editing commands for the subtitle grid DGV_textes, and
' holds the methods that shift, resize, align, tag and delete subtitles. Timings are stored as
' millisecond text in the start/stop columns. Each timing edit also rewrites the matching
' HH:MM:SS.mmm display column, and most edits end with memorise_undo and a redraw through
' dessin_globale, DrawAudio and PB_Draw. The inhibKB flag is shared with envoi_enrichissement and
' stops Main_KeyDown from reacting while keystrokes are being synthesized. derniereTouche passes
' the last KeyDown on to Main_KeyUp. Most shortcuts act only while no cell is being edited and no
' video is playing.
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Xml.Serialization
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Threading
Imports WindowsHookLib

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set at the start of every Main_KeyDown, before the inhibKB check, so Main_KeyUp sees whether
    ''' the matching press was suppressed even when the press itself was ignored.
    ''' </summary>
    Private derniereTouche As KeyEventArgs

    ''' <summary>
    ''' Under Mono the grid opens its current cell when a key is released: the release of a key that
    ''' Main_KeyDown held back is held back too, as on Windows where the grid never sees it.
    ''' </summary>
    Private Sub Main_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        e.Handled = derniereTouche IsNot Nothing AndAlso derniereTouche.SuppressKeyPress
    End Sub

    ''' <summary>
    ''' Dispatches in two levels. Ctrl plus a numpad digit inserts a position tag at any time. Every
    ''' other key is ignored while a cell is in edit mode. A first Select handles keys that work
    ''' even during video playback. A second Select runs only when no video plays, and whatever
    ''' reaches its end is suppressed.
    ''' </summary>
    Private Sub Main_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        derniereTouche = e
        ' inhibKB is True while envoi_enrichissement sends the tag characters through SendKeys, so
        ' those synthesized keys are not treated as shortcuts.
        If inhibKB Then Exit Sub
        Select Case e.KeyCode
            Case Keys.NumPad0, Keys.NumPad1, Keys.NumPad2, Keys.NumPad3, Keys.NumPad4, Keys.NumPad5, Keys.NumPad6, Keys.NumPad7, Keys.NumPad8, Keys.NumPad9
                If My.Computer.Keyboard.CtrlKeyDown Then
                    e.SuppressKeyPress = True
                    ' NumPad5 gives 5 and the command "\an5".
                    ' "\an0" removes an existing tag instead of adding one.
                    Dim valeur As Integer = e.KeyCode - Keys.NumPad0
                    Dim commande As String = "\an" + valeur.ToString
                    envoi_enrichissement(commande)
                    ' Playback is stopped and restarted after tagging. stopVparSplitter is held
                    ' True across the kill and the 500 ms pause. OffsetCurseurVideo is recomputed
                    ' from oldPosition scaled by niv_zoom before play_video relaunches. The pause
                    ' blocks the UI thread.
                    If LectureVideo Then
                        'arrêt lecture vidéo si elle est en cours
                        TB_log.AppendText("arrêt mprocess" + vbCrLf)
                        stopVparSplitter = True
                        mprocess.Kill()
                        IdVideo = 0
                        LectureVideo = False
                        BT_playVideo.Text = playVideoON
                        BT_playVideo.Tag = 0
                        BT_playVideo.Refresh()
                        OffsetCurseurVideo = oldPosition * niv_zoom
                        Thread.Sleep(500)
                        stopVparSplitter = False
                        'relance lecture vidéo
                        TB_log.AppendText("relance lecture vidéo" + vbCrLf)
                        play_video()
                    End If
                End If
            Case Else
                ' While the editor is open, every key other than Ctrl+numpad goes to the cell's
                ' text box unchanged, because nothing below runs.
                If DGV_textes.IsCurrentCellInEditMode Then Exit Sub
                Select Case e.KeyCode
                    ' The Exit Sub runs with or without Ctrl, so V never reaches the final
                    ' suppression. Ctrl+V passes to the grid untouched, and plain V starts
                    ' playback even while a video is already playing.
                    Case Keys.V
                        'met le curseur dans la table
                        If Not My.Computer.Keyboard.CtrlKeyDown Then
                            e.SuppressKeyPress = True
                            borneDebut = True
                            play_video()
                        End If
                        Exit Sub
                    ' Without Ctrl, Z and Y do nothing here and fall through to the second Select
                    ' like any other letter.
                    Case Keys.Z
                        If My.Computer.Keyboard.CtrlKeyDown Then
                            e.SuppressKeyPress = True
                            MN_undo_Click(Nothing, Nothing)
                        End If
                    Case Keys.Y
                        If My.Computer.Keyboard.CtrlKeyDown Then
                            e.SuppressKeyPress = True
                            MN_redo_Click(Nothing, Nothing)
                        End If
                    ' Acts only when the hook is currently installed. The two Try blocks are
                    ' separate, so a failed removal still goes on to create and install a fresh
                    ' KeyboardHook.
                    Case Keys.F12
                        If Not KeybHook Is Nothing Then
                            If KeybHook.State = HookState.Installed Then
                                Try
                                    KeybHook.RemoveHook()
                                Catch ex As Exception
                                End Try
                                Try
                                    KeybHook = New KeyboardHook()
                                    KeybHook.InstallHook()
                                Catch ex As Exception
                                End Try
                            End If
                        End If
                    Case Keys.W
                    Case Keys.X

                End Select
                ' During playback none of the keys below act, and keys are not suppressed here, so
                ' they reach the grid.
                If LectureVideo = False Then
                    Select Case e.KeyCode
                        Case Keys.Left, Keys.Right
                            e.SuppressKeyPress = True
                            ' Step selection: ecartSimple by default, ecartCtrl with Ctrl+Alt, and
                            ' ecartMaj whenever Shift is down, because Shift is checked last. Left
                            ' negates the step, so Shift+Left gives -ecartMaj.
                            Dim ecart As Integer = ecartSimple
                            If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then ecart = ecartCtrl
                            If My.Computer.Keyboard.ShiftKeyDown Then ecart = ecartMaj
                            If e.KeyCode = Keys.Left Then ecart *= -1
                            ' Without Alt the subtitles move. With Alt they are resized instead.
                            ' Ctrl+Alt therefore resizes by ecartCtrl, while Ctrl alone moves by
                            ' ecartSimple or ecartMaj.
                            If My.Computer.Keyboard.AltKeyDown = False Then
                                If My.Computer.Keyboard.CtrlKeyDown And DGV_textes.SelectedCells.Count > 0 Then
                                    ' CTRL + flèche gauche ou droite ==> deplace les sous-titres jusqu'à la fin
                                    Dim toutesLignes As New List(Of Integer)
                                    ' Only the first selected text row matters: everything from it
                                    ' to the last grid row is moved. Example: text rows 5 and 8
                                    ' selected in a 20-row grid gives rows 5 to 19 shifted.
                                    For i1 = 0 To DGV_textes.SelectedCells.Count - 1
                                        If DGV_textes.SelectedCells(i1).ColumnIndex = DGV_textes.Columns(Col_texte.Name).Index Then
                                            toutesLignes.Add(DGV_textes.SelectedCells(i1).RowIndex)
                                        End If
                                    Next
                                    If toutesLignes.Count > 0 Then
                                        toutesLignes.Sort()
                                        Dim premLigne As Integer = toutesLignes(0)
                                        toutesLignes.Clear()
                                        For i1 = premLigne To DGV_textes.Rows.Count - 1
                                            toutesLignes.Add(i1)
                                        Next
                                        deplace_sous_titres(toutesLignes, ecart, 0)
                                    End If
                                    ' The reference column is handled separately with zone 1,
                                    ' using its own first selected row, so text and reference
                                    ' timings can be shifted from different starting rows.
                                    toutesLignes.Clear()
                                    For i1 = 0 To DGV_textes.SelectedCells.Count - 1
                                        If DGV_textes.SelectedCells(i1).ColumnIndex = DGV_textes.Columns(Col_ref.Name).Index Then
                                            toutesLignes.Add(DGV_textes.SelectedCells(i1).RowIndex)
                                        End If
                                    Next
                                    If toutesLignes.Count > 0 Then
                                        toutesLignes.Sort()
                                        Dim premLigne As Integer = toutesLignes(0)
                                        toutesLignes.Clear()
                                        For i1 = premLigne To DGV_textes.Rows.Count - 1
                                            toutesLignes.Add(i1)
                                        Next
                                        deplace_sous_titres(toutesLignes, ecart, 1)
                                    End If
                                ElseIf DGV_textes.SelectedCells.Count > 0 Then    ' que la souris
                                    ' fléche gauche ou droite ==> deplace les sous-titres sélectionnés
                                    Dim toutesLignes As New List(Of Integer)
                                    ' Unlike the Ctrl branch, this one calls deplace_sous_titres
                                    ' even with an empty list. That call still records an undo
                                    ' step and redraws, so one key press can add two undo entries.
                                    For i1 = 0 To DGV_textes.SelectedCells.Count - 1
                                        If DGV_textes.SelectedCells(i1).ColumnIndex = DGV_textes.Columns(Col_texte.Name).Index Then
                                            toutesLignes.Add(DGV_textes.SelectedCells(i1).RowIndex)
                                        End If
                                    Next
                                    toutesLignes.Sort()
                                    deplace_sous_titres(toutesLignes, ecart, 0)
                                    toutesLignes.Clear()
                                    For i1 = 0 To DGV_textes.SelectedCells.Count - 1
                                        If DGV_textes.SelectedCells(i1).ColumnIndex = DGV_textes.Columns(Col_ref.Name).Index Then
                                            toutesLignes.Add(DGV_textes.SelectedCells(i1).RowIndex)
                                        End If
                                    Next
                                    toutesLignes.Sort()
                                    deplace_sous_titres(toutesLignes, ecart, 1)
                                End If
                            Else
                                ' traitement ajout de une à x trames sur la fin du sous-titre
                                Dim toutesLignes As New List(Of Integer)
                                ' With Alt, only text-column cells count. The sorted list gives
                                ' changeTaille_soustitres the first row, whose end grows or
                                ' shrinks by ecart, and the rows after it, which absorb the
                                ' change.
                                For i1 = 0 To DGV_textes.SelectedCells.Count - 1
                                    If DGV_textes.SelectedCells(i1).ColumnIndex = DGV_textes.Columns(Col_texte.Name).Index Then
                                        toutesLignes.Add(DGV_textes.SelectedCells(i1).RowIndex)
                                    End If
                                Next
                                If toutesLignes.Count > 0 Then
                                    toutesLignes.Sort()
                                    changeTaille_soustitres(toutesLignes, ecart)
                                    Dim ligneChangee As Integer = toutesLignes(0)
                                    ' If the first changed row is the one loaded in the Edition
                                    ' form (its index is kept in TB_buffer.Tag), that form's
                                    ' duration and text are refreshed so it does not show stale
                                    ' values.
                                    If ligneChangee = Edition.TB_buffer.Tag Then
                                        Edition.TB_duree.Text = (CInt(DGV_textes.Rows(ligneChangee).Cells(Col_txt_stop.Name).Value) - CInt(DGV_textes.Rows(ligneChangee).Cells(Col_txt_start.Name).Value)).ToString
                                        Edition.TB_buffer.Text = DGV_textes.Rows(ligneChangee).Cells(Col_texte.Name).Value
                                    End If
                                End If
                            End If
                        Case Keys.Space
                            e.SuppressKeyPress = True
                            BT_play_Click(Nothing, Nothing)
                            borneDebut = True   '                           curseur positionné dans la zone de texte à la prochaine touche flèche
                        ' With one cell selected, focus goes back to the grid and the key is left
                        ' unsuppressed, so the grid moves its current cell. With several cells
                        ' selected, the key is swallowed to keep the selection.
                        Case Keys.Up, Keys.Down
                            If DGV_textes.SelectedCells.Count = 1 Then
                                DGV_textes.Focus()
                                Exit Sub
                            Else
                                e.SuppressKeyPress = True
                            End If
                        Case Keys.S
                            e.SuppressKeyPress = True
                            CTM_onde_ecoute_Click(Nothing, Nothing)
                        ' Ctrl+A aligns from the first selected pair to the end of the grid
                        ' (aligne(1)). Plain A aligns each selected pair separately (aligne(0)).
                        Case Keys.A
                            e.SuppressKeyPress = True
                            If My.Computer.Keyboard.CtrlKeyDown Then
                                aligne(1)
                            Else
                                aligne(0)
                            End If
                        Case Keys.R
                            e.SuppressKeyPress = True
                            recopie_effective()
                        ' Keys that end with Exit Sub skip the final suppression, so when their
                        ' condition fails, for example no selected cell, the key reaches the grid.
                        Case Keys.I
                            If DGV_textes.SelectedCells.Count > 0 Then
                                e.SuppressKeyPress = True
                                ' I, D and U call the same CTM_insert_st_vide handler. Only the
                                ' menu item passed as sender differs.
                                CTM_insert_st_vide(CTM_pb_insert_st_vide, Nothing)
                            End If
                            Exit Sub
                        Case Keys.D
                            If DGV_textes.SelectedCells.Count > 0 Then
                                e.SuppressKeyPress = True
                                CTM_insert_st_vide(CTM_pb_duplique_st, Nothing)
                            End If
                            Exit Sub
                        Case Keys.T
                            e.SuppressKeyPress = True
                            If My.Computer.Keyboard.CtrlKeyDown Then
                                MN_VousTu_Click(Nothing, Nothing)
                            ElseIf DGV_textes.SelectedCells.Count > 0 Then
                                CTM_pb_insert_st_traduit_Click(CTM_pb_insert_st_traduit, Nothing)
                            End If
                        Case Keys.L
                            e.SuppressKeyPress = True
                            If My.Computer.Keyboard.CtrlKeyDown Then
                                MN_longueurLigne_Click(Nothing, Nothing)
                            End If
                        Case Keys.G '                           groupe
                            If DGV_textes.SelectedCells.Count > 0 Then
                                e.SuppressKeyPress = True
                                Me.CTM_pb_insert_st_traduit_Click(CTM_pb_traduit_st_ref, Nothing)
                            End If
                            Exit Sub
                        Case Keys.E '                           éclaté
                            If DGV_textes.SelectedCells.Count > 0 Then
                                e.SuppressKeyPress = True
                                Me.CTM_pb_insert_st_traduit_Click(CTM_pb_insert_regroup_st, Nothing)
                            End If
                            Exit Sub
                        Case Keys.C '                           traduire avec le contexte
                            If DGV_textes.SelectedCells.Count = 1 Then
                                e.SuppressKeyPress = True
                                CTM_pb_traduit_context_Click(Nothing, Nothing)
                            End If
                            Exit Sub
                        Case Keys.U
                            ' U acts only when Selection differs from a default Rectangle, meaning
                            ' some area has been set.
                            If Selection <> New Rectangle Then
                                e.SuppressKeyPress = True
                                CTM_insert_st_vide(CTM_onde_ajout, Nothing)
                            End If
                            Exit Sub
                        Case Keys.Delete
                            e.SuppressKeyPress = True
                            suppression_ligne()
                        Case Keys.N
                            e.SuppressKeyPress = True
                            If My.Computer.Keyboard.CtrlKeyDown Then MN_blancpurePreSuiv_Click(MN_blancpureSuiv, Nothing)
                        Case Keys.P
                            e.SuppressKeyPress = True
                            If My.Computer.Keyboard.CtrlKeyDown Then MN_blancpurePreSuiv_Click(MN_blancpurePrec, Nothing)
                        ' These keys have no action of their own. Like any unlisted key, they fall
                        ' to the suppression below.
                        Case Keys.PageUp, Keys.PageDown, Keys.End, Keys.Home, Keys.B, Keys.F, Keys.H, Keys.J, Keys.K, Keys.M, Keys.O, Keys.Q

                    End Select
                    ' Every key that reaches this point while no video plays is swallowed, so
                    ' typing letters never starts a cell edit or jumps the grid.
                    e.SuppressKeyPress = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Shifts both ends of each listed row by ecart milliseconds. Zone 0 edits the text timings
    ''' (Col_txt_start/stop and Col_debut/fin). Any other zone edits the reference timings
    ''' (col_ref_start/stop and col_deb_ref/fin_ref). Rows whose col_ligne is "-" are left
    ''' untouched.
    ''' </summary>
    Private Sub deplace_sous_titres(ByVal listeLignes As List(Of Integer), ByVal ecart As Integer, ByVal zone As Integer)
        Dim temps As TimeSpan
        Dim numR As Integer
        Dim duree As Integer
        'traitement deplacement de tous les sous-titres
        If zone = 0 Then
            For i1 = 0 To listeLignes.Count - 1
                numR = listeLignes(i1)
                If DGV_textes.Rows(numR).Cells(col_ligne.Name).Value <> "-" Then
                    ' Example: a start of "61500" with ecart 100 becomes "61600", and the display
                    ' cell becomes "00:01:01.600".
                    duree = CInt(DGV_textes.Rows(numR).Cells(Col_txt_start.Name).Value) + ecart
                    DGV_textes.Rows(numR).Cells(Col_txt_start.Name).Value = duree.ToString
                    temps = New TimeSpan(0, 0, 0, 0, duree)
                    DGV_textes.Rows(numR).Cells(Col_debut.Name).Value = temps.Hours.ToString("00") + ":" + temps.Minutes.ToString("00") + ":" + temps.Seconds.ToString("00") + "." + temps.Milliseconds.ToString("000")
                    duree = CInt(DGV_textes.Rows(numR).Cells(Col_txt_stop.Name).Value) + ecart
                    DGV_textes.Rows(numR).Cells(Col_txt_stop.Name).Value = duree.ToString
                    temps = New TimeSpan(0, 0, 0, 0, duree)
                    DGV_textes.Rows(numR).Cells(Col_fin.Name).Value = temps.Hours.ToString("00") + ":" + temps.Minutes.ToString("00") + ":" + temps.Seconds.ToString("00") + "." + temps.Milliseconds.ToString("000")
                End If
            Next
        Else
            For i1 = 0 To listeLignes.Count - 1
                Dim nligne As Integer = listeLignes(i1)
                If DGV_textes.Rows(nligne).Cells(col_ligne.Name).Value <> "-" Then
                    duree = CInt(DGV_textes.Rows(nligne).Cells(col_ref_start.Name).Value) + ecart
                    DGV_textes.Rows(nligne).Cells(col_ref_start.Name).Value = duree.ToString
                    temps = New TimeSpan(0, 0, 0, 0, duree)
                    DGV_textes.Rows(nligne).Cells(col_deb_ref.Name).Value = temps.Hours.ToString("00") + ":" + temps.Minutes.ToString("00") + ":" + temps.Seconds.ToString("00") + "." + temps.Milliseconds.ToString("000")
                    duree = CInt(DGV_textes.Rows(nligne).Cells(col_ref_stop.Name).Value) + ecart
                    DGV_textes.Rows(nligne).Cells(col_ref_stop.Name).Value = duree.ToString
                    temps = New TimeSpan(0, 0, 0, 0, duree)
                    DGV_textes.Rows(nligne).Cells(col_fin_ref.Name).Value = temps.Hours.ToString("00") + ":" + temps.Minutes.ToString("00") + ":" + temps.Seconds.ToString("00") + "." + temps.Milliseconds.ToString("000")
                End If
            Next
        End If
        ' The undo snapshot is taken after the change. The redraw calls then bring the overview,
        ' the waveform and PB_Draw in line with the new timings.
        memorise_undo()
        dessin_globale()
        DrawAudio()
        PB_Draw.Refresh()
    End Sub

    ''' <summary>
    ''' Moves the end of the first listed row by ecart and spreads the same change over the
    ''' following rows, so the last row's end stays put. Example with three rows and ecart 100: the
    ''' step is 50. Row 0's end moves +100. Row 1's start moves +100 and its end +50. Row 2's start
    ''' moves +50 and its end stays the same.
    ''' </summary>
    Private Sub changeTaille_soustitres(ByVal listeLignes As List(Of Integer), ByVal ecart As Integer)
        Dim duree As Integer
        Dim temps As TimeSpan
        duree = CInt(DGV_textes.Rows(listeLignes(0)).Cells(Col_txt_stop.Name).Value) + ecart
        DGV_textes.Rows(listeLignes(0)).Cells(Col_txt_stop.Name).Value = duree.ToString
        temps = New TimeSpan(0, 0, 0, 0, duree)
        DGV_textes.Rows(listeLignes(0)).Cells(Col_fin.Name).Value = temps.Hours.ToString("00") + ":" + temps.Minutes.ToString("00") + ":" + temps.Seconds.ToString("00") + "." + temps.Milliseconds.ToString("000")
        ' Single division. With one row, the loop below does not run, so only that row's end
        ' moves.
        Dim ecartdecal As Single = ecart / (listeLignes.Count - 1)
        Dim data As Integer
        Dim k As Integer = 0
        For i1 = listeLignes.Count - 1 To 1 Step -1
            Dim nligne As Integer = listeLignes(i1)
            ' The loop walks from the last row back to the second. k rises by one between each end
            ' and start, which makes each row's start move one step more than its end.
            data = CInt(DGV_textes.Rows(nligne).Cells(Col_txt_stop.Name).Value) + ecartdecal * k
            DGV_textes.Rows(nligne).Cells(Col_txt_stop.Name).Value = data.ToString
            temps = New TimeSpan(0, 0, 0, 0, data)
            DGV_textes.Rows(nligne).Cells(Col_fin.Name).Value = temps.Hours.ToString("00") + ":" + temps.Minutes.ToString("00") + ":" + temps.Seconds.ToString("00") + "." + temps.Milliseconds.ToString("000")
            k += 1
            data = CInt(DGV_textes.Rows(nligne).Cells(Col_txt_start.Name).Value) + ecartdecal * k
            DGV_textes.Rows(nligne).Cells(Col_txt_start.Name).Value = data.ToString
            temps = New TimeSpan(0, 0, 0, 0, data)
            DGV_textes.Rows(nligne).Cells(Col_debut.Name).Value = temps.Hours.ToString("00") + ":" + temps.Minutes.ToString("00") + ":" + temps.Seconds.ToString("00") + "." + temps.Milliseconds.ToString("000")
        Next
        memorise_undo()
        ' When the line-length check is on, both calls to valoriser_lignes_trop_longues run again,
        ' because changed durations can change what they report.
        If MN_longueurLigne.Checked Then
            valoriser_lignes_trop_longues(False)
            valoriser_lignes_trop_longues(True)
        End If
        dessin_globale()
        DrawAudio()
        PB_Draw.Refresh()
    End Sub

    ''' <summary>
    ''' Applies a "{\anN}" position tag. In edit mode it types the tag into the open editor.
    ''' Otherwise it rewrites the selected text cells directly. "\an0" does nothing in edit mode,
    ''' and outside edit mode it removes tags.
    ''' </summary>
    Private Sub envoi_enrichissement(ByVal texte As String)
        If DGV_textes.IsCurrentCellInEditMode Then
            If texte <> "\an0" Then
                inhibKB = True
                Try
                    ' SendKeys treats braces as special, so literal braces are sent as "{{}" and
                    ' "{}}". Each character of the command is sent one by one in between.
                    SendKeys.Send("{{}")
                    For i1 = 0 To texte.Length - 1
                        SendKeys.Send(texte.Substring(i1, 1))
                    Next
                    SendKeys.Send("{}}")
                Catch ex As ArgumentException
                    ' Mono's SendKeys takes no brace: the tag is put at the caret of the cell's editor.
                    CType(DGV_textes.EditingControl, TextBox).SelectedText = "{" + texte + "}"
                End Try
                inhibKB = False
            End If
        Else
            ' Only Col_texte cells are changed, and empty texts are skipped. An existing tag is
            ' removed and the new one is put in front. A cell that already contains the same tag
            ' anywhere is skipped.
            If DGV_textes.SelectedCells.Count = 0 Then Exit Sub
            If texte <> "\an0" Then
                For i1 = 0 To DGV_textes.SelectedCells.Count - 1
                    Dim commande As String = "{" + texte + "}"
                    Dim nLigne As Integer = DGV_textes.SelectedCells(i1).RowIndex
                    Dim nColonne As Integer = DGV_textes.SelectedCells(i1).ColumnIndex
                    'traitement seulement pour le texte
                    If nColonne = DGV_textes.Columns(Col_texte.Name).Index Then
                        Dim texteLigne As String = DGV_textes.Rows(nLigne).Cells(nColonne).Value
                        If texteLigne <> "" Then
                            ' supprime un éventuel enrichissement déjà existant
                            If texteLigne.Contains("{\an") Then
                                If texteLigne.Contains(commande) Then
                                    Continue For
                                Else
                                    Dim posp As Integer = texteLigne.IndexOf("{\an")
                                    ' Six characters cover "{\an", one digit and "}". Example:
                                    ' "{\an8}Bonjour" with command "\an2" loses "{\an8}" and
                                    ' becomes "{\an2}Bonjour". Replace removes every copy of that
                                    ' exact tag.
                                    Dim oldcommande As String = texteLigne.Substring(posp, 6)
                                    texteLigne = commande + texteLigne.Replace(oldcommande, "")
                                End If
                            Else
                                texteLigne = commande + texteLigne
                            End If
                            DGV_textes.Rows(nLigne).Cells(nColonne).Value = texteLigne
                        End If
                    End If
                Next
            Else
                ' Only the first tag found decides what is removed. All copies of that tag go, but
                ' a tag with a different digit stays.
                For i1 = 0 To DGV_textes.SelectedCells.Count - 1
                    Dim nLigne As Integer = DGV_textes.SelectedCells(i1).RowIndex
                    Dim nColonne As Integer = DGV_textes.SelectedCells(i1).ColumnIndex
                    'traitement seulement pour le texte
                    If nColonne = DGV_textes.Columns(Col_texte.Name).Index Then
                        Dim texteLigne As String = DGV_textes.Rows(nLigne).Cells(nColonne).Value
                        If texteLigne <> "" Then
                            If texteLigne.Contains("{\an") Then
                                Dim posp As Integer = texteLigne.IndexOf("{\an")
                                Dim oldcommande As String = texteLigne.Substring(posp, 6)
                                texteLigne = texteLigne.Replace(oldcommande, "")
                                DGV_textes.Rows(nLigne).Cells(nColonne).Value = texteLigne
                            End If
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' One-shot: the timer stops itself first, then replays the key stored in its Tag, which must
    ''' be a KeyEventArgs. F and Space go through SendKeys as text. Other keys go through
    ''' keybd_event. SetForegroundWindow then brings this form back to the front.
    ''' </summary>
    Private Sub Timer_envoiCode_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_envoiCode.Tick
        Timer_envoiCode.Stop()
        Dim data As KeyEventArgs = Timer_envoiCode.Tag
        If data.KeyCode = Keys.F Then
            SendKeys.Send("F")
        ElseIf data.KeyCode = Keys.Space Then
            SendKeys.Send(" ")
        Else
            ' Key down, then key up. The key code is cast to a byte, which holds any key code
            ' without modifier bits.
            keybd_event(CByte(data.KeyCode), 0, KEYEVENTF_KEYDOWN, 0)
            keybd_event(CByte(data.KeyCode), 0, KEYEVENTF_KEYUP, 0)
        End If
        SetForegroundWindow(Me.Handle)
    End Sub

    ''' <summary>
    ''' Removes overlaps between neighbouring subtitles by moving the end of one and the start of
    ''' the next to their midpoint. A message with the count is always shown. Undo and redraw happen
    ''' only when something changed.
    ''' </summary>
    Private Sub MN_chevauchement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MN_chevauchement.Click
        Dim cpt As Integer = 0
        ' Stops at Count - 2 so that numR + 1 is always a valid row. Both rows of a pair must
        ' not be "-" rows. A pair whose times cannot be read is left as it is and not counted,
        ' and the scan goes on.
        For numR = 0 To DGV_textes.Rows.Count - 2
            Try
                If DGV_textes.Rows(numR).Cells(col_ligne.Name).Value <> "-" _
                    AndAlso DGV_textes.Rows(numR + 1).Cells(col_ligne.Name).Value <> "-" Then
                    Dim fin As Integer = DGV_textes.Rows(numR).Cells(Col_txt_stop.Name).Value
                    Dim debut As Integer = DGV_textes.Rows(numR + 1).Cells(Col_txt_start.Name).Value
                    If fin > debut Then
                        cpt += 1
                        ' "/" gives a Double that is rounded when stored in an Integer. Example:
                        ' end 10500 and next start 10200 give an overlap of 300, a half of 150,
                        ' and both times set to 10350.
                        Dim milieu As Integer = (fin - debut) / 2
                        Dim ajust As Integer = fin - milieu
                        DGV_textes.Rows(numR).Cells(Col_txt_stop.Name).Value = ajust.ToString
                        DGV_textes.Rows(numR + 1).Cells(Col_txt_start.Name).Value = ajust.ToString
                        Dim cv As TimeSpan = New TimeSpan(0, 0, 0, 0, ajust)
                        DGV_textes.Rows(numR).Cells(Col_fin.Name).Value = cv.Hours.ToString("00") + ":" + cv.Minutes.ToString("00") + ":" + cv.Seconds.ToString("00") + "." + cv.Milliseconds.ToString("000")
                        DGV_textes.Rows(numR + 1).Cells(Col_debut.Name).Value = cv.Hours.ToString("00") + ":" + cv.Minutes.ToString("00") + ":" + cv.Seconds.ToString("00") + "." + cv.Milliseconds.ToString("000")
                    End If
                End If
            Catch ex As Exception
            End Try
        Next
        If cpt > 0 Then
            memorise_undo()
            dessin_globale()
            DrawAudio()
            PB_Draw.Refresh()
        End If
        MessageBox.Show(cpt.ToString + " chevauchements supprimés")
    End Sub

    ''' <summary>
    ''' Context-menu entry for aligning from the first selected pair down the grid.
    ''' </summary>
    Private Sub CTM_pb_aligner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTM_pb_aligne_ref.Click
        aligne(1)
    End Sub

    ''' <summary>
    ''' Context-menu entry for aligning each selected pair on its own.
    ''' </summary>
    Private Sub CTM_pb_aligne_sel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTM_pb_aligne_sel.Click
        aligne(0)
    End Sub

    ''' <summary>
    ''' Text-column and ref-column cells are collected into two sorted lists and paired by rank.
    ''' Only as many pairs as the shorter list are used. Nothing happens unless both columns have at
    ''' least one selected cell.
    ''' </summary>
    Private Sub aligne(ByVal keyCtrl As Integer)
        ' alignement sur ligne de ref et de texte sélectionnées
        Dim collect As DataGridViewSelectedCellCollection = DGV_textes.SelectedCells
        Dim lignes_ref As New List(Of Integer)
        Dim lignes_txt As New List(Of Integer)
        For i1 = 0 To collect.Count - 1
            If collect(i1).ColumnIndex = DGV_textes.Columns(Col_texte.Name).Index Then
                lignes_txt.Add(collect.Item(i1).RowIndex)
            ElseIf collect(i1).ColumnIndex = DGV_textes.Columns(Col_ref.Name).Index Then
                lignes_ref.Add(collect.Item(i1).RowIndex)
            End If
        Next
        lignes_txt.Sort()
        lignes_ref.Sort()
        Dim nombre As Integer = lignes_txt.Count
        If lignes_ref.Count < nombre Then nombre = lignes_ref.Count
        If nombre > 0 Then
            If keyCtrl = 1 Then
                ' Shifts nbr rows from the first text row. Example: 20 rows with the first text
                ' row at 5 gives nbr 14, so rows 5 to 18 are shifted.
                Dim nbr As Integer = DGV_textes.Rows.Count - 1 - lignes_txt(0)
                aligne_effectif(lignes_ref(0), lignes_txt(0), nbr)
            Else
                ' Pairs by rank. Example: ref rows 3 and 4 with text rows 7 and 8 aligns row 7 on
                ' row 3 and row 8 on row 4, each moving one row only.
                For i1 = 0 To nombre - 1
                    aligne_effectif(lignes_ref(i1), lignes_txt(i1), 1)
                Next
            End If
            memorise_undo()
            dessin_globale()
            DrawAudio()
        End If
    End Sub

    Private Sub aligne_effectif(ByVal ligne_ref As Integer, ByVal ligne_txt As Integer, ByVal nombre As Integer)
        ' The offset is the ref start minus the text start of the first row, computed once before
        ' any change. It is then applied to every row in the range. Example: ref start 12000 and
        ' text start 11400 give +600. Val reads a non-numeric cell as 0.
        Dim correction As Integer = Val(DGV_textes.Rows(ligne_ref).Cells(col_ref_start.Name).Value) - Val(DGV_textes.Rows(ligne_txt).Cells(Col_txt_start.Name).Value)
        For j1 = 0 To nombre - 1
            Dim nligne As Integer = ligne_txt + j1
            ' Rows marked "-" are skipped but still count toward nombre, so the range covers the
            ' same row indexes either way.
            If DGV_textes.Rows(nligne).Cells(col_ligne.Name).Value <> "-" Then
                Dim duree As Integer = Val(DGV_textes.Rows(nligne).Cells(Col_txt_start.Name).Value) + correction
                DGV_textes.Rows(nligne).Cells(Col_txt_start.Name).Value = duree.ToString
                Dim temps As TimeSpan = New TimeSpan(0, 0, 0, 0, duree)
                DGV_textes.Rows(nligne).Cells(Col_debut.Name).Value = temps.Hours.ToString("00") + ":" + temps.Minutes.ToString("00") + ":" + temps.Seconds.ToString("00") + "." + temps.Milliseconds.ToString("000")
                duree = Val(DGV_textes.Rows(nligne).Cells(Col_txt_stop.Name).Value) + correction
                DGV_textes.Rows(nligne).Cells(Col_txt_stop.Name).Value = duree.ToString
                temps = New TimeSpan(0, 0, 0, 0, duree)
                DGV_textes.Rows(nligne).Cells(Col_fin.Name).Value = temps.Hours.ToString("00") + ":" + temps.Minutes.ToString("00") + ":" + temps.Seconds.ToString("00") + "." + temps.Milliseconds.ToString("000")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Context-menu entry that deletes the selected lines.
    ''' </summary>
    Private Sub CTM_pb_supprime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTM_pb_del_comble.Click
        suppression_ligne()
    End Sub

    Private Sub suppression_ligne()
        ' Cells in Col_texte go to the text list, and cells in any other column go to the ref
        ' list. A row with several selected non-text cells appears once per cell.
        Dim nombre As Integer = DGV_textes.SelectedCells.Count
        If nombre > 0 Then
            Dim num_lignes_txt As New ArrayList
            Dim num_lignes_ref As New ArrayList
            For i1 = 0 To nombre - 1
                If DGV_textes.SelectedCells(i1).ColumnIndex = DGV_textes.Columns(Col_texte.Name).Index Then
                    num_lignes_txt.Add(DGV_textes.SelectedCells(i1).RowIndex)
                Else
                    num_lignes_ref.Add(DGV_textes.SelectedCells(i1).RowIndex)
                End If
            Next
            ' The selection is cleared before deleting. The lists are sorted in ascending order
            ' before being passed to suppression_effective_lignes.
            DGV_textes.ClearSelection()
            num_lignes_txt.Sort()
            num_lignes_ref.Sort()
            suppression_effective_lignes(num_lignes_txt, num_lignes_ref)
            If num_lignes_ref.Count > 0 Or num_lignes_txt.Count > 0 Then memorise_undo()
            dessin_globale()
            DrawAudio()
        End If
    End Sub

End Class
