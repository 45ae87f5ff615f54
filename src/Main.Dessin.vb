Option Explicit On

Imports System.IO
Imports System.Runtime.Serialization.Formatters.Soap


Partial Public Class Main
    Inherits Form


    ''' <summary>
    ''' Reads a SOAP-serialized two-column string array of name and value rows, the same layout
    ''' sauve_config writes for the other settings file. When the file is absent, every field keeps
    ''' its current value.
    ''' </summary>
    Private Sub charge_valeurs()

        Dim file_val As String = rep_application & "\Datas\ValueResynchro.xml"

        If File.Exists(file_val) Then
            Dim s = New SoapFormatter
            Dim strm As Stream = File.OpenRead(file_val)

            Dim array(,) As String
            Try
                ' If Deserialize fails, the Finally block still closes the stream and the
                ' exception goes on to the caller.
                array = s.Deserialize(strm)
            Finally
                strm.Close()
            End Try
            strm.Dispose()

            ' Rows are matched by the name in column 0, so their order in the file does not
            ' matter. Unknown names, including the empty padding rows, match no Case and are
            ' skipped.
            For f As Integer = 0 To array.GetLength(0) - 1
                Select Case array(f, 0)
                    Case "tempoClipboardDeepL"
                        ' The string value is converted implicitly to the field's type.
                        tempoClipboardDeepL = array(f, 1)
                    Case "tempoBaseDeepL"
                        tempoBaseDeepL = array(f, 1)
                    Case "tempoClipboardGoogle"
                        tempoClipboardGoogle = array(f, 1)
                    Case "tempoBaseGoogle"
                        tempoBaseGoogle = array(f, 1)
                    Case "tempoClipboardBing"
                        tempoClipboardBing = array(f, 1)
                    Case "tempoBaseBing"
                        tempoBaseBing = array(f, 1)
                    Case "ecartSimple"
                        ecartSimple = array(f, 1)
                    Case "ecartCtrl"
                        ecartCtrl = array(f, 1)
                    Case "ecartMaj"
                        ecartMaj = array(f, 1)
                    Case "txtDeepL"
                        txtDeepL = array(f, 1)
                    Case "txtGoogle"
                        txtGoogle = array(f, 1)
                    Case "txtBing"
                        txtBing = array(f, 1)
                    Case "wheelOnly"
                        ' The text is parsed as a Decimal first, so the current culture's decimal
                        ' separator applies, and then narrowed to Single.
                        wheelOnly = Convert.ToSingle(CDec(array(f, 1)))
                    Case "wheelCtrl"
                        wheelCtrl = Convert.ToSingle(CDec(array(f, 1)))
                    Case "wheelMaj"
                        wheelMaj = Convert.ToSingle(CDec(array(f, 1)))
                    Case "tempoBaseRevCtxt"
                        tempoBaseRevCtxt = array(f, 1)
                    Case "txtReversoCtxt"
                        txtReversoCtxt = array(f, 1)
                    Case "tempoClipboardReverso"
                        tempoClipboardReverso = array(f, 1)
                    Case "tempoBaseRevT"
                        tempoBaseRevT = array(f, 1)
                    Case "txtReversoT"
                        txtReversoT = array(f, 1)
                    Case "toucheDeplaGauche"
                        toucheDeplaGauche = array(f, 1)
                    Case "toucheDeplaDroite"
                        toucheDeplaDroite = array(f, 1)
                    Case "valDeplaGauche"
                        ' Inside these Try blocks, a value that cannot be converted is ignored and
                        ' the field keeps its previous value.
                        Try
                            valDeplaGauche = array(f, 1)
                        Catch ex As Exception
                        End Try
                    Case "valDeplaDroite"
                        Try
                            valDeplaDroite = array(f, 1)
                        Catch ex As Exception
                        End Try
                    Case "toucheSymboleI"
                        toucheSymboleI = array(f, 1)
                    Case "valSymboleI"
                        Try
                            valSymboleI = array(f, 1)
                        Catch ex As Exception
                        End Try
                    Case "TB_textaTrad"
                        Configuration.TB_textaTrad.Text = array(f, 1)
                    Case "toleranceDuree"
                        Try
                            toleranceDuree = array(f, 1)
                        Catch ex As Exception
                        End Try
                    Case "Ponctuation"
                        ponctuation = array(f, 1)
                    Case "masque"
                        masque = array(f, 1)
                    Case "TypeTraduction"
                        Try
                            ss_typeTrad = array(f, 1)
                            ' Only 0 to 4 update the label and check one algorithm menu item. Any
                            ' other number is still stored in ss_typeTrad but changes nothing on
                            ' screen.
                            Select Case ss_typeTrad
                                Case 0
                                    Label_trad.Text = AlgoTrad00 & vbCrLf & AlgoTrad01
                                    CTM_algoTrad_LV_seules.Checked = True
                                Case 1
                                    Label_trad.Text = AlgoTrad00 & vbCrLf & AlgoTrad02
                                    CTM_algoTrad_LV_et_symbole.Checked = True
                                Case 2
                                    Label_trad.Text = AlgoTrad00 & vbCrLf & AlgoTrad03
                                    CTM_algoTrad_LV_et_manuel.Checked = True
                                Case 3
                                    Label_trad.Text = AlgoTrad00 & vbCrLf & AlgoTrad04
                                    CTM_algoTrad_Ponctua_et_symboles.Checked = True
                                Case 4
                                    Label_trad.Text = AlgoTrad00 & vbCrLf & AlgoTrad05
                                    CTM_algoTrad_Ponctua_et_manuel.Checked = True
                            End Select
                        Catch ex As Exception

                        End Try
                    Case "DureeMinBlanc"
                        Try
                            DureeMinBlanc = array(f, 1)
                        Catch ex As Exception
                        End Try
                End Select
            Next
        End If
    End Sub

    Public Sub TaillesEcrans()
        Dim hdc As IntPtr
        Try
            ' GetDC with a zero handle gives the whole screen's device context. It is released
            ' once the two measures are read.
            hdc = GetDC(IntPtr.Zero)
            ecranH = GetDeviceCaps(hdc, 117)
            ecranW = GetDeviceCaps(hdc, 118)
            ReleaseDC(IntPtr.Zero, hdc)
        Catch ex As Exception
            ' Without user32/gdi32 (Mono), the primary screen as Windows Forms reports it.
            ecranH = Screen.PrimaryScreen.Bounds.Height
            ecranW = Screen.PrimaryScreen.Bounds.Width
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the waveform for the current window from wavefile. Each pixel column averages 250
    ''' samples. The column heights are kept in formOnde so ReDrawAudio can repaint them without
    ''' reading the audio again.
    ''' </summary>
    Public Sub DrawAudio()

        Dim marqueurActif As Boolean = Timer_marqueur.Enabled
        Dim DureeToDraw As Integer
        Dim delta As Single
        Dim SizeOfSpl As Integer
        Dim deltInSpl As Single

        If wavefile Is Nothing Then Exit Sub
        If ChB_MontreOndes.Checked = False Then Exit Sub

        ' The marker timer is paused while drawing and restarted at the end, but only if it was
        ' running on entry.
        If marqueurActif Then
            Timer_marqueur.Stop()
        End If

        inhib = True
        gfx = Graphics.FromImage(picDraw)
        ' When dessin_globale has just cleared the bitmap, it sets preEffacee. The clear is then
        ' skipped here so its boxes stay visible. The flag is reset so the next call clears again.
        If preEffacee = False Then gfx.FillRectangle(Brushes.Black, 0, 0, picDraw.Width, picDraw.Height)
        preEffacee = False
        ' DureeToDraw is the byte span of the window. Dividing by the width gives delta bytes per
        ' column, and deltInSpl spreads the 250 reads across that column.
        DureeToDraw = fmtAvgBPS * DureeWin
        delta = DureeToDraw / picDraw.Width
        SizeOfSpl = 250
        deltInSpl = delta / SizeOfSpl

        Dim midHauteur As Integer = picDraw.Height / 2

        ' Masking with &HFFFFFFFC rounds down to a multiple of 4, so 1003 becomes 1000, keeping
        ' reads aligned on 16-bit sample boundaries.
        Dim buffdeb As Integer = (debutDatas + EchDebFen) And &HFFFFFFFC

        If buffdeb < 0 Then buffdeb = 0

        gfx.DrawLine(Pens.LimeGreen, 0, midHauteur, picDraw.Width, midHauteur)

        ' The numeric control sets an offset removed from every sample before its absolute value
        ' is taken. A value of 50 gives 2000 * 50 / 100 = 1000.
        compCont = 2000 * NUD_Moyenne.Value / 100

        ' The scale maps half of maxamount to half the picture height, times the vertical zoom
        ' zoomV.
        Dim unglobal As Single = zoomV * midHauteur / (maxamount / 2)
        formOnde.Clear()

        For f As Integer = 0 To picDraw.Width - 1
            Dim tot As Integer = 0
            Dim x As Integer
            For i As Integer = 0 To SizeOfSpl - 1
                ' The position is computed in Single and masked the same way. Reads past the end
                ' of wavefile are skipped but still counted in the division, so the tail of the
                ' file draws lower.
                Dim buffpos As Integer = (buffdeb + f * delta + i * deltInSpl) And &HFFFFFFFC
                If buffpos < wavefile.GetLength(0) Then
                    tot += Math.Abs(BitConverter.ToInt16(wavefile, buffpos) - compCont)
                End If
            Next i
            tot = tot / SizeOfSpl
            x = tot * unglobal
            formOnde.Add(x)
            ' Each column is drawn symmetrically above and below the midline, with a half-height
            ' of x.
            gfx.DrawLine(Pens.LimeGreen, f, midHauteur - x, f, midHauteur + x)

        Next

        ' The translucent yellow band is drawn only when the selection overlaps the window. For
        ' example, with a width of 1000, a DureeToDraw of 100000, and selDep 25000 past EchDebFen,
        ' X0 is 250.
        If Selection <> Nothing AndAlso (selFin > EchDebFen And selDep < (EchDebFen + DureeToDraw)) Then
            Try
                Dim Pos As Single = (selDep - EchDebFen) / (DureeToDraw)
                Dim X0 As Integer = picDraw.Width * Pos
                Pos = (selFin - EchDebFen) / (DureeToDraw)
                Dim X1 As Integer = picDraw.Width * Pos
                gfx.FillRectangle(New SolidBrush(Color.FromArgb(90, 255, 255, 0)), X0, 0, X1 - X0 + 1, picDraw.Height)
            Catch ex As Exception
                ' A failure while drawing the band is written to the log and the rest of the
                ' redraw continues.
                TB_log.AppendText(ex.Message & vbCrLf)
            End Try

        End If

        gfx.Dispose()
        PB_Draw.Image = picDraw
        GC.Collect()
        inhib = False
        Dessine_curseur_audio(oldPosition, True)

        If marqueurActif Then
            Timer_marqueur.Start()
        End If



    End Sub

    ''' <summary>
    ''' Repaints the stored column heights from the last DrawAudio over the existing bitmap without
    ''' clearing it. If formOnde is empty, nothing is drawn.
    ''' </summary>
    Private Sub ReDrawAudio()

        If wavefile Is Nothing Then Exit Sub
        If ChB_MontreOndes.Checked = False Then Exit Sub

        If formOnde.Count = 0 Then Exit Sub
        Dim marqueurActif As Boolean = Timer_marqueur.Enabled

        If marqueurActif Then
            Timer_marqueur.Stop()
        End If

        Dim midHauteur As Integer = picDraw.Height / 2
        gfx = Graphics.FromImage(picDraw)
        gfx.DrawLine(Pens.LimeGreen, 0, midHauteur, picDraw.Width, midHauteur)

        For f As Integer = 0 To formOnde.Count - 1

            gfx.DrawLine(Pens.LimeGreen, f, midHauteur - formOnde(f), f, midHauteur + formOnde(f))

        Next

        ' This selection test and mapping match DrawAudio's, so both methods place the band at the
        ' same pixels.
        If Selection <> Nothing Then
            Dim DureeToDraw As Integer = fmtAvgBPS * DureeWin
            If selFin > EchDebFen And selDep < (EchDebFen + DureeToDraw) Then
                Try
                    Dim Pos As Single = (selDep - EchDebFen) / (DureeToDraw)
                    Dim X0 As Integer = picDraw.Width * Pos
                    Pos = (selFin - EchDebFen) / (DureeToDraw)
                    Dim X1 As Integer = picDraw.Width * Pos
                    gfx.FillRectangle(New SolidBrush(Color.FromArgb(90, 255, 255, 0)), X0, 0, X1 - X0 + 1, picDraw.Height)
                Catch ex As Exception
                    TB_log.AppendText(ex.Message & vbCrLf)
                End Try

            End If
        End If
        gfx.Dispose()


        Dessine_curseur_audio(oldPosition, True)
        PB_Draw.Image = picDraw

        If marqueurActif Then
            Timer_marqueur.Start()
        End If

    End Sub

    ''' <summary>
    ''' Scans the audio as 16-bit values for runs of exact zeros and records the middle of each long
    ''' run in blancs. Each recorded run is also logged.
    ''' </summary>
    Private Sub dresse_table_des_blancs()
        If wavefile Is Nothing Then Exit Sub

        blancs.Clear()

        Dim firstNull As Integer = 0
        Dim tableblanc As Boolean = True

        ' Offsets are relative to debutDatas. A run still open at the end of the data is never
        ' recorded, because only a non-zero sample closes it.
        For index As Integer = debutDatas To wavefile.GetLength(0) - 8 Step 2

            If BitConverter.ToInt16(wavefile, index) = 0 Then
                If tableblanc = True Then
                    firstNull = index - debutDatas
                    tableblanc = False
                End If
            Else
                If tableblanc = False Then
                    ' duree is the run length in bytes. Only runs longer than DureeMinBlanc count.
                    Dim duree As Integer = index - debutDatas - firstNull
                    If duree > DureeMinBlanc Then
                        ' The middle offset is divided by 44.1 and then used as milliseconds. For
                        ' example, a firstNull of 441000 and a duree of 88200 give (441000 +
                        ' 44100) / 44.1 = 11000.
                        Dim middle As Integer = (firstNull + (duree / 2)) / 44.1
                        blancs.Add(middle)
                        Dim tempo As New TimeSpan(0, 0, 0, 0, middle)
                        TB_log.AppendText("Offset: " & Hex(firstNull + debutDatas) & " - Milieu blanc: " & tempo.Hours.ToString("00") & ":" & tempo.Minutes.ToString("00") & ":" & tempo.Seconds.ToString("00") & "." & tempo.Milliseconds.ToString & " - Duree: " & (duree / 44100).ToString & vbCrLf)

                        ' Detection stops as soon as a 101st entry is added. The list is left
                        ' holding those entries.
                        If blancs.Count > 100 Then
                            TB_log.AppendText("Nombre de blancs trop important. Arrêt détection")
                            Exit Sub
                        End If
                    End If
                    tableblanc = True
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Draws the reference boxes from the top and the text boxes from the bottom into picDraw. It
    ''' also lists the visible rows in ref_ecr and txt_ecr. All of this happens only while
    ''' dessin_redraw is set.
    ''' </summary>
    Public Sub dessin_globale()
        zoneRefMin = PB_Draw.Height / 3
        zoneTxtMax = 2 * PB_Draw.Height / 3

        If dessin_redraw Then
            gDraw.FillRectangle(Brushes.Black, 0, 0, PB_Draw.Width, PB_Draw.Height)
            preEffacee = True

            Dim yMin_Ref As Integer = zoneRefMin
            Dim yMax_Txt As Integer = zoneTxtMax
            Dim milieu_ondes As Integer = picDraw.Height / 2

            Dim jointDelta As Integer = 0
            Dim zoneDelta As Integer = 0

            ' With a waveform or video shown, the middle band is greyed and the boxes stop at
            ' their zones unless ChB_stJoints is checked. Otherwise both the joints and the fills
            ' reach the midline. With a height of 300, for example, the offset is 150 - 100 = 50.
            If AfficheFormeOnde Or AfficheVideo Then
                gDraw.FillRectangle(New SolidBrush(Color.FromArgb(255, 30, 30, 30)), 0, zoneRefMin, PB_Draw.Width, zoneTxtMax - zoneRefMin)
                zoneDelta = 0
                jointDelta = 0
                If ChB_stJoints.Checked Then
                    jointDelta = milieu_ondes - yMin_Ref
                End If
            Else
                jointDelta = milieu_ondes - yMin_Ref
                zoneDelta = jointDelta
            End If

            Dim textref As String = ""

            txt_ecr.Clear()
            ref_ecr.Clear()

            For f As Integer = 0 To DGV_textes.Rows.Count - 1

                If file_ref_ok Then
                    Dim startref As Integer = Val(DGV_textes.Rows(f).Cells(col_ref_start.Name).Value)
                    Dim stopref As Integer = Val(DGV_textes.Rows(f).Cells(col_ref_stop.Name).Value)
                    ' A start or stop that is zero or not numeric makes Val give 0, so that row
                    ' gets no box.
                    If startref > 0 And stopref > 0 Then
                        ' A row is drawn when any part of it falls between grapheStart and
                        ' bord_droit.
                        If stopref >= grapheStart And startref < bord_droit Then
                            ref_ecr.Add(f)
                            ' Times become pixels through niv_zoom. With a grapheStart of 0 and a
                            ' niv_zoom of 50, a start of 10000 lands at x 200.
                            Dim X0 As Integer = (startref - grapheStart) / niv_zoom
                            Dim y0 As Integer = 5
                            Dim x1 As Integer = (stopref - grapheStart) / niv_zoom
                            Dim y1 As Integer = yMin_Ref - 2
                            Dim penRef As Pen = Pens.White

                            If DGV_textes.Rows(f).Cells(Col_ref.Name).Selected Then
                                gDraw.FillRectangle(Brushes.DarkGreen, X0, y0, x1 - X0, y1 - y0 + zoneDelta)
                            End If
                            gDraw.DrawLine(penRef, X0, y0, x1, y0)
                            gDraw.DrawLine(penRef, X0, y0, X0, y1 + jointDelta)
                            gDraw.DrawLine(penRef, x1, y0, x1, y1 + jointDelta)

                            ' The label is written only when the box is more than 20 pixels wide.
                            If (x1 - X0 - 20) > 0 Then
                                textref = DGV_textes.Rows(f).Cells(Col_ligne_ref.Name).Value + vbCrLf + DGV_textes.Rows(f).Cells(Col_ref.Name).Value
                                Dim zone As New Rectangle(X0 + 3, y0 + 2, x1 - X0 - 6, y1 - y0 - 2 + zoneDelta)
                                Using police As New Font("arial", 10, FontStyle.Regular)
                                    gDraw.DrawString(textref, police, Brushes.White, zone)
                                End Using
                            End If
                        End If
                    End If
                End If

                If file_txt_ok Then
                    Dim starttxt As Integer = Val(DGV_textes.Rows(f).Cells(Col_txt_start.Name).Value)
                    Dim stoptxt As Integer = Val(DGV_textes.Rows(f).Cells(Col_txt_stop.Name).Value)
                    If starttxt > 0 And stoptxt > 0 Then
                        If stoptxt >= grapheStart And starttxt < bord_droit Then
                            txt_ecr.Add(f)
                            Dim X0 As Integer = (starttxt - grapheStart) / niv_zoom
                            Dim y0 As Integer = PB_Draw.Height - 3
                            Dim x1 As Integer = (stoptxt - grapheStart) / niv_zoom
                            Dim y1 As Integer = yMax_Txt + 2
                            Dim penTxt As Pen = Pens.Yellow

                            If DGV_textes.Rows(f).Cells(Col_texte.Name).Selected Then
                                gDraw.FillRectangle(Brushes.DarkGreen, X0, y1 - zoneDelta, x1 - X0, y0 - y1 + zoneDelta)
                            End If
                            gDraw.DrawLine(penTxt, X0, y0, x1, y0)
                            gDraw.DrawLine(penTxt, X0, y0, X0, y1 - jointDelta - 2)
                            gDraw.DrawLine(penTxt, x1, y0, x1, y1 - jointDelta - 2)


                            If (x1 - X0 - 20) > 0 Then
                                textref = DGV_textes.Rows(f).Cells(col_ligne.Name).Value + vbCrLf + DGV_textes.Rows(f).Cells(Col_texte.Name).Value
                                Dim coul As New SolidBrush(Color.Yellow)

                                ' These checks run in order and the last match wins. A marked text
                                ' colour therefore overrides the duration colour, and yellow stays
                                ' when nothing matches.
                                If DGV_textes.Rows(f).Cells(Col_debut.Name).Style.BackColor = coul_duree Then
                                    coul.Color = coul_duree
                                End If
                                If DGV_textes.Rows(f).Cells(Col_texte.Name).Style.BackColor = coul_nbCarac Then
                                    coul.Color = coul_nbCarac
                                End If
                                If DGV_textes.Rows(f).Cells(Col_texte.Name).Style.BackColor = coul_tu Then
                                    coul.Color = coul_tu
                                End If
                                If DGV_textes.Rows(f).Cells(Col_texte.Name).Style.BackColor = coul_vous Then
                                    coul.Color = coul_vous
                                End If
                                If DGV_textes.Rows(f).Cells(Col_texte.Name).Style.BackColor = coul_tvous Then
                                    coul.Color = coul_tvous
                                End If

                                Dim zone As New Rectangle(X0 + 3, y1 - zoneDelta, x1 - X0 - 6, y0 - y1 - 2 + zoneDelta)
                                Using police As New Font("arial", 10, FontStyle.Regular)
                                    gDraw.DrawString(textref, police, coul, zone)
                                End Using
                                coul.Dispose()
                            End If
                        End If
                    End If
                End If

            Next

            ' Reassigning the image shows the updated bitmap in PB_Draw.
            PB_Draw.Image = picDraw

        End If

    End Sub

End Class
