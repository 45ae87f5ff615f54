' Handles starting a new project, pulling mono audio out of a video with ffmpeg, loading the
' resulting waveform, guessing a text file's encoding, and global hotkeys used while media plays.
' Extraction runs asynchronously: MN_extract_wav_Click starts ffmpeg, OutputHandler marshals each
' output line to maj_extraction on the UI thread to drive the progress bar, and mprocess_Exited
' invokes integre_forme_onde to load the bytes and redraw. The fields fichierVideo, fichierAudio
' and duration carry state between these steps. The mprocess field holds the ffmpeg process here,
' and the hotkey handler also uses it as the video player process that it focuses and kills.
Imports System.Runtime.InteropServices
Imports System.Xml
Imports System.Xml.Serialization
Imports WindowsHookLib
Imports System.Threading
Imports System.IO
Imports System.Text

Partial Public Class Main
    Inherits System.Windows.Forms.Form



    Private Sub MN_new_Click(sender As Object, e As EventArgs) Handles MN_new.Click
        ' Confirmation is asked only when Pt_undo is above zero; No is the default button, so
        ' pressing Enter keeps the current work.
        If Pt_undo > 0 Then
            Dim rep As DialogResult = MessageBox.Show("Abandonner le travail en cours ?", "Confirmez", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If rep = DialogResult.No Then Exit Sub
        End If
        ' Collects wave files in Projets whose name contains "New" and that have no .xml beside
        ' them, treating them as temporary projects that were never saved.
        Dim ondesAbandonnees As New List(Of String)
        For Each fichier In Directory.GetFiles(rep_application & "\Projets")
            If Path.GetExtension(fichier) = ".wav" Then
                Dim nomFichier As String = Path.GetFileNameWithoutExtension(fichier)
                Dim rep As String = Path.GetDirectoryName(fichier)
                If nomFichier.Contains("New") Then
                    If Not File.Exists(rep & "\" & nomFichier & ".xml") Then
                        ondesAbandonnees.Add(fichier)
                    End If
                End If
            End If
        Next
        For pt = 0 To ondesAbandonnees.Count - 1
            If Path.GetDirectoryName(ondesAbandonnees(pt)) = Path.Combine(rep_application, "Projets") Then
                File.Delete(ondesAbandonnees(pt))
            End If
        Next

        ' Picks the first name from New0 to New10 that no file in Projets uses, whatever the
        ' extension. For example, if New0.wav exists, New0 is rejected and New1 is tried. If all
        ' eleven names are taken, the loop leaves at nv = 11 with ok still False, and nothing
        ' below is reset.
        Dim nv As Integer = -1
        Dim nom As String = "New"
        Dim newnom As String = ""
        Dim ok As Boolean = True
        Do
            nv += 1
            If nv > 10 Then Exit Do
            newnom = nom & nv.ToString
            ok = True
            For Each fichier In Directory.GetFiles(rep_application & "\Projets")
                If Path.GetFileNameWithoutExtension(fichier) = newnom Then
                    ok = False
                    Exit For
                End If
            Next
        Loop Until ok

        If ok Then
            nom_ref = ""
            nom_resync = ""
            nom_sauv = ""
            nom_projet = ""
            nom_temp_projet = newnom
            fichierVideo = ""
            nomFile = ""
            wavefile = Nothing
            blancs.Clear()
            undo.Clear()
            ' -1 marks an empty undo history, so the next click on New skips the confirmation.
            Pt_undo = -1
            file_ref_ok = True
            file_txt_ok = True
            DGV_textes.Rows.Clear()
            ' Finds the zoom entry matching the combo text and takes the duration at the same
            ' index in durees_zoom; niv_zoom is that duration divided by the graph width, giving
            ' time per pixel.
            For ver = 0 To CB_zoomH.Items.Count - 1
                If CB_zoomH.Text = CB_zoomH.Items(ver) Then
                    grapheTime = durees_zoom(ver)
                    niv_zoom = grapheTime / grapheW
                    bord_droit = grapheStart + grapheTime
                    Exit For
                End If
            Next
            grapheStart = 0
            ' The view restarts at 0, and the right edge is the picture width times the time per
            ' pixel, for example 1000 px × 20 = 20000.
            bord_droit = PB_Draw.Width * niv_zoom
            Trb_pb.Value = 0
            dessin_globale()
            Me.Text = "Resynchro : " & nom_temp_projet
        End If
    End Sub

    '----Extract audio from video ---------------------------------------------------

    Private Sub MN_extract_wav_Click(sender As Object, e As EventArgs) Handles MN_extract_wav.Click
        With OFD
            .Title = "Sélectionner la vidéo dont on veut l'audio"
            .FileName = ""
            .Filter = "Video | *.mkv;*.mp4; | Tous fichiers |*.*;"
            If rep_video <> "" Then .InitialDirectory = rep_video Else .InitialDirectory = rep_application
        End With

        ' A dialog is shown only when no video is associated yet; otherwise the video chosen
        ' earlier, for example through MN_load_associe_Click, is reused.
        If fichierVideo = "" Then
            If OFD.ShowDialog = DialogResult.OK Then
                If OFD.FileName <> "" Then
                    rep_video = Path.GetDirectoryName(OFD.FileName)
                    fichierVideo = OFD.FileName
                End If
            End If
        End If
        If fichierVideo = "" Then Exit Sub


        ' The wave file is named after the project, or after the temporary New name while the
        ' project is unsaved, and goes into Projets.
        Dim nom As String = nom_projet & ".wav"
        If nom_projet = "" Then nom = nom_temp_projet & ".wav"
        fichierAudio = rep_application & "\Projets\" & nom
        TB_log.AppendText("destination: " & fichierAudio & vbCrLf)
        ' ffmpeg is asked for 16-bit little-endian PCM, one channel, 22050 Hz; both paths are
        ' quoted so spaces survive.
        Dim argum As String = "-i " & Chr(34) & fichierVideo & Chr(34) &
              " -acodec pcm_s16le -ac 1 -ar 22050 " & Chr(34) & fichierAudio & Chr(34)

        eventHandled = New TaskCompletionSource(Of Boolean)
        ' The previous process is disposed only if it has already exited.
        If mprocess IsNot Nothing AndAlso mprocess.HasExited Then mprocess.Dispose()
        mprocess = New Process
        mprocess.StartInfo.FileName = rep_application & "\ffmpeg.exe"
        mprocess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        mprocess.StartInfo.Arguments = argum
        mprocess.StartInfo.RedirectStandardOutput = True
        mprocess.StartInfo.RedirectStandardError = True
        mprocess.StartInfo.UseShellExecute = False
        mprocess.StartInfo.CreateNoWindow = True
        mprocess.EnableRaisingEvents = True
        ' Deleting the old output first means the File.Exists check in integre_forme_onde reflects
        ' only this run.
        If File.Exists(fichierAudio) Then File.Delete(fichierAudio)

        ' Standard output and error share one handler; ffmpeg writes its banner and progress lines
        ' to standard error.
        AddHandler mprocess.OutputDataReceived, AddressOf OutputHandler
        AddHandler mprocess.ErrorDataReceived, AddressOf OutputHandler
        AddHandler mprocess.Exited, AddressOf mprocess_Exited

        PB_extraction.Visible = True
        mprocess.Start()
        ' Asynchronous reading can start only after Start, and the handlers are attached before it
        ' so no line is missed.
        mprocess.BeginOutputReadLine()
        mprocess.BeginErrorReadLine()

    End Sub

    Private Sub MN_load_associe_Click(sender As Object, e As EventArgs) Handles MN_load_associe.Click
        With OFD
            .Title = "Sélectionner la vidéo à associer au sous-titre"
            .FileName = ""
            .Filter = "Video | *.mkv;*.mp4; | Tous fichiers |*.*;"
            If rep_video <> "" Then .InitialDirectory = rep_video Else .InitialDirectory = rep_application
        End With

        If OFD.ShowDialog = DialogResult.OK Then
            If OFD.FileName <> "" Then
                rep_video = Path.GetDirectoryName(OFD.FileName)
                fichierVideo = OFD.FileName
                determine_maxs()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Runs on the UI thread through Invoke from mprocess_Exited. The previous buffer is released
    ''' and collected before the whole wave file is read into memory. If no output file exists, only
    ''' the progress bar is hidden and the configuration is saved.
    ''' </summary>
    Private Sub integre_forme_onde()
        If File.Exists(fichierAudio) Then
            nomFile = fichierAudio
            wavefile = Nothing
            GC.Collect()
            wavefile = IO.File.ReadAllBytes(nomFile)
            GC.Collect()
            analyse_fichier_audio()
            DrawAudio()
        End If
        PB_extraction.Visible = False
        PB_extraction.Value = 0
        sauve_config()
    End Sub

    ''' <summary>
    ''' Called on a background thread for each line; the final null line that ends the stream is
    ''' ignored. When called off the UI thread, the line goes through the Dmaj_extraction delegate.
    ''' </summary>
    Sub OutputHandler(ByVal sendingProcess As Object, ByVal outLine As DataReceivedEventArgs)
        If Not String.IsNullOrEmpty(outLine.Data) Then
            If InvokeRequired Then
                Invoke(Dmaj_extraction, outLine.Data)
            Else
                maj_extraction(outLine.Data)
            End If
        End If
    End Sub

    Public Sub maj_extraction(ByVal texte As String)
        ' Takes eight characters starting two after the first colon. For example, "  Duration:
        ' 00:42:10.52, ..." yields "00:42:10", which is 2530 seconds.
        If texte.Contains("Duration") Then
            Dim dur As String() = texte.Substring(texte.IndexOf(":") + 2, 8).Split(":")
            duration = CInt(dur(0)) * 3600 + CInt(dur(1)) * 60 + CInt(dur(2))
        ElseIf texte.Contains("time=") Then
            ' Progress lines carry "time=HH:MM:SS.xx". For example, "time=00:10:00.00" gives 600
            ' s, and with a duration of 2530, p = 100 × 600 / 2530 ≈ 23.7, stored as 24. The
            ' duration comes from an earlier Duration line.
            Dim t = texte.Substring(texte.IndexOf("me=") + 3, 8).Split(":")
            Dim tt As Integer = CInt(t(0)) * 3600 + CInt(t(1)) * 60 + CInt(t(2))
            Dim p As Integer = 100 * tt / duration
            ' Errors from values the progress bar rejects are swallowed.
            Try
                PB_extraction.Value = p
                PB_extraction.Refresh()
            Catch ex As Exception

            End Try
        Else
            ' Any line that is neither a duration nor a progress line is copied to the log.
            TB_log.AppendText(texte & vbCrLf)
        End If

    End Sub

    ''' <summary>
    ''' Exited is raised off the UI thread, so loading the waveform is marshalled back with Invoke.
    ''' </summary>
    Private Sub mprocess_Exited(sender As Object, e As EventArgs)
        Invoke(DintegreFormeOnde)
    End Sub

    ''' <summary>
    ''' The ANSI code page, which Encoding.Default gives on Windows and not under Mono (UTF-8 there).
    ''' </summary>
    Private Function codage_ANSI() As Encoding
        Return Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage)
    End Function

    ''' <summary>
    ''' Looks first at the first four bytes for a byte order mark. The UTF-32 LE test (FF FE 00 00)
    ''' must come before UTF-16 LE (FF FE), or UTF-32 files would be taken as UTF-16. Without a
    ''' mark, the bytes are checked for valid UTF-8 sequences; the first malformed one selects the
    ''' ANSI code page, and plain ASCII counts as UTF-8 without BOM.
    ''' </summary>
    Private Function determine_type_codage(ByVal chemin As String) As Encoding

        Dim stream As New FileStream(chemin, FileMode.Open, FileAccess.Read, FileShare.Read)
        Dim type As String = ""
        Dim codage As Encoding
        If stream.CanSeek Then
            Dim bom(3) As Byte
            stream.Read(bom, 0, 4)
            Dim taille As Integer = CInt(stream.Length)
            If bom(0) = &HEF AndAlso bom(1) = &HBB AndAlso bom(2) = &HBF Then
                codage = Encoding.UTF8
                type = "UTF8 avec BOM"
            ElseIf bom(0) = &HFF AndAlso bom(1) = &HFE AndAlso bom(2) = &H0 AndAlso bom(3) = &H0 Then   ' UTF-32, little-endian
                codage = Encoding.UTF32
                type = "UTF32 LE"
            ElseIf bom(0) = &H0 AndAlso bom(1) = &H0 AndAlso bom(2) = &HFE AndAlso bom(3) = &HFF Then   ' UTF-32, big-endian
                codage = New UTF32Encoding(True, True)
                type = "UTF32 BE"
            ElseIf bom(0) = &HFF AndAlso bom(1) = &HFE Then
                codage = Encoding.Unicode
                type = "UTF16 LE"
            ElseIf (bom(0) = &HFE AndAlso bom(1) = &HFF) Then   ' UTF-16, big-endian 
                codage = Encoding.BigEndianUnicode
                type = "UTF16 BE"
            Else        ' pas de marqueur en tête
                ' The buffer is sized to the whole file length, but the stream is already past the
                ' four bytes read for the mark.
                Dim textBuffer(taille - 1) As Byte
                stream.Read(textBuffer, 0, taille)
                Dim x As Integer = 0
                Dim iUTF8 As Boolean = True
                ' Stops four bytes before the end so that x + 3 stays in range. For example, C3 A9
                ' passes because C3 And E0 = C0 and A9 And C0 = 80. A lone E9 followed by 20
                ' fails: E9 And F0 = E0 announces three bytes, but 20 And C0 = 00, so the file is
                ' treated as ANSI.
                While x < taille - 4
                    If (textBuffer(x) And &HE0) = &HC0 Then  ' 2 octets
                        If (textBuffer(x + 1) And &HC0) <> &H80 Then
                            iUTF8 = False
                            Exit While
                        Else
                            x += 1
                        End If
                    ElseIf (textBuffer(x) And &HF0) = &HE0 Then ' 3 octets
                        If (textBuffer(x + 1) And &HC0) <> &H80 Or (textBuffer(x + 2) And &HC0) <> &H80 Then
                            iUTF8 = False
                            Exit While
                        Else
                            x += 2
                        End If
                    ElseIf (textBuffer(x) And &HF8) = &HF0 Then ' 4 octets
                        If (textBuffer(x + 1) And &HC0) <> &H80 Or (textBuffer(x + 2) And &HC0) <> &H80 Or (textBuffer(x + 3) And &HC0) <> &H80 Then
                            iUTF8 = False
                            Exit While
                        Else
                            x += 3
                        End If
                    End If
                    ' Bytes that are not lead bytes, such as ASCII or stray continuation bytes,
                    ' are simply stepped over.
                    x += 1
                End While
                If iUTF8 Then
                    codage = Encoding.UTF8
                    type = "UTF8 sans BOM"
                Else
                    codage = codage_ANSI()
                    type = "ANSI"
                End If

            End If
        Else
            ' A non-seekable stream defaults to UTF-8 and leaves the logged type empty.
            codage = Encoding.UTF8
        End If
        stream.Close()
        TB_log.AppendText("Encodage fichier chargé: " & type & vbCrLf)
        Return codage

    End Function


    ''' <summary>
    ''' Receives keys from the global hook; nothing is handled while laissePasser is set.
    ''' </summary>
    Private Sub KeybHook_KeyDown(sender As Object, e As WindowsHookLib.KeyboardEventArgs) Handles KeybHook.KeyDown
        If Not laissePasser Then
            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.X
                    ' Active during video playback or when the play button is tagged "Play". The
                    ' first press stores a start bound; the second stores the end bound, inserts a
                    ' subtitle and waits for a new start. Both bounds lie 1.2 pixels' worth of
                    ' time before the cursor; with niv_zoom = 50 that is 60 units.
                    If LectureVideo = True Or BT_play.Tag = "Play" Then
                        e.SuppressKeyPress = True
                        Dim decalage As Integer = 1.2 * niv_zoom
                        Dim pos2 As Integer
                        If borneDebut Then
                            borneDep = grapheStart + OffsetCurseurVideo - decalage
                            borneDebut = False
                            pos2 = (borneDep - grapheStart) / niv_zoom
                            Dessine_curseur_audio(pos2, False)
                        Else
                            borneFin = grapheStart + OffsetCurseurVideo - decalage
                            Dim buf As New List(Of String)
                            ' The line has the form "start][end][" with empty text. Undo is
                            ' memorised only if buf still holds entries after insert_sous_titres.
                            buf.Add(borneDep.ToString & "][" & borneFin.ToString & "][")
                            insert_sous_titres(buf)
                            If buf.Count > 0 Then memorise_undo()
                            dessin_redraw = True
                            dessin_globale()
                            DrawAudio()
                            borneDebut = True
                        End If
                    End If
                ' Works like X, but the end bound becomes the next start and borneDebut stays
                ' False. Each further press therefore closes another subtitle that begins where
                ' the previous one ended.
                Case System.Windows.Forms.Keys.W
                    If LectureVideo = True Or BT_play.Tag = "Play" Then
                        Dim decalage As Integer = 1.2 * niv_zoom
                        Dim pos2 As Integer
                        e.SuppressKeyPress = True
                        If borneDebut Then
                            borneDep = grapheStart + OffsetCurseurVideo - decalage
                            borneDebut = False
                            pos2 = (borneDep - grapheStart) / niv_zoom
                            Dessine_curseur_audio(pos2, False)
                        Else
                            borneFin = grapheStart + OffsetCurseurVideo - decalage
                            Dim pos As Integer = (borneFin - grapheStart) / niv_zoom
                            Dim buf As New List(Of String)
                            buf.Add(borneDep.ToString & "][" & borneFin.ToString & "][")

                            borneDep = borneFin
                            insert_sous_titres(buf)
                            If buf.Count > 0 Then memorise_undo()
                            dessin_redraw = True
                            dessin_globale()
                            DrawAudio()
                            Dessine_curseur_audio(pos, False)
                        End If
                    End If
                Case System.Windows.Forms.Keys.Escape
                    e.SuppressKeyPress = True
                    arretTrad = True
                Case System.Windows.Forms.Keys.V
                    If LectureVideo Then
                        e.SuppressKeyPress = True
                        play_video()
                    End If
                Case System.Windows.Forms.Keys.Delete
                    If LectureVideo Then
                        e.SuppressKeyPress = True
                        suppression_ligne()
                    End If
                Case System.Windows.Forms.Keys.R
                    If LectureVideo Then
                        e.SuppressKeyPress = True
                        recalle_video()   'repositionne la vidéo par rapport au sous-titre sélectionné
                    End If
                ' These keys are not suppressed. During video playback, the player window is
                ' brought to the front so it receives them.
                Case System.Windows.Forms.Keys.Space, System.Windows.Forms.Keys.PageUp, System.Windows.Forms.Keys.PageDown,
                        System.Windows.Forms.Keys.Left, System.Windows.Forms.Keys.Up, System.Windows.Forms.Keys.Right,
                        System.Windows.Forms.Keys.Down, System.Windows.Forms.Keys.F, System.Windows.Forms.Keys.M,
                        System.Windows.Forms.Keys.S, System.Windows.Forms.Keys.Multiply, System.Windows.Forms.Keys.Divide,
                        System.Windows.Forms.Keys.VolumeDown, System.Windows.Forms.Keys.VolumeUp
                    Try
                        If LectureVideo Then Module1.SetForegroundWindow(mprocess.MainWindowHandle) : Module1.SetActiveWindow(mprocess.MainWindowHandle)
                    Catch ex As Exception
                        ' Without user32 (Mono) the player is not brought to the front.
                    End Try
                ' Swaps between the reference and synchronised subtitle options. If a player is
                ' running, it unhooks the keyboard, kills the player, and moves the audio cursor
                ' to mDownX. After a 500 ms pause it restarts playback and installs a new hook.
                ' stopVparSplitter is raised for the duration of the kill.
                Case System.Windows.Forms.Keys.T
                    If LectureVideo Then
                        premier_plan()
                        e.SuppressKeyPress = True : If MN_cf_videoSub_ref.Checked Then MN_cf_videoSub_ref_Click(MN_cf_videoSub_sync, Nothing) Else MN_cf_videoSub_ref_Click(MN_cf_videoSub_ref, Nothing)
                        If IdVideo > 0 Then
                            If KeybHook IsNot Nothing Then
                                If KeybHook.State = HookState.Installed Then
                                    KeybHook.RemoveHook()
                                End If
                            End If
                            stopVparSplitter = True
                            mprocess.Kill()
                            IdVideo = 0
                            LectureVideo = False
                            BT_playVideo.Text = playVideoON
                            BT_playVideo.Tag = 0
                            BT_playVideo.Refresh()
                            supprime_curseur_audio(oldPosition)
                            Dessine_curseur_audio(mDownX, True)
                            offsetStart = mDownX
                            oldPosition = offsetStart
                            OffsetCurseurVideo = LastPosVideo
                            System.Threading.Thread.Sleep(500)
                            stopVparSplitter = False
                            play_video()
                            Try
                                KeybHook = New KeyboardHook()
                                KeybHook.InstallHook()
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                ' During video playback, every other key is swallowed so it does not reach other
                ' windows.
                Case Else
                    If LectureVideo Then e.SuppressKeyPress = True
            End Select
        End If
    End Sub

    '----- structures pour la gestion de la boucle -----------------

End Class
