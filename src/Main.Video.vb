' Handles the mouse wheel over the waveform panel, which either zooms or scrolls. It also sets up
' the context menu CTM_pb from the cells selected in DGV_textes, lays out the video area, and
' starts or stops an external ffplay player that shows the video with the grid's texts as
' subtitles. Wheel events reach PB_Draw_MouseWheel directly or through PreFilterMessage, which
' also forwards the grid editor's key-down messages under Mono. grapheStart, grapheTime, niv_zoom,
' bord_droit and EchDebFen are shared with dessin_globale and DrawAudio, so each change recomputes
' the dependent values before redrawing. play_video writes Sub.srt in the program folder and
' launches the player; Timer_pp keeps the free-window position saved, and OutputHandler2 passes
' the player's output lines to the UI thread.
Imports System.IO
Imports System.Text

Partial Public Class Main
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

    ''' <summary>
    ''' Under Mono the wheel goes to the control that has the focus, which the panel can't take: a
    ''' wheel turned over the panel, unless it goes to another window or to a list opened over
    ''' the panel, which belongs to no form, is handed to PB_Draw_MouseWheel (its delta is the
    ''' high word).
    ''' Under Mono the grid hands the keys of its cell's editor to no form: Main_KeyDown gets them
    ''' here, as the form's KeyPreview gives them to it on Windows, and a key that it holds back
    ''' goes no further.
    ''' </summary>
    Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        ' &H100 is the key-down message. It is rerouted only under Mono (detected by the
        ' Mono.Runtime type) and only while the grid's editor owns the message, and the result of
        ' ProcessKeyEventArgs decides whether it is swallowed.
        If m.Msg = &H100 AndAlso Type.GetType("Mono.Runtime") IsNot Nothing AndAlso DGV_textes.IsCurrentCellInEditMode AndAlso m.HWnd = DGV_textes.EditingControl.Handle Then Return ProcessKeyEventArgs(m)
        ' Every message other than the wheel passes through untouched; returning False lets normal
        ' dispatch continue.
        If m.Msg <> &H20A Then Return False
        Dim controle As Control = Control.FromChildHandle(m.HWnd)
        If controle IsNot Nothing AndAlso controle.FindForm() IsNot Me Then Return False
        ' The cursor's current position, converted to panel coordinates, decides whether the wheel
        ' was over the panel; a wheel outside its client area is left alone.
        Dim position As Point = PB_Draw.PointToClient(MousePosition)
        If Not PB_Draw.ClientRectangle.Contains(position) Then Return False
        ' Shifting WParam left 32 and then arithmetically right 48 keeps bits 16 to 31 as a signed
        ' 16-bit value: &H00780000 gives 120, &HFF880000 gives -120. Returning True consumes the
        ' message so the focused control doesn't scroll as well.
        PB_Draw_MouseWheel(PB_Draw, New MouseEventArgs(MouseButtons.None, 0, position.X, position.Y, CInt(m.WParam.ToInt64() << 32 >> 48)))
        Return True
    End Function

    Private Sub PB_Draw_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PB_Draw.MouseWheel
        ' Tag 1 selects zoom mode, where the wheel steps through the zoom list; otherwise the
        ' wheel scrolls the view in time.
        If Lab_mode_souris.Tag = 1 Then
            Dim PosSouris = e.X
            ' Time under the cursor before zooming, kept so the zoom pivots on it; e.g.
            ' grapheStart 10000, e.X 200 and niv_zoom 50 give 20000.
            Dim PosCurseur_aT As Integer = CInt(grapheStart + e.X * niv_zoom)
            ' One notch of 120 moves one entry, and wheel up (positive) moves to a lower index.
            ' Delta / 120 is a Double rounded by CInt, so a half notch of 60 gives 0 and changes
            ' nothing.
            Dim o As Integer = CInt(e.Delta / 120)
            Dim l As Integer = CB_zoomH.Items.Count
            Dim Zn As Integer 'index dans combo
            Dim Zm As Integer 'index retour
            For Zn = 0 To l - 1
                ' Only the entry matching the combo's current text is used; if the text matches no
                ' entry, nothing changes and nothing is redrawn.
                If CB_zoomH.Items(Zn) = CB_zoomH.Text Then
                    Zm = Zn - o
                    'changer de zoom
                    If Zm < 0 Then Zm = 0
                    ' Clamped to the list's ends, so turning past the first or last zoom keeps
                    ' that zoom.
                    If Zm > l - 1 Then Zm = l - 1
                    CB_zoomH.SelectedItem = Zm
                    CB_zoomH.Text = CB_zoomH.Items(Zm)
                    ' durees_zoom follows the combo's order; niv_zoom is then the time per pixel,
                    ' e.g. 10000 over 500 pixels gives 20.
                    grapheTime = durees_zoom(Zm)
                    niv_zoom = CSng(grapheTime / grapheW)
                    ' Puts the remembered time back under the cursor: with cursor time 20000, e.X
                    ' 200 and a new niv_zoom of 25, grapheStart becomes 15000. The clamp at 0 can
                    ' break that pivot near the start.
                    grapheStart = CInt(PosCurseur_aT - PosSouris * niv_zoom)
                    If grapheStart < 0 Then grapheStart = 0
                    bord_droit = grapheStart + grapheTime
                    ' The start is the time in seconds times fmtAvgBPS. And &HFFFFFFFC clears the
                    ' two low bits so the result is a multiple of 4, e.g. 1003 becomes 1000.
                    EchDebFen = Int(((grapheStart / 1000) * fmtAvgBPS)) And &HFFFFFFFC
                    DureeWin = grapheTime / 1000
                    ' calcul_vitesse runs before the redraws, which then use the new zoom values.
                    calcul_vitesse()
                    dessin_globale()
                    DrawAudio()
                    PB_Draw.Refresh()
                    Exit For
                End If
            Next
        Else
            ' Scrolling needs a known total length; with duree_max 0 the wheel only refocuses the
            ' grid.
            If duree_max > 0 Then
                Dim PasMolette = wheelOnly 'secondes
                If My.Computer.Keyboard.CtrlKeyDown Then PasMolette = wheelCtrl
                ' Shift is tested last, so with Ctrl and Shift both held the Shift step wins.
                If My.Computer.Keyboard.ShiftKeyDown Then PasMolette = wheelMaj
                ' The shift is delta × scroll lines × step; e.g. delta -120, 3 lines and step 2
                ' give -720, moving the view back. Only the left edge is clamped.
                Dim deplacement = CInt(e.Delta * SystemInformation.MouseWheelScrollLines * PasMolette)
                grapheStart = grapheStart + deplacement
                If grapheStart < 0 Then grapheStart = 0
                bord_droit = grapheStart + grapheTime
                ' The trackbar runs from 0 to 999: grapheStart 30000 of duree_max 60000 gives
                ' 499.5, which CInt rounds to 500. Math.Min holds a start past the end at 999.
                Dim pos = CInt((grapheStart / duree_max) * 999)
                ' inhib_trb_vc is raised only while the trackbar value is set from here.
                inhib_trb_vc = True
                Trb_pb.Value = Math.Min(pos, 999)
                inhib_trb_vc = False
                dessin_globale()
                ' Audio work needs a loaded file; without one, only the overview and the panel are
                ' redrawn.
                If nomFile <> "" Then
                    If grapheStart > 0 Then
                        EchDebFen = ((grapheStart / 1000) * fmtAvgBPS) And &HFFFFFFFC
                    Else
                        ' At the very start the position comes instead from the trackbar's share
                        ' of DataSize, with the same multiple-of-4 masking.
                        EchDebFen = ((Trb_pb.Value / 999) * DataSize) And &HFFFFFFFC
                    End If
                    DrawAudio()
                    If player IsNot Nothing Then
                        ' A running playback is stopped and restarted after the window moves.
                        If player.Tag = "play" Then
                            lecture_off()
                            lecture_on()
                        End If
                    End If
                End If
                PB_Draw.Refresh()
            End If
        End If
        ' Focus returns to the grid in either mode, so the keyboard keeps working in it.
        DGV_textes.Focus()
    End Sub
    ''' <summary>
    ''' Hides every item of CTM_pb, then shows only those that fit the number of selected cells and
    ''' their columns (zref and ztexte are the column indexes tested). With no cell selected nothing
    ''' is shown, which makes CTM_pb_Opening cancel the menu.
    ''' </summary>
    Private Sub positionne_flags_CTM_pb_et_raccourcis_clavier()
        CTM_pb_aligne_ref.Visible = False
        CTM_pb_aligne_sel.Visible = False
        CTM_pb_del_comble.Visible = False
        CTM_pb_recopie_hor.Visible = False
        CTM_pb_insert_st_vide.Visible = False
        CTM_pb_insert_st_traduit.Visible = False
        CTM_pb_traduit_st_ref.Visible = False
        CTM_pb_traduit_context.Visible = False
        CTM_pb_deux_en_un.Visible = False
        CTM_pb_duplique_st.Visible = False
        CTM_pb_insert_regroup_st.Visible = False
        CTM_pb_sep01.Visible = False
        CTM_pb_sep02.Visible = False
        CTM_pb_sep03.Visible = False
        Dim ref_inclu As Boolean = False
        Dim texte_inclu As Boolean = False
        ' Records whether the selection reaches the zref and ztexte columns; only the case of
        ' three or more cells uses these flags.
        For i = 0 To DGV_textes.SelectedCells.Count - 1
            If DGV_textes.SelectedCells(i).ColumnIndex = ztexte Then
                texte_inclu = True
            End If
            If DGV_textes.SelectedCells(i).ColumnIndex = zref Then
                ref_inclu = True
            End If
        Next
        Select Case DGV_textes.SelectedCells.Count
            Case 1
                ' One cell always offers CTM_pb_del_comble; the insert, duplicate and translate
                ' items also need that cell in the zref column.
                CTM_pb_del_comble.Visible = True
                If DGV_textes.SelectedCells(0).ColumnIndex = zref Then
                    CTM_pb_sep01.Visible = True
                    CTM_pb_sep02.Visible = True
                    CTM_pb_sep03.Visible = True
                    CTM_pb_insert_st_vide.Visible = True
                    CTM_pb_insert_st_traduit.Visible = True
                    CTM_pb_insert_regroup_st.Visible = True
                    CTM_pb_traduit_context.Visible = True
                    CTM_pb_traduit_st_ref.Visible = True
                    CTM_pb_duplique_st.Visible = True
                End If
            Case 2
                CTM_pb_del_comble.Visible = True
                ' Two cells in one column offer the merge item only when their rows are adjacent,
                ' in either order (difference 1 or -1). Two cells in different columns offer the
                ' align and horizontal copy items instead.
                If DGV_textes.SelectedCells(0).ColumnIndex = DGV_textes.SelectedCells(1).ColumnIndex Then
                    Dim tmp As Integer = DGV_textes.SelectedCells(0).RowIndex - DGV_textes.SelectedCells(1).RowIndex
                    If tmp = 1 Or tmp = -1 Then
                        CTM_pb_sep01.Visible = True
                        CTM_pb_deux_en_un.Visible = True
                    End If
                    If DGV_textes.SelectedCells(0).ColumnIndex = zref Then
                        CTM_pb_sep01.Visible = True
                        CTM_pb_sep02.Visible = True
                        CTM_pb_insert_st_vide.Visible = True
                        CTM_pb_insert_st_traduit.Visible = True
                        CTM_pb_duplique_st.Visible = True
                        CTM_pb_insert_regroup_st.Visible = True
                        CTM_pb_traduit_st_ref.Visible = True
                    End If
                Else
                    CTM_pb_sep01.Visible = True
                    CTM_pb_aligne_ref.Visible = True
                    CTM_pb_aligne_sel.Visible = True
                    CTM_pb_recopie_hor.Visible = True
                End If
            Case 0
            Case Else
                ' With three or more cells, reference cells alone offer the insert and translate
                ' items, and reference and text cells together offer aligning and copying. A
                ' selection with no reference cell gets only CTM_pb_del_comble.
                If ref_inclu Then
                    If Not texte_inclu Then
                        CTM_pb_sep01.Visible = True
                        CTM_pb_sep02.Visible = True
                        CTM_pb_insert_regroup_st.Visible = True
                        CTM_pb_insert_st_vide.Visible = True
                        CTM_pb_insert_st_traduit.Visible = True
                        CTM_pb_traduit_st_ref.Visible = True
                        CTM_pb_duplique_st.Visible = True
                    Else
                        CTM_pb_sep01.Visible = True
                        CTM_pb_recopie_hor.Visible = True
                        CTM_pb_aligne_ref.Visible = True
                        CTM_pb_aligne_sel.Visible = True
                    End If
                End If
                CTM_pb_del_comble.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' The menu is set to the selection at hand each time it opens, and does not open with nothing
    ''' to offer.
    ''' </summary>
    Private Sub CTM_pb_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CTM_pb.Opening
        positionne_flags_CTM_pb_et_raccourcis_clavier()
        ' Available is tested rather than Visible because Visible reads False for every item while
        ' the menu is closed; Available holds the value just set.
        e.Cancel = Not CTM_pb.Items.Cast(Of ToolStripItem).Any(Function(item) item.Available)
    End Sub

    Private Sub PB_Draw_SizeChanged(sender As Object, e As System.EventArgs) Handles PB_Draw.SizeChanged
        'recrer les bitmap si besoin
        If picDraw Is Nothing Then Exit Sub
        ' A zero width or height, as when the form is minimized, is skipped, since a Bitmap can't
        ' be made with a zero size.
        If PB_Draw.Size.Width <= 0 Or PB_Draw.Size.Height <= 0 Then Exit Sub

        ' Bitmap and Graphics are recreated only when the size really changed; the Graphics is
        ' disposed first because it draws into the bitmap.
        If picDraw.Size <> PB_Draw.Size Then
            ' The old ones are released; the panel shows the new bitmap once it is drawn below.
            PB_Draw.Image = Nothing
            gDraw.Dispose()
            picDraw.Dispose()
            picDraw = New Bitmap(PB_Draw.Width, PB_Draw.Height)
            gDraw = Graphics.FromImage(picDraw)
        End If

        ' The visible duration grapheTime is kept and spread over the new width, so niv_zoom
        ' changes: 10000 over 500 pixels gives 20, over 1000 pixels gives 10.
        grapheW = PB_Draw.Width
        niv_zoom = CSng(grapheTime / grapheW)
        bord_droit = grapheStart + grapheTime
        ' dessin_redraw asks dessin_globale for a full redraw onto the new bitmap.
        dessin_redraw = True
        dessin_globale()
        If nomFile <> "" Then
            calcul_vitesse()
            DrawAudio()
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the video area in SC1.Panel2. When shown, the splitter leaves LargeurVideo
    ''' plus 4 pixels on the right, and Panel_masque gets a centered 16:9 box; inhibSplitter is
    ''' raised while the splitter is moved from here.
    ''' </summary>
    Public Sub MontreCacheFV()
        If AfficheVideo Then
            inhibSplitter = True
            SC1.SplitterDistance = SC1.Width - LargeurVideo - 4
            Dim W, H As Integer
            W = LargeurVideo
            H = SC1.Panel2.Height
            Dim newX, newY As Integer
            newX = 0
            newY = 0
            ' A space wider than 16:9 takes the full height and centers horizontally: W 800 and H
            ' 300 give a width of 533 and an X of half the spare width. Otherwise the box takes
            ' the full width and centers vertically.
            If (W >= (H * 16) / 9) Then
                'c'est trop large->largeur = hauteur
                HauteurVideo = SC1.Panel2.Height
                LargeurVideo = CInt(H * 16 / 9)
                newX = CInt((SC1.Panel2.Width - LargeurVideo) / 2)
                newY = 0
            Else
                LargeurVideo = SC1.Panel2.Width
                HauteurVideo = CInt(W * 9 / 16)
                newX = 0
                newY = CInt((SC1.Panel2.Height - HauteurVideo) / 2)
            End If
            Panel_masque.Location = New System.Drawing.Point(newX, newY)
            Panel_masque.Size = New System.Drawing.Size(LargeurVideo, HauteurVideo)
            ' The new sizes are saved before the video buttons are enabled.
            sauve_config()
            inhibSplitter = False
            BT_playVideo.Enabled = True
            BT_recaller.Enabled = True
        Else
            ' A running video is stopped first, while BT_playVideo is still enabled, since
            ' play_video returns at once when that button is disabled.
            If LectureVideo Then
                play_video()
            End If
            ' Leaving only 4 pixels to Panel2 collapses the video area.
            SC1.SplitterDistance = SC1.Width - 4
            BT_playVideo.Enabled = False
            BT_recaller.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Fills TB_raccourcis with a shortcut list: 0 shows the 17 entries of ShortCut01 in groups
    ''' separated by blank lines, and 1 shows the 12 entries of ShortCut02. play_video uses 1 while
    ''' the video plays and 0 after it stops; any other value leaves the box empty.
    ''' </summary>
    Public Sub aide(ByVal type As Integer)
        TB_raccourcis.Clear()
        Select Case type
            Case 0
                TB_raccourcis.Text = ShortCut01(0) & vbCrLf
                TB_raccourcis.AppendText(ShortCut01(1) & vbCrLf)
                TB_raccourcis.AppendText(ShortCut01(2) & vbCrLf)
                TB_raccourcis.AppendText(vbCrLf & ShortCut01(3) & vbCrLf)
                TB_raccourcis.AppendText(ShortCut01(4) & vbCrLf)
                TB_raccourcis.AppendText(ShortCut01(5) & vbCrLf)
                TB_raccourcis.AppendText(ShortCut01(6) & vbCrLf)
                TB_raccourcis.AppendText(ShortCut01(7) & vbCrLf)
                TB_raccourcis.AppendText(ShortCut01(8) & vbCrLf)
                TB_raccourcis.AppendText(vbCrLf & ShortCut01(9) & vbCrLf)
                TB_raccourcis.AppendText(ShortCut01(10) & vbCrLf)
                TB_raccourcis.AppendText(ShortCut01(11) & vbCrLf)
                TB_raccourcis.AppendText(vbCrLf & ShortCut01(12) & vbCrLf)
                TB_raccourcis.AppendText(ShortCut01(13) & vbCrLf)
                TB_raccourcis.AppendText(ShortCut01(14) & vbCrLf)
                TB_raccourcis.AppendText(vbCrLf & ShortCut01(15) & vbCrLf)
                TB_raccourcis.AppendText(ShortCut01(16) & vbCrLf)
            Case 1
                TB_raccourcis.Text = ShortCut02(0) & vbCrLf
                TB_raccourcis.AppendText(ShortCut02(1) & vbCrLf & vbCrLf)
                TB_raccourcis.AppendText(ShortCut02(2) & vbCrLf)
                TB_raccourcis.AppendText(ShortCut02(3) & vbCrLf)
                TB_raccourcis.AppendText(ShortCut02(4) & vbCrLf)
                TB_raccourcis.AppendText(ShortCut02(5) & vbCrLf)
                TB_raccourcis.AppendText(ShortCut02(6) & vbCrLf)
                TB_raccourcis.AppendText(ShortCut02(7) & vbCrLf)
                TB_raccourcis.AppendText(ShortCut02(8) & vbCrLf)
                TB_raccourcis.AppendText(ShortCut02(9) & vbCrLf)
                TB_raccourcis.AppendText(ShortCut02(10) & vbCrLf)
                TB_raccourcis.AppendText(ShortCut02(11) & vbCrLf)
        End Select
    End Sub
    ''' <summary>
    ''' Toggles the external player. Stopping kills the process, restores the buttons and panel
    ''' colour, removes Sub.srt and redraws. Starting writes every grid row to Sub.srt, then
    ''' launches ffplay at grapheStart plus OffsetCurseurVideo, placed either in the interface or at
    ''' the saved free-window values.
    ''' </summary>
    Public Sub play_video()
        ' Nothing happens while the video area is hidden, because MontreCacheFV disables this
        ' button then.
        If Not BT_playVideo.Enabled Then Exit Sub

        If LectureVideo AndAlso IdVideo > 0 Then
            Timer_pp.Stop()
            ' stopVparSplitter is raised only around the kill and the state reset that follows it.
            stopVparSplitter = True
            mprocess.Kill()
            IdVideo = 0
            LectureVideo = False
            BT_playVideo.Text = playVideoON
            BT_playVideo.Tag = 0
            ' BT_play comes back only when the waveform is shown (ChB_MontreOndes).
            If ChB_MontreOndes.Checked Then
                BT_play.Enabled = True
            End If
            stopVparSplitter = False
            Panel_masque.BackColor = Color.Black
            aide(0)
            ' DecoupeSub, sent to the back while the video played, is put on top again.
            If DecoupeSub.Visible Then DecoupeSub.TopMost = True
            If IO.File.Exists(rep_application & "\Sub.srt") Then
                IO.File.Delete(rep_application & "\Sub.srt")
            End If
            dessin_redraw = True
            dessin_globale()
            DrawAudio()
            borneDebut = True
            Exit Sub
        End If
        Dim ind1 As Integer = -1
        Dim ind2 As Integer = -1

        If DecoupeSub.Visible Then
            DecoupeSub.TopMost = False
            DecoupeSub.SendToBack()
        End If

        ind1 = 0
        ' All rows are exported; with an empty grid, ind2 is -1 and no file is written.
        ind2 = DGV_textes.Rows.Count - 1

        Dim AvecSub = False
        If ind1 > -1 And ind2 > -1 Then
            Dim FfichierST = rep_application & "\Sub.srt"
            Dim fichier As System.IO.StreamWriter = Nothing
            ' Each checked encoding item replaces the writer made for the item before it, so the
            ' last checked item in this order sets the encoding.
            If MN_codage_UTF8.Checked Then
                fichier = New IO.StreamWriter(FfichierST, False, System.Text.Encoding.UTF8)
            End If
            If MN_codage_UTF8NoB.Checked Then
                Dim utf8WithoutBom = New System.Text.UTF8Encoding(False)
                fichier = New IO.StreamWriter(FfichierST, False, utf8WithoutBom)
            End If
            If MN_codage_unicode.Checked Then
                fichier = New IO.StreamWriter(FfichierST, False, System.Text.Encoding.Unicode)
            End If
            If MN_codage_utf16BE.Checked Then
                fichier = New IO.StreamWriter(FfichierST, False, System.Text.Encoding.BigEndianUnicode)
            End If
            If MN_codage_ANSI.Checked Then
                fichier = New IO.StreamWriter(FfichierST, False, codage_ANSI())
            End If
            Dim numero = 1
            Dim ligne As String = ""
            ' soustitreLu 0 exports the reference columns. Any other value exports the working
            ' columns and stops at the first row whose col_ligne is "-".
            If soustitreLu = 0 Then
                For n = ind1 To ind2
                    ligne = numero.ToString
                    fichier.WriteLine(ligne)
                    ' This placeholder time is kept when a cell is empty or too short, since the
                    ' Substring calls then throw and the exception is ignored.
                    ligne = "00:00:00,000 --> 00:00:00,000"
                    Try
                        ' Characters 0 to 7 and 9 to 11 of each time are joined with a comma, so
                        ' "00:01:02.345" becomes "00:01:02,345" on each side of the arrow.
                        ligne = DGV_textes.Rows(n).Cells(col_deb_ref.Name).Value.ToString.Substring(0, 8) + "," + DGV_textes.Rows(n).Cells(col_deb_ref.Name).Value.ToString.Substring(9, 3) + " --> " + DGV_textes.Rows(n).Cells(col_fin_ref.Name).Value.ToString.Substring(0, 8) + "," + DGV_textes.Rows(n).Cells(col_fin_ref.Name).Value.ToString.Substring(9, 3)
                    Catch ex As Exception
                    End Try
                    fichier.WriteLine(ligne)
                    Dim tmp As String = DGV_textes.Rows(n).Cells(Col_ref.Name).Value
                    If tmp <> "" Then
                        ' A "|" in the text starts a new subtitle line, so "Hello|World" is
                        ' written as two lines.
                        If tmp.Contains("|") Then
                            Dim txtsplit = tmp.Split("|"c)
                            For i = 0 To txtsplit.Length - 1
                                fichier.WriteLine(txtsplit(i))
                            Next
                        Else
                            fichier.WriteLine(tmp)
                        End If
                    Else
                        fichier.WriteLine(tmp)
                    End If

                    ' The blank line ends the SRT entry; numero counts entries from 1.
                    fichier.WriteLine()
                    numero += 1
                Next
                AvecSub = True
            Else
                For n = ind1 To ind2
                    If DGV_textes.Rows(n).Cells(col_ligne.Name).Value = "-" Then Exit For
                    ligne = numero.ToString
                    fichier.WriteLine(ligne)
                    ligne = "00:00:00,000 --> 00:00:00,000"
                    Try
                        ligne = DGV_textes.Rows(n).Cells(Col_debut.Name).Value.ToString.Substring(0, 8) + "," + DGV_textes.Rows(n).Cells(Col_debut.Name).Value.ToString.Substring(9, 3) + " --> " + DGV_textes.Rows(n).Cells(Col_fin.Name).Value.ToString.Substring(0, 8) + "," + DGV_textes.Rows(n).Cells(Col_fin.Name).Value.ToString.Substring(9, 3)
                    Catch ex As Exception
                    End Try
                    fichier.WriteLine(ligne)
                    Dim tmp As String = DGV_textes.Rows(n).Cells(Col_texte.Name).Value
                    If tmp <> "" Then
                        If tmp.Contains("|") Then
                            Dim txtsplit = tmp.Split("|"c)
                            For i = 0 To txtsplit.Length - 1
                                fichier.WriteLine(txtsplit(i))
                            Next
                        Else
                            fichier.WriteLine(tmp)
                        End If
                    Else
                        fichier.WriteLine(tmp)
                    End If
                    fichier.WriteLine()
                    numero += 1
                Next
                AvecSub = True
            End If
            ' The writer is closed, and so flushed, before the player is started and reads the
            ' file.
            fichier.Close()
        End If

        ' The start time in milliseconds is written as hh:mm:ss, dropping milliseconds and whole
        ' days; e.g. 83500 gives "00:01:23".
        Dim temps As New TimeSpan(0, 0, 0, 0, grapheStart + OffsetCurseurVideo)
        Dim sTmp = temps.Hours.ToString("00") + ":" + temps.Minutes.ToString("00") + ":" + temps.Seconds.ToString("00")
        'démarre ps si besoin positionne la fenetre video
        If MN_cf_fenetreFree.Checked = False Then
            ' In embedded mode, the player's screen rectangle is recomputed from the panel at each
            ' start.
            positionne_lecteur_dans_interface()
        End If
        ' Without a video file, the subtitle file is still written, but no player starts and
        ' LectureVideo stays False.
        If fichierVideo <> "" Then
            Dim sub_texte As String = ""
            If AvecSub Then
                ' The subtitle file is named without a folder: the player runs in the program's
                ' folder, where it is written.
                sub_texte = " -vf ""subtitles=Sub.srt"""
            End If
            Panel_masque.BackColor = Color.Navy
            Dim param As String = ""
            ' Free-window mode passes the saved free position and size; embedded mode passes the
            ' computed rectangle and adds -noborder.
            If MN_cf_fenetreFree.Checked Then
                param = "-ss " & sTmp & " -x " & VideoFreeW.ToString & " -y " & VideoFreeH.ToString & " -left " & VideoFreeX.ToString & " -top " & VideoFreeY.ToString & " -i """ & fichierVideo & """" & sub_texte
            Else
                param = "-ss " & sTmp & " -x " & WVideo.ToString & " -y " & HVideo.ToString & " -left " & XVideo.ToString & " -top " & Yvideo.ToString & " -noborder -i """ & fichierVideo & """" & sub_texte
            End If
            ' The full argument line is logged to TB_log.
            TB_log.AppendText(param & vbCrLf)
            eventHandled = New System.Threading.Tasks.TaskCompletionSource(Of Boolean)()
            ' The previous player or extraction is released once it has ended.
            If mprocess IsNot Nothing AndAlso mprocess.HasExited Then mprocess.Dispose()
            mprocess = New Process
            mprocess.StartInfo.FileName = rep_application & "\ffplay.exe"
            mprocess.StartInfo.WorkingDirectory = rep_application
            mprocess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            mprocess.StartInfo.Arguments = param
            ' Output and error are redirected and read asynchronously, with each line going to
            ' OutputHandler2; Exited reaches mprocess_Exited2 because EnableRaisingEvents is set.
            mprocess.StartInfo.RedirectStandardInput = True
            mprocess.StartInfo.RedirectStandardOutput = True
            mprocess.StartInfo.RedirectStandardError = True
            mprocess.StartInfo.UseShellExecute = False
            mprocess.StartInfo.CreateNoWindow = True
            mprocess.EnableRaisingEvents = True
            AddHandler mprocess.OutputDataReceived, New DataReceivedEventHandler(AddressOf OutputHandler2)
            AddHandler mprocess.ErrorDataReceived, New DataReceivedEventHandler(AddressOf OutputHandler2)
            AddHandler mprocess.Exited, New EventHandler(AddressOf mprocess_Exited2)
            mprocess.Start()
            mprocess.BeginOutputReadLine()
            mprocess.BeginErrorReadLine()

            ' The stop branch above checks IdVideo > 0 together with LectureVideo.
            IdVideo = mprocess.Id
            handleWinVideo = mprocess.MainWindowHandle

            LectureVideo = True
            BT_playVideo.Text = playVideoOFF
            BT_playVideo.Tag = 1
            ' Timer_pp polls every 500 ms and only acts in free-window mode.
            Timer_pp.Interval = 500
            Timer_pp.Start()
            BT_play.Enabled = False
            aide(1)
        End If
    End Sub
    ''' <summary>
    ''' In free-window mode, reads the player window's screen rectangle and saves it as the
    ''' VideoFree values when it has changed, so the next start uses that position and size.
    ''' </summary>
    Private Sub Timer_pp_Tick(sender As Object, e As System.EventArgs) Handles Timer_pp.Tick
        If MN_cf_fenetreFree.Checked Then
            Dim R As New Rectangle(0, 0, 100, 100)
            Try
                ' The code treats R.Width and R.Height as the right and bottom edges, hence the
                ' sizes below are computed from Width - X and Height - Y.
                GetWindowRect(mprocess.MainWindowHandle, R)
            Catch ex As Exception
                ' Without user32 (Mono) R keeps its sentinel value.
            End Try
            If R <> New Rectangle(0, 0, 100, 100) Then
                ' A rectangle is taken only when its top-left corner is positive and its right and
                ' bottom edges fall within ecranW and ecranH.
                If R.X > 0 And R.Y > 0 And R.Width < ecranW And R.Height < ecranH Then
                    ' E.g. R (100, 50, 900, 560) gives X 108, Y 81, width 784 and height 471.
                    VideoFreeX = R.X + 8
                    VideoFreeY = R.Y + 31
                    VideoFreeW = R.Width - R.X - 16
                    VideoFreeH = R.Height - R.Y - 39
                    ' The config is saved only on a change; the timer is stopped during the save
                    ' and restarted after the old values are updated.
                    If VideoFreeX <> oldVidX Or VideoFreeY <> oldVidY Or VideoFreeW <> oldVidW Or VideoFreeH <> oldVidH Then
                        Timer_pp.Stop()
                        sauve_config()
                        oldVidX = VideoFreeX
                        oldVidY = VideoFreeY
                        oldVidW = VideoFreeW
                        oldVidH = VideoFreeH
                        Timer_pp.Start()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Computes the embedded player's screen rectangle (XVideo, Yvideo, WVideo, HVideo) as a 16:9
    ''' box in SC1.Panel2, centered on the axis with spare room.
    ''' </summary>
    Private Sub positionne_lecteur_dans_interface()
        SC1.Panel2.Refresh()
        Dim w = SC1.Panel2.Width
        Dim h = SC1.Panel2.Height
        ' hh is the 16:9 height for the full width: w 1600 gives 900.
        Dim hh As Single = CSng((9 * w) / 16)
        ' A taller panel (h 1000) keeps the full width and centers vertically with a 50 offset. A
        ' shorter one (h 720) keeps the full height, with width 1280 centered at offset 160. An
        ' exact match fills the panel.
        If h > hh Then
            XVideo = SC1.Panel2.PointToScreen(New System.Drawing.Point(0, 0)).X
            Dim X0 As Integer = CInt(SC1.Panel2.Location.Y + ((h - Math.Round(hh)) / 2))
            Yvideo = SC1.Panel2.PointToScreen(New System.Drawing.Point(0, X0)).Y
            WVideo = SC1.Panel2.Width
            HVideo = hh
        ElseIf h < hh Then
            HVideo = SC1.Panel2.Height
            WVideo = CInt(HVideo * 16 / 9)
            Yvideo = SC1.Panel2.PointToScreen(New System.Drawing.Point(0, 0)).Y
            XVideo = SC1.Panel2.PointToScreen(New System.Drawing.Point(CInt((SC1.Panel2.Width - WVideo) / 2), 0)).X
        Else
            HVideo = SC1.Panel2.Height
            WVideo = SC1.Panel2.Width
            Yvideo = SC1.Panel2.PointToScreen(New System.Drawing.Point(0, 0)).Y
            XVideo = SC1.Panel2.PointToScreen(New System.Drawing.Point(0, 0)).X
        End If
    End Sub
    ''' <summary>
    ''' Receives each line the player writes to output or error on a thread other than the UI
    ''' thread, and passes it to maj_curseur_video on the UI thread through Dmaj_curseur_video. An
    ''' empty or null line, which ends a stream, is ignored.
    ''' </summary>
    Public Sub OutputHandler2(ByVal sendingProcess As Object, ByVal outLine As DataReceivedEventArgs)
        If Not String.IsNullOrEmpty(outLine.Data) Then
            If InvokeRequired Then
                Try

                    ' Invoke blocks until the UI thread has handled the line; if the form can no
                    ' longer be invoked, the exception is dropped along with the line.
                    Invoke(Dmaj_curseur_video, New Object() {outLine.Data})
                Catch ex As Exception
                End Try
            Else
                maj_curseur_video(outLine.Data)
            End If
        End If
    End Sub
End Class
