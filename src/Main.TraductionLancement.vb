Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Brings this window to the front; without user32 (Mono) it stays where it is and the work
    ''' goes on.
    ''' </summary>
    Private Sub premier_plan()
        Try
            SetForegroundWindow(Me.Handle)
            SetActiveWindow(Me.Handle)
        Catch ex As Exception
        End Try
    End Sub

    ' -------------------- vidéo --------------------

    Private Sub BT_playVideo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_playVideo.Click
        borneDebut = True
        play_video()
    End Sub

    Private Sub BT_recaller_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_recaller.Click
        recalle_video()
    End Sub

    Private Sub ChB_MontreVideo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AfficheVideo = ChB_MontreVideo.Checked
        MontreCacheFV()
        dessin_redraw = True
        dessin_globale()
        DrawAudio()
        PB_Draw.Refresh()
        sauve_config()
    End Sub

    ' -------------------- traduction --------------------

    ''' <summary>
    ''' One entry per window of a running program, "program,handle,title", the fields the callers
    ''' split on commas; filtre, when given, must stand in the title.
    ''' </summary>
    Private Sub getWindowList(ByVal liste As ArrayList, ByVal filtre As String)
        For Each p As Process In Process.GetProcesses()
            Try
                If p.MainWindowHandle <> IntPtr.Zero AndAlso p.MainWindowTitle.Contains(filtre) Then
                    liste.Add(p.ProcessName & "," & p.MainWindowHandle.ToString & "," & p.MainWindowTitle)
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

    Private Function recup_clipboard() As String
        Return Clipboard.GetText()
    End Function

    ''' <summary>
    ''' The clipboard's text. The clipboard belongs to the form's thread, so a sequence thread reads
    ''' it through Invoke.
    ''' </summary>
    Private Function recup_pressePapier() As String
        If InvokeRequired Then Return CStr(Invoke(recup_clipboardD))
        Return recup_clipboard()
    End Function

    ''' <summary>
    ''' Types a key chord in the window in front, keys pressed in order and released in reverse.
    ''' </summary>
    Private Sub envoi_touches(ByVal ParamArray touches() As Keys)
        For Each t As Keys In touches
            keybd_event(CByte(t), 0, KEYEVENTF_KEYDOWN, 0)
        Next
        For i As Integer = touches.Length - 1 To 0 Step -1
            keybd_event(CByte(touches(i)), 0, KEYEVENTF_KEYUP, 0)
        Next
        If tempoBaseBing > 1 Then Threading.Thread.Sleep(tempoBaseBing)
    End Sub

    Private Sub controlA()
        envoi_touches(Keys.ControlKey, Keys.A)
    End Sub

    Private Sub controlC()
        envoi_touches(Keys.ControlKey, Keys.C)
    End Sub

    Private Sub controlV()
        envoi_touches(Keys.ControlKey, Keys.V)
    End Sub

    Private Sub ToucheSuppr()
        envoi_touches(Keys.Delete)
    End Sub

    Private Sub ToucheTAB()
        envoi_touches(Keys.Tab)
    End Sub

    Private Sub ToucheShiftTAB()
        envoi_touches(Keys.ShiftKey, Keys.Tab)
    End Sub

    Private Sub ToucheEntree()
        envoi_touches(Keys.Return)
    End Sub

    ''' <summary>
    ''' Reads the sequence of the chosen translator window, Datas\Sequences\[sequenceTrad].txt.
    ''' </summary>
    Private Function charge_sequence() As Boolean
        Dim fichier As String = rep_application & "\Datas\Sequences\" & sequenceTrad & ".txt"
        If sequenceTrad = "" OrElse Not File.Exists(fichier) Then
            TB_log.AppendText("Séquence de traduction absente: " & fichier & vbCrLf)
            Return False
        End If
        seq = File.ReadAllLines(fichier)
        Return True
    End Function

    ''' <summary>
    ''' A subtitle as it is sent: its lines on one line, italics as (i) and (/i), which
    ''' Timer_clipboard_Tick turns back into tags.
    ''' </summary>
    Private Function texte_a_traduire(ByVal texte As String) As String
        Return texte.Replace("|", " ").Replace("<i>", "(i)").Replace("</i>", "(/i)")
    End Function

    ''' <summary>
    ''' The subtitles of lignesTrad as one text, cut as the split of Timer_clipboard_Tick expects it:
    ''' a line each for "LV seules", on one line separated by the mask for the symbol and manual
    ''' algorithms, plain spaces for "Ponc + manu".
    ''' </summary>
    Private Function texte_regroupe() As String
        Dim separateur As String = masque
        If ss_typeTrad = 0 Then separateur = vbCrLf
        If ss_typeTrad = 4 Then separateur = " "
        Dim textes As New List(Of String)
        For Each ligne As Integer In lignesTrad
            Dim texte As String = DGV_textes.Rows(ligne).Cells(Col_ref.Name).Value
            textes.Add(If(ss_typeTrad = 0, texte.Replace("<i>", "(i)").Replace("</i>", "(/i)"), texte_a_traduire(texte)))
        Next
        Return String.Join(separateur, textes)
    End Function

    ''' <summary>
    ''' Translates the reference subtitles selected: "insert" adds the translations as subtitles to
    ''' resynchronise, "translate" replaces the reference texts, both one line after the other
    ''' through Timer_traduction; "concatenate" sends them as one text, cut again in DecoupeSub.
    ''' </summary>
    Private Sub CTM_pb_insert_st_traduit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTM_pb_insert_st_traduit.Click, CTM_pb_traduit_st_ref.Click, CTM_pb_insert_regroup_st.Click
        lignesTrad.Clear()
        For Each c As DataGridViewCell In DGV_textes.SelectedCells
            If c.ColumnIndex = zref AndAlso CStr(c.Value) <> "" Then lignesTrad.Add(c.RowIndex)
        Next
        lignesTrad.Sort()
        If lignesTrad.Count = 0 OrElse Not charge_sequence() Then Exit Sub
        arretTrad = False
        Select Case sender.Name
            Case CTM_pb_insert_st_traduit.Name
                type_traduction = 0
            Case CTM_pb_traduit_st_ref.Name
                type_traduction = 1
            Case CTM_pb_insert_regroup_st.Name
                type_traduction = 3
                lance_sequence(texte_regroupe(), lignesTrad(0), "")
                Exit Sub
        End Select
        nbTraductions = 0
        traduction = True
        Timer_traduction.Start()
    End Sub

    ''' <summary>
    ''' Sends the selected subtitle to the Reverso Context window; what comes back in the clipboard
    ''' replaces the reference text of its line.
    ''' </summary>
    Private Sub CTM_pb_traduit_context_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTM_pb_traduit_context.Click
        If DGV_textes.SelectedCells.Count <> 1 OrElse CStr(DGV_textes.SelectedCells(0).Value) = "" Then Exit Sub
        type_traduction = 1
        lance_sequence(texte_a_traduire(DGV_textes.SelectedCells(0).Value), DGV_textes.SelectedCells(0).RowIndex, "contexte")
    End Sub

    ''' <summary>
    ''' Sends the next line once the previous translation is in the grid (traduction back to True),
    ''' until all are done or Escape (arretTrad) stops the run.
    ''' </summary>
    Private Sub Timer_traduction_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_traduction.Tick
        If Not traduction Then Exit Sub
        If arretTrad OrElse nbTraductions >= lignesTrad.Count Then
            Timer_traduction.Stop()
            Exit Sub
        End If
        Dim ligne As Integer = lignesTrad(nbTraductions)
        nbTraductions += 1
        lance_sequence(texte_a_traduire(DGV_textes.Rows(ligne).Cells(Col_ref.Name).Value), ligne, "")
    End Sub

    ''' <summary>
    ''' Puts the text in the clipboard and runs the sequence on its own thread; Timer_clipboard,
    ''' started at its end, takes the translation for the line given.
    ''' </summary>
    Private Sub lance_sequence(ByVal texte As String, ByVal ligne As Integer, ByVal mode As String)
        traduction = False
        Timer_clipboard.Tag = ligne
        TB_log.AppendText("Texte envoyé: " & texte & vbCrLf)
        Clipboard.SetText(texte)
        _sequence = New Threading.Thread(AddressOf execute_sequence)
        _sequence.Start(mode)
    End Sub

    ''' <summary>
    ''' The test of EditSeq: the sequence being edited runs on the test text, and what the
    ''' translator put in the clipboard is shown in the log.
    ''' </summary>
    Public Sub lance_test_sequence(ByVal texte As String)
        seq = (From r As DataGridViewRow In EditSeq.DGV.Rows Select CStr(r.Cells(0).Value) & "").ToArray()
        Clipboard.SetText(texte)
        _sequence_test = New Threading.Thread(AddressOf execute_sequence)
        _sequence_test.Start("test")
    End Sub

    Private Sub execute_sequence(ByVal mode As Object)
        Try
            If mode = "contexte" Then
                sequence_reverso()
            Else
                sequence_bing()
                If mode = "test" Then Invoke(aff_messD, "Texte traduit: " & recup_pressePapier()) Else Invoke(Lance_timer_clipboardD)
            End If
        Catch ex As Exception
            ' Without the translator window (or its keys) the run stops here.
            arretTrad = True
            traduction = True
            Invoke(aff_messD, ex.Message)
        End Try
    End Sub

End Class
