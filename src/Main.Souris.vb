' Draws the timeline picture box of the main form and turns mouse actions on it into grid
' selections, audio cursor moves and range drags. dessin_locale maps each grid row's start and
' stop through grapheStart and niv_zoom to pixels, drawing reference brackets at the top and text
' brackets at the bottom. The mouse handlers reverse that mapping (grapheStart + x * niv_zoom) to
' find the row under the pointer. MouseDown, MouseMove and MouseUp share MMove, MDown, MFixe and
' mDownX, so a press in the middle band counts as a click unless a drag traces a range. The other
' handlers save the configuration, refit or restart the video process on layout changes, and
' scroll the view from the trackbar.
Imports System.Runtime.InteropServices
Imports System.Threading

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Video process that the handlers below kill and restart when the cursor moves during playback
    ''' or the splitter moves, and whose main window Main_LocChanged repositions.
    ''' </summary>
    Private WithEvents mprocess As Process

    ''' <summary>
    ''' Dessine la zone des textes (référence et texte)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub dessin_locale()

        ' The zone bounds are updated before the dessin_redraw check, so the mouse handlers
        ' hit-test against the current height even when nothing is repainted. For a 300 px box:
        ' references use 0 to 100, text uses 200 to 300.
        zoneRefMin = Me.PB_Draw.Height / 3
        zoneTxtMax = 2 * Me.PB_Draw.Height / 3

        If dessin_redraw = False Then Exit Sub

        ' Clearing the whole surface first means brackets from the previous scroll or zoom
        ' position never remain.
        gDraw.FillRectangle(Brushes.Black, 0, 0, PB_Draw.Width, PB_Draw.Height)
        preEffacee = True

        Dim zminRef As Integer = zoneRefMin
        Dim zmaxTxt As Integer = zoneTxtMax
        ' Middle of the drawing. With a 300 px box, zmax is 150 and zmax - zminRef is 50, the
        ' extra length used to stretch the brackets to the middle.
        Dim zmax As Integer = picDraw.Height / 2
        Dim decal As Integer = 0
        Dim decalTxt As Integer = 0

        ' Dessin fond gris pour le texte
        If AfficheFormeOnde Or AfficheVideo Then
            gDraw.FillRectangle(New SolidBrush(Color.FromArgb(255, 30, 30, 30)), 0, zoneRefMin, PB_Draw.Width, zoneTxtMax - zoneRefMin)
            decalTxt = 0
            decal = 0
            If ChB_stJoints.Checked = True Then decal = zmax - zminRef
        Else
            ' Without waveform or video, both the lines and the label boxes of each zone grow by
            ' the same 50 px (for 300 px), so the two zones meet at the middle.
            decal = zmax - zminRef
            decalTxt = decal
        End If

        Dim txt As String = ""

        '------------------
        ' ref
        For i = 0 To ref_ecr.Count - 1
            Dim idx = ref_ecr(i)
            ' Timeline value to pixel: with grapheStart 10000 and niv_zoom 10, a start of 12000
            ' gives x = 200. MouseDown reverses this.
            Dim xRef_deb As Integer = (CInt(DGV_textes.Rows(idx).Cells(col_ref_start.Name).Value) - grapheStart) / niv_zoom
            Dim yRef_deb As Integer = 5
            Dim xRef_fin As Integer = (CInt(DGV_textes.Rows(idx).Cells(col_ref_stop.Name).Value) - grapheStart) / niv_zoom
            Dim yRef_fin As Integer = zminRef - 2

            Dim ligneRef As Pen = Pens.White
            ' A selected reference cell gets a dark green fill behind its bracket, so grid
            ' selection is visible on the timeline.
            If DGV_textes.Rows(idx).Cells(Col_ref.Name).Selected = True Then
                gDraw.FillRectangle(Brushes.DarkGreen, xRef_deb, yRef_deb, xRef_fin - xRef_deb, yRef_fin - yRef_deb + decalTxt)
            End If
            ' The bracket opens downward: a top bar at y = 5 and two vertical sides reaching the
            ' zone bottom plus decal.
            gDraw.DrawLine(ligneRef, xRef_deb, yRef_deb, xRef_fin, yRef_deb)
            gDraw.DrawLine(ligneRef, xRef_deb, yRef_deb, xRef_deb, yRef_fin + decal)
            gDraw.DrawLine(ligneRef, xRef_fin, yRef_deb, xRef_fin, yRef_fin + decal)
            ' The label (line number, then the reference) is drawn only when the bracket is wider
            ' than 20 px. It is inset by 3 px so it stays inside the sides.
            If (xRef_fin - xRef_deb - 20) > 0 Then
                txt = DGV_textes.Rows(idx).Cells(Col_ligne_ref.Name).Value + vbCrLf + DGV_textes.Rows(idx).Cells(Col_ref.Name).Value
                Dim cadreTextS As New Rectangle(xRef_deb + 3, yRef_deb + 2, xRef_fin - xRef_deb - 6, yRef_fin - yRef_deb - 2 + decalTxt)
                Using police As New Drawing.Font("arial", 10, FontStyle.Regular)
                    gDraw.DrawString(txt, police, Brushes.White, cadreTextS)
                End Using
            End If
        Next

        ' txt
        For i = 0 To txt_ecr.Count - 1
            Dim idx As Integer = txt_ecr.Item(i)
            Dim xTxt_deb As Integer = (CInt(DGV_textes.Rows(idx).Cells(Col_txt_start.Name).Value) - grapheStart) / niv_zoom
            Dim yTxt_deb As Integer = Me.PB_Draw.Height - 3
            Dim xTxt_fin As Integer = (CInt(DGV_textes.Rows(idx).Cells(Col_txt_stop.Name).Value) - grapheStart) / niv_zoom
            Dim yTxt_fin As Integer = zmaxTxt + 2

            Dim ligneTxt As Pen = Pens.Yellow

            If DGV_textes.Rows(idx).Cells(Col_texte.Name).Selected = True Then
                gDraw.FillRectangle(Brushes.DarkGreen, xTxt_deb, yTxt_fin - decalTxt, xTxt_fin - xTxt_deb, yTxt_deb - yTxt_fin + decalTxt)
            End If
            gDraw.DrawLine(ligneTxt, xTxt_deb, yTxt_deb, xTxt_fin, yTxt_deb)
            gDraw.DrawLine(ligneTxt, xTxt_deb, yTxt_deb, xTxt_deb, yTxt_fin - decal - 2)
            gDraw.DrawLine(ligneTxt, xTxt_fin, yTxt_deb, xTxt_fin, yTxt_fin - decal - 2)
            If (xTxt_fin - xTxt_deb - 20) > 0 Then
                txt = DGV_textes.Rows(idx).Cells(col_ligne.Name).Value + vbCrLf + DGV_textes.Rows(idx).Cells(Col_texte.Name).Value
                ' The label colour starts yellow. Each later test overrides the earlier ones, so
                ' coul_tvous wins over coul_vous, coul_tu, coul_nbCarac and coul_duree. coul_duree
                ' is read from the Col_debut cell, the others from the Col_texte cell.
                Dim c_degrade As New SolidBrush(Color.Yellow)
                If DGV_textes.Rows(idx).Cells(Col_debut.Name).Style.BackColor = coul_duree Then c_degrade.Color = coul_duree
                If DGV_textes.Rows(idx).Cells(Col_texte.Name).Style.BackColor = coul_nbCarac Then c_degrade.Color = coul_nbCarac
                If DGV_textes.Rows(idx).Cells(Col_texte.Name).Style.BackColor = coul_tu Then c_degrade.Color = coul_tu
                If DGV_textes.Rows(idx).Cells(Col_texte.Name).Style.BackColor = coul_vous Then c_degrade.Color = coul_vous
                If DGV_textes.Rows(idx).Cells(Col_texte.Name).Style.BackColor = coul_tvous Then c_degrade.Color = coul_tvous
                Dim cadreText As New Rectangle(xTxt_deb + 3, yTxt_fin - decalTxt, xTxt_fin - xTxt_deb - 6, yTxt_deb - yTxt_fin - 2 + decalTxt)

                Using police As New Drawing.Font("arial", 10, FontStyle.Regular)
                    gDraw.DrawString(txt, police, c_degrade, cadreText)
                End Using
                ' The brush is created per label, so it is disposed here. The font is released by
                ' its Using block.
                c_degrade.Dispose()
            End If
        Next

        ' Assigning the bitmap to the picture box shows what was drawn.
        PB_Draw.Image = picDraw

    End Sub

    Private Sub PB_Draw_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB_Draw.MouseDown

        If (e.Button = Windows.Forms.MouseButtons.Left) Then

            ' Reset at every left press. MouseMove sets it on any left-button move, and MouseUp
            ' only does its click toggling while it is still False.
            MMove = False

            ' Ctrl or Shift toggles the selection of the first row whose interval contains the
            ' clicked time and keeps the other selections.
            If My.Computer.Keyboard.CtrlKeyDown Or My.Computer.Keyboard.ShiftKeyDown Then
                ' multi-sélection
                Dim x As Integer = e.X
                Dim y As Integer = e.Y
                ' Pixel to timeline value: x = 200 with grapheStart 10000 and niv_zoom 10 gives
                ' 12000, matching dessin_locale.
                Dim sec As Integer = grapheStart + (x * niv_zoom)
                Dim zminRef As Integer = zoneRefMin
                Dim zmaxTxt As Integer = zoneTxtMax
                ' Without waveform or video there is no middle band: the top half is references
                ' and the bottom half is text, as dessin_locale lays them out.
                If AfficheFormeOnde = False And AfficheVideo = False Then
                    zminRef = picDraw.Height / 2
                    zmaxTxt = zminRef
                End If

                If y < zminRef Then
                    For i = 0 To DGV_textes.Rows.Count - 1
                        ' Rows with empty or non-comparable start or stop cells throw during the
                        ' comparison. They are skipped by the empty Catch and the search goes on.
                        Try
                            If sec >= DGV_textes.Rows(i).Cells(col_ref_start.Name).Value And sec <= DGV_textes.Rows(i).Cells(col_ref_stop.Name).Value Then
                                If DGV_textes.Rows(i).Cells(Col_ref.Name).Selected = False Then
                                    DGV_textes.Rows(i).Cells(Col_ref.Name).Selected = True
                                Else
                                    DGV_textes.Rows(i).Cells(Col_ref.Name).Selected = False
                                End If
                                DGV_textes.Refresh()
                                Exit For
                            End If
                        Catch ex As Exception

                        End Try
                    Next
                ElseIf y >= zmaxTxt Then
                    For i = 0 To DGV_textes.Rows.Count - 1
                        Try
                            If sec >= DGV_textes.Rows(i).Cells(Col_txt_start.Name).Value And sec <= DGV_textes.Rows(i).Cells(Col_txt_stop.Name).Value Then
                                If DGV_textes.Rows(i).Cells(Col_texte.Name).Selected = False Then
                                    DGV_textes.Rows(i).Cells(Col_texte.Name).Selected = True
                                Else
                                    DGV_textes.Rows(i).Cells(Col_texte.Name).Selected = False
                                End If
                                DGV_textes.Refresh()
                                Exit For
                            End If
                        Catch ex As Exception

                        End Try
                    Next
                End If
            Else

                ' A plain click replaces the whole selection with the first matching row and makes
                ' that row's cell current.
                oldpoint = New Point(e.X, e.Y)

                DGV_textes.ClearSelection()

                Dim x As Integer = e.X
                Dim y As Integer = e.Y
                Dim sec As Integer = grapheStart + (x * niv_zoom)
                Dim zminRef As Integer = zoneRefMin
                Dim zmaxTxt As Integer = zoneTxtMax
                If AfficheFormeOnde = False And AfficheVideo = False Then
                    zminRef = picDraw.Height / 2
                    zmaxTxt = zminRef
                End If


                If y < zminRef Then
                    For i = 0 To DGV_textes.Rows.Count - 1
                        ' Empty start cells are skipped before comparing, so rows without a
                        ' reference or text time never match.
                        If DGV_textes.Rows(i).Cells(col_ref_start.Name).Value <> Nothing Then
                            If sec >= DGV_textes.Rows(i).Cells(col_ref_start.Name).Value And sec <= DGV_textes.Rows(i).Cells(col_ref_stop.Name).Value Then
                                DGV_textes.Rows(i).Cells(Col_ref.Name).Selected = True
                                DGV_textes.CurrentCell = DGV_textes.Item(Col_ref.Name, i)
                                Exit For
                            End If
                        End If
                    Next
                ElseIf y >= zmaxTxt Then
                    For i = 0 To DGV_textes.Rows.Count - 1
                        If DGV_textes.Rows(i).Cells(Col_txt_start.Name).Value <> Nothing Then
                            If sec >= DGV_textes.Rows(i).Cells(Col_txt_start.Name).Value And sec <= DGV_textes.Rows(i).Cells(Col_txt_stop.Name).Value Then
                                DGV_textes.Rows(i).Cells(Col_texte.Name).Selected = True
                                DGV_textes.CurrentCell = DGV_textes.Item(Col_texte.Name, i)
                                Exit For
                            End If
                        End If
                    Next
                Else
                    If Not LectureVideo Then
                        mDownX = e.X
                        MDown = True
                        MFixe = True

                        Trb_pb.Focus()
                    Else
                        mDownX = e.X
                        MDown = True
                        MFixe = True

                    End If
                End If
            End If
            ' Under Mono neither ClearSelection nor a cell's Selected raises SelectionChanged.
            DGV_textes_SelectionChanged(Nothing, Nothing)
        ElseIf e.Button = Windows.Forms.MouseButtons.Middle Then

            ' The middle button acts like a click on the mouse mode label.
            Lab_mode_souris_Click(Nothing, Nothing)

        End If

        ' Focus returns to the grid after every press, so keyboard input goes to the rows just
        ' selected.
        Me.DGV_textes.Focus()

    End Sub

    Private Sub PB_Draw_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB_Draw.MouseUp

        ' Only presses that began in the middle band set MDown, so releases elsewhere do nothing
        ' here.
        If MDown Then

            MDown = False

            ' MFixe still True means the pointer never left the ±4 px dead zone, so the release
            ' counts as a click, not the end of a drag.
            If MFixe Then

                If Not LectureVideo Then

                    If Selection <> Nothing Then

                        ' A click outside an existing range clears that range and ends here,
                        ' without moving the audio cursor.
                        If mDownX < Selection.X Or mDownX > Selection.X + Selection.Width Then
                            CTM_onde_clear_Click(Nothing, Nothing)
                            Exit Sub
                        End If
                    End If

                    ' The cursor is erased at its old pixel and redrawn at the click. offsetStart
                    ' and oldPosition then hold that pixel, and the video offset is the pixel
                    ' times niv_zoom.
                    supprime_curseur_audio(oldPosition)
                    Dessine_curseur_audio(mDownX, True)

                    ' mise à jour de la position de lecture (curseur curseuraudio)
                    offsetStart = mDownX
                    oldPosition = offsetStart
                    ' position du curseur pour la vidéo
                    OffsetCurseurVideo = oldPosition * niv_zoom

                    ' If the audio is playing, it is stopped and restarted so it resumes from the
                    ' new offset.
                    If Not player Is Nothing Then
                        If player.Tag = "play" Then
                            lecture_off()
                            lecture_on()
                        End If
                    End If

                Else

                    ' During video playback, the process is killed and restarted at the new
                    ' position. stopVparSplitter is raised around the kill, and the 500 ms pause
                    ' lets the old window close before play_video.
                    If IdVideo > 0 Then

                        stopVparSplitter = True
                        mprocess.Kill()

                        IdVideo = 0
                        LectureVideo = False

                        BT_playVideo.Text = playVideoON
                        BT_playVideo.Tag = 0
                        BT_playVideo.Refresh()

                        supprime_curseur_audio(oldPosition)
                        Dessine_curseur_audio(mDownX, True)

                        ' mise à jour de la position de lecture (curseur curseuraudio)
                        offsetStart = mDownX
                        oldPosition = offsetStart
                        ' position du curseur pour la vidéo
                        OffsetCurseurVideo = oldPosition * niv_zoom

                        Thread.Sleep(500)

                        stopVparSplitter = False
                        play_video()

                    End If

                End If
            End If

            ' MMove False means no left-button move happened since the press, so the row under the
            ' release point toggles its selection.
            If MMove = False Then
                ' multi-sélection
                Dim x As Integer = e.X
                Dim y As Integer = e.Y
                Dim sec As Integer = grapheStart + (x * niv_zoom)
                Dim zminRef As Integer = zoneRefMin
                Dim zmaxTxt As Integer = zoneTxtMax
                If AfficheFormeOnde = False And AfficheVideo = False Then
                    zminRef = picDraw.Height / 2
                    zmaxTxt = zminRef
                End If

                If y < zminRef Then
                    For i = 0 To DGV_textes.Rows.Count - 1
                        If DGV_textes.Rows(i).Cells(col_ref_start.Name).Value <> Nothing Then
                            If sec >= DGV_textes.Rows(i).Cells(col_ref_start.Name).Value And sec <= DGV_textes.Rows(i).Cells(col_ref_stop.Name).Value Then
                                DGV_textes.Rows(i).Cells(Col_ref.Name).Selected = Not DGV_textes.Rows(i).Cells(Col_ref.Name).Selected
                                DGV_textes.CurrentCell = DGV_textes.Item(Col_ref.Name, i)
                                Exit For
                            End If
                        End If
                    Next
                ElseIf y >= zmaxTxt Then
                    For i = 0 To DGV_textes.Rows.Count - 1
                        If DGV_textes.Rows(i).Cells(Col_txt_start.Name).Value <> Nothing Then
                            If sec >= DGV_textes.Rows(i).Cells(Col_txt_start.Name).Value And sec <= DGV_textes.Rows(i).Cells(Col_txt_stop.Name).Value Then
                                DGV_textes.Rows(i).Cells(Col_texte.Name).Selected = Not DGV_textes.Rows(i).Cells(Col_texte.Name).Selected
                                DGV_textes.CurrentCell = DGV_textes.Item(Col_texte.Name, i)
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' With the left button, dragging over the reference or text zone paints a selection, and
    ''' dragging in the middle band traces a range. With no button, hovering shows the row's text
    ''' and picks the context menu.
    ''' </summary>
    Private Sub PB_Draw_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB_Draw.MouseMove

        Dim zminRef As Integer = zoneRefMin
        Dim zmaxTxt As Integer = zoneTxtMax
        If AfficheFormeOnde = False And AfficheVideo = False Then
            zminRef = picDraw.Height / 2
            zmaxTxt = zminRef
        End If

        If (e.Button = Windows.Forms.MouseButtons.Left) Then

            ' Any left-button move marks the gesture as a drag, which turns off the click toggling
            ' in MouseUp.
            MMove = True

            Try
                Dim i As Integer

                Dim mpoint As Point = New Point(e.X, e.Y)
                ' multi-sélection
                If e.Y < zminRef Then
                    For i = 0 To ref_ecr.Count - 1
                        Dim idx As Integer = ref_ecr(i)
                        Dim xRef_deb As Integer = (CInt(DGV_textes.Rows(idx).Cells(col_ref_start.Name).Value) - grapheStart) / niv_zoom
                        Dim xRef_fin As Integer = (CInt(DGV_textes.Rows(idx).Cells(col_ref_stop.Name).Value) - grapheStart) / niv_zoom

                        If e.X >= xRef_deb And e.X <= xRef_fin Then
                            If My.Computer.Keyboard.ShiftKeyDown Then
                                DGV_textes.Rows(idx).Cells(Col_ref.Name).Selected = False
                            Else
                                DGV_textes.Rows(idx).Cells(Col_ref.Name).Selected = True
                            End If
                        End If

                    Next
                    oldpoint = mpoint
                    DGV_textes_SelectionChanged(Nothing, Nothing)
                ElseIf e.Y >= zmaxTxt Then
                    For i = 0 To txt_ecr.Count - 1
                        Dim idx As Integer = txt_ecr.Item(i)

                        Dim xTxt_deb As Integer = (CInt(DGV_textes.Rows(idx).Cells(Col_txt_start.Name).Value) - grapheStart) / niv_zoom
                        Dim xTxt_fin As Integer = (CInt(DGV_textes.Rows(idx).Cells(Col_txt_stop.Name).Value) - grapheStart) / niv_zoom

                        If e.X >= xTxt_deb And e.X <= xTxt_fin Then
                            If My.Computer.Keyboard.ShiftKeyDown Then
                                DGV_textes.Rows(idx).Cells(Col_texte.Name).Selected = False
                            Else
                                DGV_textes.Rows(idx).Cells(Col_texte.Name).Selected = True
                            End If
                        End If

                    Next
                    oldpoint = mpoint
                    DGV_textes_SelectionChanged(Nothing, Nothing)
                Else

                    ' A range is only traced when the press began in the middle band.
                    If Not MDown Then
                        Exit Sub
                    End If

                    ' If the press fell inside the existing range, moving does not replace it.
                    If Selection <> Nothing Then
                        If mDownX > Selection.X And mDownX < (Selection.X + Selection.Width) Then
                            Exit Sub
                        End If
                    End If

                    ' Dead zone: with mDownX = 100, pointer positions 97 to 103 are ignored, and
                    ' 104 starts the drag. MFixe is then cleared for good, so MouseUp treats the
                    ' release as the end of a drag.
                    If MFixe Then
                        If e.X > mDownX - 4 And e.X < mDownX + 4 Then
                            Exit Sub
                        End If
                    End If

                    MFixe = False
                    ' The range is traced from the press to the current pointer, then the texts
                    ' and the audio are redrawn over it before the box is refreshed.
                    trace_rectangle(mDownX, e.X)
                    dessin_locale()
                    DrawAudio()
                    PB_Draw.Refresh()

                End If

            Catch ex As Exception
            End Try

        ElseIf e.Button = Windows.Forms.MouseButtons.None Then

            Try

                Dim val As Boolean = False
                ' Hovering a reference shows "[line] reference" in TB_rappel_texte. The loop does
                ' not stop at the first match, so the last overlapping bracket wins.
                If e.Y < zminRef Then
                    PB_Draw.ContextMenuStrip = CTM_pb
                    For i = 0 To ref_ecr.Count - 1
                        Dim idx As Integer = ref_ecr(i)

                        Dim xRef_deb As Integer = (CInt(DGV_textes.Rows(idx).Cells(col_ref_start.Name).Value) - grapheStart) / niv_zoom
                        Dim xRef_fin As Integer = (CInt(DGV_textes.Rows(idx).Cells(col_ref_stop.Name).Value) - grapheStart) / niv_zoom

                        If e.X >= xRef_deb And e.X <= xRef_fin Then
                            TB_rappel_texte.Text = "[" + DGV_textes.Rows(idx).Cells(Col_ligne_ref.Name).Value + "] " + DGV_textes.Rows(idx).Cells(Col_ref.Name).Value
                            val = True
                        End If
                    Next
                ElseIf e.Y >= zmaxTxt And e.Y < PB_Draw.Height - 3 Then
                    PB_Draw.ContextMenuStrip = CTM_pb
                    For i = 0 To txt_ecr.Count - 1
                        Dim idx As Integer = txt_ecr.Item(i)

                        Dim xTxt_deb As Integer = (CInt(DGV_textes.Rows(idx).Cells(Col_txt_start.Name).Value) - grapheStart) / niv_zoom
                        Dim xTxt_fin As Integer = (CInt(DGV_textes.Rows(idx).Cells(Col_txt_stop.Name).Value) - grapheStart) / niv_zoom

                        If e.X >= xTxt_deb And e.X <= xTxt_fin Then
                            TB_rappel_texte.Text = "[" + DGV_textes.Rows(idx).Cells(col_ligne.Name).Value + "] " + DGV_textes.Rows(idx).Cells(Col_texte.Name).Value
                            ' For a yellow text cell, the length of each "|"-separated line is
                            ' appended. Leading dashes, italic tags and {\an1} to {\an9} tags are
                            ' not counted: "-Bonjour|<i>Salut</i>" appends " [7] [5]".
                            If DGV_textes.Rows(idx).Cells(Col_texte.Name).Style.BackColor = Color.Yellow Then
                                Dim c As String() = CStr(DGV_textes.Rows(idx).Cells(Col_texte.Name).Value).Split("|"c)
                                For k = 0 To c.Length - 1
                                    If c(k) <> "" Then
                                        Dim txt As String = c(k).TrimStart("-"c)
                                        txt = txt.Replace("<i>", "").Replace("</i>", "").Replace("{\an1}", "").Replace("{\an2}", "").Replace("{\an3}", "").Replace("{\an4}", "").Replace("{\an5}", "").Replace("{\an6}", "").Replace("{\an7}", "").Replace("{\an8}", "").Replace("{\an9}", "")
                                        Dim t As String = " [" + txt.Length.ToString + "]"
                                        TB_rappel_texte.AppendText(t)
                                    End If
                                Next
                            End If
                            val = True
                        End If
                    Next
                Else
                    PB_Draw.ContextMenuStrip = CTM_ondes
                End If
                ' Nothing under the pointer clears the text box, so old text does not stay after
                ' leaving a bracket.
                If val = False Then
                    TB_rappel_texte.Text = ""
                End If
            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Resizing the form saves the configuration.
    ''' </summary>
    Public Sub Main_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        sauve_config()
    End Sub

    Private Sub SC2_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
        ' Moving this splitter saves the configuration.
        sauve_config()
    End Sub

    Public Sub Main_LocChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' When the video plays inside the interface, the player window follows the form. The
        ' placement Length must hold the structure size before GetWindowPlacement, as the Win32
        ' call requires.
        Dim placement As WINDOWPLACEMENT
        Try
            If LectureVideo AndAlso Not MN_cf_fenetreFree.Checked Then
                positionne_lecteur_dans_interface()
                placement.Length = Marshal.SizeOf(placement)
                GetWindowPlacement(mprocess.MainWindowHandle, placement)
                ' The four values passed are left, top, left + width and top + height of the
                ' computed video area.
                placement.rcNormalPosition = New Rectangle(XVideo, Yvideo, XVideo + WVideo, Yvideo + HVideo)
                SetWindowPlacement(mprocess.MainWindowHandle, placement)
            End If
        Catch ex As Exception
        End Try
        sauve_config()

    End Sub

    Private Sub SC0_1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs)

        ' inhibSplitter blocks this handler while the splitter is set in code, so the video is not
        ' refitted or restarted then.
        If inhibSplitter = True Then Exit Sub

        If AfficheVideo = True Then

            Dim dispoL As Integer = SC1.Panel2.Width
            Dim dispoH As Integer = SC1.Panel2.Height
            Dim Xdeb As Integer = 0
            Dim Ydeb As Integer = 0

            ' The largest 16:9 area that fits the panel is centred. A panel of 800 x 360 gives 640
            ' x 360 at x = 80. A panel of 320 x 400 gives 320 x 180 at y = 110.
            If dispoL >= dispoH * 16 / 9 Then
                ' la plus petite dimension correspond à la hauteur
                HauteurVideo = SC1.Panel2.Height
                LargeurVideo = dispoH * 16 / 9
                Xdeb = (SC1.Panel2.Width - LargeurVideo) / 2
                Ydeb = 0
            Else
                ' la plus petite dimension correspond à la largeur
                LargeurVideo = SC1.Panel2.Width
                HauteurVideo = dispoL * 9 / 16
                Xdeb = 0
                Ydeb = (SC1.Panel2.Height - HauteurVideo) / 2
            End If
            Panel_masque.Location = New Point(Xdeb, Ydeb)
            Panel_masque.Size = New Size(LargeurVideo, HauteurVideo)

            sauve_config()

        End If

        ' redimension de la fenêtre de lecture
        If Not MN_cf_fenetreFree.Checked Then
            Try
                If LectureVideo Then
                    stopVparSplitter = True
                    ' fermeture de la vidéo
                    mprocess.Kill()
                    IdVideo = 0
                    LectureVideo = False
                    ' attente fermeture fenêtre media player (si 0.5 sec est un peu court un solution élégante et d'attendre la fermeture complète du programme)
                    Thread.Sleep(500)
                    ' réouverture de la vidéo
                    play_video()
                    stopVparSplitter = False
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub Trb_pb_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Trb_pb.ValueChanged

        ' inhib_trb_vc lets code move the trackbar without redrawing or restarting playback.
        If Not inhib_trb_vc Then

            ' The trackbar value is a fraction of 999 of duree_max. Value 500 with duree_max
            ' 600000 puts the window start at about 300300. bord_droit is that start plus
            ' grapheTime.
            grapheStart = Trb_pb.Value / 999 * duree_max
            bord_droit = grapheStart + grapheTime
            dessin_globale()

            If nomFile <> "" Then
                If grapheStart > 0 Then
                    ' Audio start offset, truncated to a multiple of 4 by the shifts: 2.5 s at
                    ' 176400 per second gives 441000. Without a positive start, it is the same
                    ' trackbar fraction of DataSize instead.
                    EchDebFen = ((CType(grapheStart / 1000 * fmtAvgBPS, Long) >> 2) << 2)
                Else
                    EchDebFen = ((CType((Trb_pb.Value / 999) * DataSize, Long) >> 2) << 2)
                End If
                DrawAudio()
                ' If the audio is playing, it is restarted so it follows the new window position.
                If Not player Is Nothing Then
                    If player.Tag = "play" Then
                        lecture_off()
                        lecture_on()
                    End If
                End If
            End If
            PB_Draw.Refresh()

        End If

    End Sub

End Class
