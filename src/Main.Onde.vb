Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ' bornes de la lecture en cours, en octets depuis le début des données du fichier wav
    Dim lectureDebut As Integer = 0
    Dim lectureFin As Integer = 0
    Dim ecouteSelection As Boolean = False

    ''' <summary>
    ''' Reads the RIFF/WAVE header of wavefile in file order. Chunks such as LIST that stand
    ''' between "fmt " and "data" are skipped by their size; debutDatas is where the samples start.
    ''' </summary>
    Private Sub analyse_fichier_audio()
        binreader = New BinaryReader(New MemoryStream(wavefile))
        ChunkID = binreader.ReadInt32()
        filesize = binreader.ReadInt32()
        rifftype = binreader.ReadInt32()
        fmtID = binreader.ReadInt32()
        fmtsize = binreader.ReadInt32()
        fmtcode = binreader.ReadInt16()
        channels = binreader.ReadInt16()
        samplerate = binreader.ReadInt32()
        fmtAvgBPS = binreader.ReadInt32()
        fmtblockalign = binreader.ReadInt16()
        bitdepth = binreader.ReadInt16()
        binreader.BaseStream.Seek(20 + fmtsize, SeekOrigin.Begin)
        DataID = binreader.ReadInt32()
        DataSize = binreader.ReadInt32()
        While DataID <> &H61746164 ' "data"
            binreader.BaseStream.Seek(DataSize + (DataSize And 1), SeekOrigin.Current)
            DataID = binreader.ReadInt32()
            DataSize = binreader.ReadInt32()
        End While
        debutDatas = CInt(binreader.BaseStream.Position)
        binreader.Close()

        ' The loudest sample sets the vertical scale of DrawAudio.
        Dim crete As Integer = 1
        For i As Integer = debutDatas To wavefile.Length - 2 Step 2
            crete = Math.Max(crete, Math.Abs(CInt(BitConverter.ToInt16(wavefile, i))))
        Next
        maxamount = CShort(Math.Min(crete, Short.MaxValue))

        duree_max_onde = CInt(DataSize / fmtAvgBPS * 1000)
        DureeWin = grapheTime / 1000
        EchDebFen = CInt(grapheStart / 1000 * fmtAvgBPS) And &HFFFFFFFC
        determine_maxs()
        calcul_vitesse()
        dresse_table_des_blancs()
    End Sub

    ''' <summary>
    ''' Pixels run by the play cursor in one millisecond: a 60 s window 1200 pixels wide gives 0.02.
    ''' </summary>
    Private Sub calcul_vitesse()
        VitesseMarque = PB_Draw.Width / (DureeWin * 1000)
    End Sub

    ''' <summary>
    ''' True draws the play cursor and keeps the column it covers in picCursor, so that
    ''' supprime_curseur_audio can put it back; False draws a mark that stays until the next redraw.
    ''' </summary>
    Public Sub Dessine_curseur_audio(ByVal position As Integer, ByVal curseur As Boolean)
        If picDraw Is Nothing OrElse position < 0 OrElse position >= picDraw.Width Then Exit Sub
        If curseur Then
            picCursor = picDraw.Clone(New Rectangle(position, 0, 1, picDraw.Height), picDraw.PixelFormat)
            cursorOn = True
            gDraw.DrawLine(stylo, position, 0, position, picDraw.Height)
        Else
            gDraw.DrawLine(Pens.Cyan, position, 0, position, picDraw.Height)
        End If
        PB_Draw.Invalidate()
    End Sub

    Public Sub supprime_curseur_audio(ByVal position As Integer)
        If Not cursorOn OrElse picCursor Is Nothing Then Exit Sub
        If position >= 0 AndAlso position < picDraw.Width Then gDraw.DrawImageUnscaled(picCursor, position, 0)
        cursorOn = False
        PB_Draw.Invalidate()
    End Sub

    ''' <summary>
    ''' The mouse selection between two pixels of the wave panel, kept as a rectangle of the panel
    ''' and as bytes of the sound data (selDep, selFin), whole sample frames.
    ''' </summary>
    Private Sub trace_rectangle(ByVal x1 As Integer, ByVal x2 As Integer)
        Dim gauche As Integer = Math.Max(0, Math.Min(x1, x2))
        Dim droite As Integer = Math.Min(PB_Draw.Width, Math.Max(x1, x2))
        Selection = New Rectangle(gauche, 0, droite - gauche, PB_Draw.Height)
        Dim octetsParPixel As Single = fmtAvgBPS * DureeWin / PB_Draw.Width
        selDep = (EchDebFen + CInt(gauche * octetsParPixel)) And &HFFFFFFFC
        selFin = (EchDebFen + CInt(droite * octetsParPixel)) And &HFFFFFFFC
    End Sub

    Private Sub CTM_onde_clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTM_onde_clear.Click
        Selection = New Rectangle
        selDep = 0
        selFin = 0
        dessin_globale()
        DrawAudio()
        PB_Draw.Refresh()
    End Sub

    Private Sub CTM_ondes_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CTM_ondes.Opening
        e.Cancel = wavefile Is Nothing
        For Each item As ToolStripItem In {CTM_onde_ecoute, CTM_onde_ajout, CTM_onde_zoom, CTM_onde_clear}
            item.Enabled = Selection <> Nothing
        Next
    End Sub

    ''' <summary>
    ''' The window starts at the selection and takes the smallest zoom of CB_zoomH that holds it.
    ''' </summary>
    Private Sub CTM_onde_zoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTM_onde_zoom.Click
        If Selection = Nothing OrElse fmtAvgBPS = 0 Then Exit Sub
        Dim duree As Double = (selFin - selDep) / fmtAvgBPS * 1000
        Dim niveau As Integer = Array.FindIndex(durees_zoom, Function(v) v >= duree)
        If niveau < 0 Then niveau = durees_zoom.Length - 1
        grapheStart = CInt(selDep / fmtAvgBPS * 1000)
        Dim avant As String = CB_zoomH.Text
        CB_zoomH.Text = CB_zoomH.Items(niveau)
        If CB_zoomH.Text = avant Then CB_zoomH_TextChanged(Nothing, Nothing)
    End Sub

    Private Sub CB_zoomH_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_zoomH.TextChanged
        Dim niveau As Integer = CB_zoomH.Items.IndexOf(CB_zoomH.Text)
        If niveau < 0 OrElse picDraw Is Nothing Then Exit Sub
        grapheTime = durees_zoom(niveau)
        niv_zoom = CSng(grapheTime / grapheW)
        bord_droit = grapheStart + grapheTime
        DureeWin = grapheTime / 1000
        EchDebFen = CInt(grapheStart / 1000 * fmtAvgBPS) And &HFFFFFFFC
        If duree_max > 0 Then
            inhib_trb_vc = True
            Trb_pb.Value = Math.Min(CInt(grapheStart / duree_max * 999), 999)
            inhib_trb_vc = False
        End If
        calcul_vitesse()
        dessin_globale()
        DrawAudio()
        PB_Draw.Refresh()
    End Sub

    Private Sub NUD_zoom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_zoom.ValueChanged
        zoomV = NUD_zoom.Value
        dessin_globale()
        DrawAudio()
        PB_Draw.Refresh()
    End Sub

    Private Sub NUD_moyenne_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        dessin_globale()
        DrawAudio()
        PB_Draw.Refresh()
    End Sub

    Private Sub Lab_mode_souris_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lab_mode_souris.Click
        ' Tag 1: the wheel zooms; tag 0: it scrolls.
        If Lab_mode_souris.Tag = 0 Then
            Lab_mode_souris.Tag = 1
            Lab_mode_souris.Text = ModeSourisZoom
        Else
            Lab_mode_souris.Tag = 0
            Lab_mode_souris.Text = ModeSourisScroll
        End If
    End Sub

    Private Sub ChB_MontreOndes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AfficheFormeOnde = ChB_MontreOndes.Checked
        If Not AfficheFormeOnde AndAlso BT_play.Tag = "Play" Then lecture_off()
        BT_play.Enabled = AfficheFormeOnde AndAlso Not LectureVideo
        dessin_redraw = True
        dessin_globale()
        DrawAudio()
        PB_Draw.Refresh()
        sauve_config()
    End Sub

    ' -------------------- écoute --------------------

    Private Sub BT_play_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_play.Click
        ecouteSelection = False
        If BT_play.Tag = "Play" Then lecture_off() Else lecture_on()
    End Sub

    Private Sub CTM_onde_ecoute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTM_onde_ecoute.Click
        ecouteSelection = Selection <> Nothing
        If BT_play.Tag = "Play" Then lecture_off() Else lecture_on()
    End Sub

    ''' <summary>
    ''' Plays the selection, or else the window from the cursor on: those bytes get a WAV header of
    ''' their own and go to the player from memory.
    ''' </summary>
    Public Sub lecture_on()
        If wavefile Is Nothing OrElse fmtAvgBPS = 0 Then Exit Sub
        If ecouteSelection Then
            lectureDebut = selDep
            lectureFin = selFin
        Else
            lectureDebut = (EchDebFen + CInt(offsetStart * fmtAvgBPS * DureeWin / PB_Draw.Width)) And &HFFFFFFFC
            lectureFin = EchDebFen + CInt(fmtAvgBPS * DureeWin)
        End If
        lectureFin = Math.Min(lectureFin, Math.Min(DataSize, wavefile.Length - debutDatas)) And &HFFFFFFFC
        If lectureFin <= lectureDebut Then Exit Sub
        Dim longueur As Integer = lectureFin - lectureDebut
        playStream = New MemoryStream
        Dim w As New BinaryWriter(playStream)
        w.Write(ChunkID)
        w.Write(36 + longueur)
        w.Write(rifftype)
        w.Write(fmtID)
        w.Write(16)
        w.Write(CShort(fmtcode))
        w.Write(CShort(channels))
        w.Write(samplerate)
        w.Write(fmtAvgBPS)
        w.Write(CShort(fmtblockalign))
        w.Write(CShort(bitdepth))
        w.Write(DataID)
        w.Write(longueur)
        w.Write(wavefile, debutDatas + lectureDebut, longueur)
        playStream.Position = 0
        player = New System.Media.SoundPlayer(playStream)
        player.Tag = "play"
        player.Play()
        heureDepart = Date.Now
        BT_play.Tag = "Play"
        BT_play.Text = playAudioOFF
        Timer_marqueur.Start()
    End Sub

    Public Sub lecture_off()
        Timer_marqueur.Stop()
        If player IsNot Nothing Then
            player.Stop()
            player.Tag = "stop"
        End If
        BT_play.Tag = "Stop"
        BT_play.Text = playAudioON
    End Sub

    ''' <summary>
    ''' Moves the cursor with the sound being played, and keeps OffsetCurseurVideo at its time so
    ''' that the X and W keys mark subtitles there, as during a video.
    ''' </summary>
    Private Sub Timer_marqueur_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_marqueur.Tick
        Dim ecoule As Double = (Date.Now - heureDepart).TotalMilliseconds
        If ecoule >= (lectureFin - lectureDebut) / fmtAvgBPS * 1000 Then
            lecture_off()
            Exit Sub
        End If
        supprime_curseur_audio(oldPosition)
        oldPosition = CInt((lectureDebut - EchDebFen) / fmtAvgBPS * 1000 * VitesseMarque + ecoule * VitesseMarque)
        OffsetCurseurVideo = oldPosition * niv_zoom
        Dessine_curseur_audio(oldPosition, True)
    End Sub

End Class
