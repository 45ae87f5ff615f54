' Loads and saves the subtitle data held in the DGV_textes grid, where each row pairs a cue of the
' text to resynchronise with a cue of the reference. SRT files are split into cues by
' analyse_fichier and written back by MN_sauve_fichier_Click, and project files are
' SOAP-serialised string tables whose XML shape is checked before they are deserialised. Loaders
' set dessin_redraw False while they fill the grid and True afterwards, and callers then run
' determine_maxs, dessin_globale and DrawAudio. The rest follows video playback: it moves the
' audio cursor from the player's status text and re-anchors the graph, and a timer decides from
' the foreground window whether the keyboard hook lets keys through.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Xml
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Text
Imports System.Drawing.Text
Imports System.IO.MemoryMappedFiles
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the playback time from a player status line, the number before " A-V: " in seconds,
    ''' and moves the cursor there. Example: "12.5 A-V: 0.001" with grapheStart 10000 gives 12500 -
    ''' 10000 = 2500 ms, and with niv_zoom 50 ms per pixel the cursor goes to pixel 50. Lines
    ''' without the marker, "nan" positions and any exception leave the cursor where it is.
    ''' </summary>
    Public Sub maj_curseur_video(texte As String)
        Try
            If texte.Contains(" A-V: ") Then
                Dim pos = texte.Substring(0, texte.IndexOf(" A-V:"))
                If Not pos.Contains("nan") Then
                    ' The old cursor is erased at oldPosition before that field is overwritten,
                    ' otherwise its image would stay on the graph.
                    supprime_curseur_audio(oldPosition)
                    OffsetCurseurVideo = (Val(pos) * 1000 - grapheStart)
                    LastPosVideo = OffsetCurseurVideo
                    offsetStart = OffsetCurseurVideo / niv_zoom
                    oldPosition = OffsetCurseurVideo / niv_zoom
                    Dessine_curseur_audio(oldPosition, True)


                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub mprocess_Exited2(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Invoke runs DApresStopVideo on the form's thread. Nothing is reset when the stop was
        ' caused by stopVparSplitter.
        If Not stopVparSplitter Then Invoke(DApresStopVideo)
    End Sub

    ''' <summary>
    ''' Returns the playback state and the play button to idle. The audio play button is re-enabled
    ''' only when the waveform checkbox is ticked.
    ''' </summary>
    Private Sub apres_stop_video()
        LectureVideo = False
        IdVideo = 0
        BT_playVideo.Text = playVideoON
        BT_playVideo.Tag = 0
        If ChB_MontreOndes.Checked = True Then
            BT_play.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Moves the visible window so it starts where the video cursor is, folding OffsetCurseurVideo
    ''' into grapheStart. Example: grapheStart 10000 and offset 2500 give 12500, with bord_droit
    ''' 72500 for a 60000 ms window. With duree_max 600000 the slider gets 12500 / 600000 * 999 ≈
    ''' 20.8, which rounds to 21 and is capped at 999.
    ''' </summary>
    Public Sub recalle_video()
        Dim newgraphestart As Integer
        If LectureVideo Then
            grapheStart += OffsetCurseurVideo
            OffsetCurseurVideo = 0
            ' A negative offset cannot move the window before time zero.
            If grapheStart < 0 Then grapheStart = 0
            bord_droit = grapheStart + grapheTime
            newgraphestart = grapheStart / duree_max * 999
            Trb_pb.Value = Math.Min(newgraphestart, 999)
            PB_Draw.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Polls the foreground window so that laissePasser is False only while this form or an ffplay
    ''' process is active. The log and the hook label change only when the foreground handle differs
    ''' from the previous tick's.
    ''' </summary>
    Private Sub Timer_TopPlan_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_TopPlan.Tick
        Dim id As Integer
        Try
            handle_pp = GetForegroundWindow()
        Catch ex As Exception
            ' Without user32 (Mono) the hook sees only this program's keys: they pass while another of
            ' its windows, a dialog say, is the active one.
            laissePasser = Form.ActiveForm IsNot Nothing AndAlso Form.ActiveForm IsNot Me
            Label_hook.Visible = Not laissePasser
            Exit Sub
        End Try
        ' The window handle is turned into a process id so the owning process's name and main
        ' window title can be read.
        GetWindowThreadProcessId(handle_pp, id)
        Dim newP As Process
        newP = Process.GetProcessById(id)
        Dim nom_processus = newP.ProcessName
        Dim titre_fenetre = newP.MainWindowTitle

        If handle_pp <> handle_ant Then
            TB_log.AppendText(vbCrLf + "nom processus: " + nom_processus + vbCrLf)
            TB_log.AppendText("handle fenêtre: " + handle_pp.ToString + vbCrLf)
            TB_log.AppendText("Titre fenêtre: " + titre_fenetre + vbCrLf)

            ' The ffplay player window counts as part of this program, so keys typed there stay
            ' with the hook.
            If handle_pp = Me.Handle Or nom_processus = "ffplay" Then
                laissePasser = False
                Label_hook.Visible = True
            Else
                laissePasser = True
                Label_hook.Visible = False
            End If

        End If

        ' Remembered so the next tick logs only a change of window.
        handle_ant = handle_pp

    End Sub

    ''' <summary>
    ''' Opens a project: a SOAP-serialised 2D string table whose row 0 holds the file names, the
    ''' durations and the blancs list, and whose later rows fill the grid. The view is reset to a
    ''' 60-second window, end pointers and undo history are rebuilt, and a .wav with the same base
    ''' name in the project's folder is loaded if one exists.
    ''' </summary>
    Private Sub MN_charge_projet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MN_charge_projet.Click

        With OFD
            .InitialDirectory = rep_application + "\Projets"
            .Title = "Sélectionner le projet à ouvrir"
            .FileName = ""
            .Filter = "projets | *.xml;| Tous fichiers |*.*;"
        End With
        'Selection fichier projet
        If OFD.ShowDialog() <> DialogResult.OK Then
            Exit Sub
        End If
        If Not IO.File.Exists(OFD.FileName) Then
            Exit Sub
        End If
        ' The XML is checked before the SoapFormatter sees it, so only a plain string array is
        ' ever deserialised.
        If Not projet_contient_tableau_texte(OFD.FileName) Then
            Exit Sub
        End If
        grapheW = PB_Draw.Width
        grapheTime = 60000
        grapheStart = 0
        ' niv_zoom is milliseconds per pixel. Example: 60000 ms over a 1200-pixel graph gives 50.
        niv_zoom = grapheTime / grapheW
        Trb_pb.Maximum = 999
        bord_droit = grapheTime
        dessin_redraw = False
        nom_projet = Path.GetFileNameWithoutExtension(OFD.FileName)
        Dim tableau(,) As String
        Dim fic As System.IO.Stream = File.OpenRead(OFD.FileName)
        Dim formateur2 As New SoapFormatter
        Try
            tableau = formateur2.Deserialize(fic)
        Finally
            fic.Close()
        End Try
        Dim nbcol As Integer = 12
        ' Row 0 of the table is the header, so the grid gets one row fewer than the table. Each
        ' grid row takes 12 columns from table row r + 1.
        Dim nblignes As Integer = tableau.GetLength(0) - 1
        DGV_textes.Rows.Clear()
        ' The flag stays True only while the grid is filled from the file.
        inhib_cellValueChange = True
        For r As Integer = 0 To nblignes - 1
            DGV_textes.Rows.Add()
            For c As Integer = 0 To nbcol - 1

                DGV_textes.Rows(r).Cells(c).Value = tableau(r + 1, c)
            Next
        Next
        inhib_cellValueChange = False

        nom_resync = tableau(0, 0)
        nom_ref = tableau(0, 1)
        fichierVideo = tableau(0, 2)
        duree_max_txt = Val(tableau(0, 3))
        duree_max_ref = Val(tableau(0, 4))
        nom_sauv = tableau(0, 5)
        blancs.Clear()
        ' blancs is stored as integers joined by "|". Example: "3|17|x" gives 3 and 17, and parts
        ' that fail CInt are skipped silently.
        If tableau(0, 6) <> "" Then
            Dim part As String() = tableau(0, 6).Split("|")
            For c As Integer = 0 To part.Length - 1
                Try
                    blancs.Add(CInt(part(c)))
                Catch ex As Exception
                End Try
            Next
        End If
        ' Both end pointers start at the row count and lose one for every row whose number cell is
        ' "-". Such rows are placeholders made when one side has more cues than the other.
        ' Example: 10 rows, 2 of them with "-" in col_ligne, give pointeur_fin_texte 8.
        pointeur_fin_ref = DGV_textes.Rows.Count
        pointeur_fin_texte = DGV_textes.Rows.Count
        For l As Integer = DGV_textes.Rows.Count - 1 To 0 Step -1
            If DGV_textes.Rows(l).Cells(col_ligne.Name).Value = "-" Then
                pointeur_fin_texte -= 1
            End If
            If DGV_textes.Rows(l).Cells(Col_ligne_ref.Name).Value = "-" Then
                pointeur_fin_ref -= 1
            End If
        Next
        grapheStart = 0
        grapheTime = 60000
        ' Uses the niv_zoom set above, so the right edge matches the width actually drawn.
        bord_droit = PB_Draw.Width * niv_zoom
        Trb_pb.Value = 0
        dessin_redraw = True
        determine_maxs()
        Trb_pb.Maximum = 999
        undo.Clear()
        Pt_undo = -1
        file_ref_ok = True
        file_txt_ok = True
        dessin_globale()
        Me.Text = "Resynchro : " & nom_projet
        Dim fp As String = Path.GetDirectoryName(OFD.FileName)
        Dim nom_fichier As String = Path.GetFileNameWithoutExtension(OFD.FileName)
        If IO.File.Exists(fp + "\" + nom_fichier + ".wav") Then
            nomFile = fp + "\" + nom_fichier + ".wav"
            ' The old byte array is released and collected before the new file is read, so two
            ' large buffers are never held at once.
            wavefile = Nothing
            GC.Collect()
            wavefile = System.IO.File.ReadAllBytes(nomFile)
            GC.Collect()
            analyse_fichier_audio()
            DrawAudio()

        End If
        determine_maxs()
        ' The loaded state becomes the first undo entry, after undo was cleared above.
        memorise_undo()
    End Sub

    'Vérifie que le projet SOAP ne contient qu'un tableau de chaînes
    Private Shared Function projet_contient_tableau_texte(chemin As String) As Boolean
        ' Standard namespaces of the SOAP envelope, SOAP encoding and XML Schema instance that
        ' SoapFormatter output uses.
        Const nsEnv As String = "http://schemas.xmlsoap.org/soap/envelope/"
        Const nsEnc As String = "http://schemas.xmlsoap.org/soap/encoding/"
        Const nsXsi As String = "http://www.w3.org/2001/XMLSchema-instance"
        Dim doc As New XmlDocument()
        ' With no resolver and any DOCTYPE refused, no external entity or DTD is fetched while the
        ' document is loaded.
        doc.XmlResolver = Nothing
        doc.Load(chemin)
        If doc.DocumentType IsNot Nothing Then Return False
        Dim racine As XmlElement = doc.DocumentElement
        If racine Is Nothing OrElse racine.LocalName <> "Envelope" OrElse racine.NamespaceURI <> nsEnv Then Return False
        Dim corps As XmlElement = Nothing
        ' The Envelope must hold exactly one element child, the SOAP Body. A Header, a second Body
        ' or any other element makes the check fail.
        For Each n As XmlNode In racine.ChildNodes
            If n.NodeType <> XmlNodeType.Element Then Continue For
            If corps Is Nothing AndAlso n.LocalName = "Body" AndAlso n.NamespaceURI = nsEnv Then
                corps = CType(n, XmlElement)
            Else
                Return False
            End If
        Next
        If corps Is Nothing Then Return False
        Dim premier As Boolean = True
        ' Every element in the Body must be in the SOAP encoding namespace. The first must be the
        ' Array, and any later ones must be separate "string" elements with text only.
        For Each n As XmlNode In corps.ChildNodes
            If n.NodeType <> XmlNodeType.Element Then Continue For
            If n.NamespaceURI <> nsEnc Then Return False
            If premier Then
                If n.LocalName <> "Array" Then Return False
                ' The declared array type must be a string array. Items may omit xsi:type, but if
                ' they carry one it must be xsd:string.
                ' Mono's SoapFormatter declares the same string array as "SOAP-ENC:string[".
                Dim typeTableau As String = CType(n, XmlElement).GetAttribute("arrayType", nsEnc)
                If Not typeTableau.StartsWith("xsd:string[") AndAlso Not typeTableau.StartsWith("SOAP-ENC:string[") Then Return False
                For Each item As XmlNode In n.ChildNodes
                    If item.NodeType <> XmlNodeType.Element Then Continue For
                    Dim typeItem As String = CType(item, XmlElement).GetAttribute("type", nsXsi)
                    If typeItem <> "" AndAlso typeItem <> "xsd:string" Then Return False
                    ' An item with child elements would be a nested object rather than a string,
                    ' so it is refused.
                    For Each sous As XmlNode In item.ChildNodes
                        If sous.NodeType = XmlNodeType.Element Then Return False
                    Next
                Next
                premier = False
            Else
                If n.LocalName <> "string" Then Return False
                For Each sous As XmlNode In n.ChildNodes
                    If sous.NodeType = XmlNodeType.Element Then Return False
                Next
            End If
        Next
        ' False when the Body held no Array at all.
        Return Not premier
    End Function

    ''' <summary>
    ''' Writes the grid's text columns as an SRT file, numbering cues from 1. The proposed name
    ''' falls back from the resync file to the reference file to the video name with ".srt".
    ''' </summary>
    Private Sub MN_sauve_fichier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MN_sauve_fichier.Click

        If DGV_textes.Rows.Count <= 0 Then Exit Sub
        Dim nom_propose As String = Path.GetFileName(nom_resync)
        If nom_propose = "" Then nom_propose = Path.GetFileName(nom_ref)
        If nom_propose = "" Then nom_propose = Path.GetFileNameWithoutExtension(fichierVideo) + ".srt"
        With SFD
            .Title = "Sauvegarder le sous-titre"
            If rep_sauv <> "" Then
                .InitialDirectory = rep_sauv
            Else
                .InitialDirectory = rep_application
            End If
            .FileName = nom_propose
            .Filter = "Sous-titres | *.srt; | Tous fichiers |*.*;"
        End With
        If SFD.ShowDialog() = DialogResult.OK Then
            nom_sauv = SFD.FileName
            ' The comparison is exact, so only a lowercase ".srt" extension is kept as it is.
            If Path.GetExtension(nom_sauv) <> ".srt" Then nom_sauv += ".srt"
            Dim res As Integer = 1
            If IO.File.Exists(nom_sauv) Then

            End If
            If res = 1 Then
                nom_resync = nom_sauv
                rep_sauv = Path.GetDirectoryName(nom_sauv)
                Dim sw As System.IO.StreamWriter = Nothing
                ' The writer's encoding comes from the checked codage menu item.
                ' UTF8Encoding(False) writes UTF-8 without a byte-order mark.
                If MN_codage_UTF8.Checked Then
                    sw = New System.IO.StreamWriter(nom_sauv, False, System.Text.Encoding.UTF8)
                End If
                If MN_codage_UTF8NoB.Checked Then
                    Dim NoBomEncoding As New UTF8Encoding(False)
                    sw = New System.IO.StreamWriter(nom_sauv, False, NoBomEncoding)
                End If
                If MN_codage_unicode.Checked Then
                    sw = New System.IO.StreamWriter(nom_sauv, False, System.Text.Encoding.Unicode)
                End If
                If MN_codage_utf16BE.Checked Then
                    sw = New System.IO.StreamWriter(nom_sauv, False, System.Text.Encoding.BigEndianUnicode)

                End If
                If MN_codage_ANSI.Checked Then
                    sw = New System.IO.StreamWriter(nom_sauv, False, codage_ANSI())
                End If

                Dim nblignes As Integer = 1
                Dim line As String = ""
                For l As Integer = 0 To DGV_textes.Rows.Count - 1
                    'series de controles
                    If DGV_textes.Rows(l).Cells(col_ligne.Name).Value = "-" Then Exit For
                    line = nblignes.ToString
                    sw.WriteLine(line)
                    '1hh:mm:ss.mmm --> 2hh:mm:ss.mmm
                    line = DGV_textes.Rows(l).Cells(Col_debut.Name).Value.ToString().Substring(0, 8) + "," + DGV_textes.Rows(l).Cells(Col_debut.Name).Value.ToString().Substring(9, 3)
                    line += " --> "
                    line += DGV_textes.Rows(l).Cells(Col_fin.Name).Value.ToString().Substring(0, 8) + "," + DGV_textes.Rows(l).Cells(Col_fin.Name).Value.ToString().Substring(9, 3)
                    sw.WriteLine(line)
                    Dim texte_ligne As String = DGV_textes.Rows(l).Cells(Col_texte.Name).Value
                    If Not texte_ligne = "" Then
                        ' "|" separates lines inside one cell. Example: "Hello|World" is written
                        ' as two lines.
                        If texte_ligne.Contains("|") Then
                            Dim part As String() = texte_ligne.Split("|")
                            For i As Integer = 0 To part.Length - 1
                                sw.WriteLine(part(i))
                            Next
                        Else
                            sw.WriteLine(texte_ligne)
                        End If
                    Else
                        sw.WriteLine(texte_ligne)
                    End If
                    ' An SRT cue ends with a blank line.
                    sw.WriteLine()
                    nblignes += 1
                Next
                sw.Close()
                sauve_config()
            End If
        End If
    End Sub

    ''' <summary>
    ''' dest True loads the text to resynchronise, which replaces the whole grid and resets undo.
    ''' False loads the reference into its own columns beside the existing rows. Each dialog
    ''' remembers its own folder and seeds the other side's folder when that one is still empty.
    ''' </summary>
    Private Sub chargement_texte(dest As Boolean)
        'chargement
        If dest Then
            'texte à resynchroniser
            With OFD
                .Title = "Sélectionner le fichier à resynchroniser"
                .FileName = ""
                .Filter = "Sous-titres | *.srt;| Tous fichiers |*.*;"
                If rep_a_sync <> "" Then
                    .InitialDirectory = rep_a_sync
                Else
                    .InitialDirectory = rep_application
                End If
            End With
            If OFD.ShowDialog() <> DialogResult.OK Then Exit Sub
            If OFD.FileName = "" Then Exit Sub
            nom_resync = OFD.FileName
            If Not File.Exists(nom_resync) Then Exit Sub
            dessin_redraw = False
            rep_a_sync = Path.GetDirectoryName(OFD.FileName)
            If rep_ref = "" Then rep_ref = rep_a_sync

            DGV_textes.Rows.Clear()

            ' The reader uses the encoding that determine_type_codage finds for the chosen file.
            enc = determine_type_codage(OFD.FileName)
            Dim sr As New System.IO.StreamReader(nom_resync, enc)
            inhib_cellValueChange = True
            Try
                analyse_fichier(sr, True)
                inhib_cellValueChange = False
            Finally
                sr.Close()
            End Try
            dessin_redraw = True
            file_txt_ok = True
            sauve_config()
            memorise_undo()
        Else
            With OFD
                .Title = "Sélectionner le fichier servant de référence"
                .FileName = ""
                .Filter = "Sous-titres | *.srt;*.ass; | Tous fichiers |*.*;"
                If rep_ref <> "" Then
                    .InitialDirectory = rep_ref
                Else
                    .InitialDirectory = rep_application
                End If
            End With
            'Selection fichier texte de référence
            If OFD.ShowDialog() <> DialogResult.OK Then Exit Sub
            If OFD.FileName = "" Then Exit Sub
            nom_ref = OFD.FileName
            If Not File.Exists(nom_ref) Then Exit Sub
            dessin_redraw = False
            rep_ref = Path.GetDirectoryName(OFD.FileName)
            If rep_a_sync = "" Then rep_a_sync = rep_ref
            enc = determine_type_codage(OFD.FileName)
            Dim sr As New System.IO.StreamReader(nom_ref, enc)
            Try
                analyse_fichier(sr, False)
            Finally
                sr.Close()
            End Try
            dessin_redraw = True
            file_ref_ok = True
            sauve_config()
            memorise_undo()

        End If


    End Sub
    ''' <summary>
    ''' Line-by-line parser: etat 0 is the cue number, 1 the timing line, 2 the first text line, and
    ''' 3 and above extra text lines joined with "|". A blank line resets etat to 0, except right
    ''' after the timing line, so a cue with an empty text line still takes its next line as text.
    ''' </summary>
    Private Sub analyse_fichier_(ByRef sr As StreamReader, dest As Boolean)

        Dim line As String = ""
        Dim etat As Integer = 0
        Dim nblignes As Integer = 0
        'détermination du datagrid de destination
        If dest Then
            Dim dest_lignes As String = Col_texte.Name
            'Remise à zéro dans le cas d'un sous-titre déjà chargé
            pointeur_fin_texte = 0
            undo.Clear()
            Pt_undo = -1

            Dim dur_max As New TimeSpan(0, 0, 0, 0, 0)
            Do While sr.Peek <> -1
                line = sr.ReadLine
                If line = "" Then
                    If etat <> 2 Then
                        etat = 0
                    End If
                Else
                    Select Case etat
                        Case 0 'creation ligne
                            DGV_textes.Rows.Add()
                            pointeur_fin_texte += 1
                            nblignes = DGV_textes.Rows.Count - 1
                            DGV_textes.Rows(nblignes).Cells(col_ligne.Name).Value = line
                            DGV_textes.Rows(nblignes).Cells(Col_ligne_ref.Name).Value = line
                        Case 1 'lecture timing start stop
                            ' Timing lines use fixed offsets. In "00:01:02,345 --> 00:01:04,000",
                            ' characters 0-7 and 9-11 give the start and characters 17-24 and 26
                            ' onward give the end. The TimeSpan of hours, minutes, seconds and
                            ' milliseconds gives 62345 ms for the start.
                            Dim deb As String = line.Substring(0, 8) + "." + line.Substring(9, 3)
                            Dim fin As String = line.Substring(17, 8) + "." + line.Substring(26)
                            DGV_textes.Rows(nblignes).Cells(Col_debut.Name).Value = deb
                            Dim debutsyncp As New TimeSpan(0, Val(deb.Substring(0, 2)), Val(deb.Substring(3, 2)), Val(deb.Substring(6, 2)), Val(deb.Substring(9)))
                            DGV_textes.Rows(nblignes).Cells(Col_txt_start.Name).Value = debutsyncp.TotalMilliseconds.ToString
                            DGV_textes.Rows(nblignes).Cells(Col_fin.Name).Value = fin
                            Dim finsyncp As New TimeSpan(0, Val(fin.Substring(0, 2)), Val(fin.Substring(3, 2)), Val(fin.Substring(6, 2)), Val(fin.Substring(9)))
                            ' The text side keeps the largest end time seen. The reference side
                            ' keeps the last cue's end.
                            If finsyncp > dur_max Then dur_max = finsyncp
                            DGV_textes.Rows(nblignes).Cells(Col_txt_stop.Name).Value = finsyncp.TotalMilliseconds.ToString
                            duree_max_txt = dur_max.TotalMilliseconds
                        Case 2 'phrase
                            DGV_textes.Rows(nblignes).Cells(Col_texte.Name).Value = line
                        Case Else 'phrases suivante
                            DGV_textes.Rows(nblignes).Cells(Col_texte.Name).Value = DGV_textes.Rows(nblignes).Cells(Col_texte.Name).Value + "|" + line
                    End Select
                    etat += 1
                End If
            Loop
        Else
            Dim dest_lignes As String
            dest_lignes = Col_ref.Name
            Dim row As Integer = -1
            pointeur_fin_ref = 0
            Do While sr.Peek <> -1
                line = sr.ReadLine
                If line = "" Then
                    etat = 0
                Else
                    Select Case etat
                        Case 0 'numéro de ligne
                            row += 1
                            pointeur_fin_ref = row
                            ' A reference cue beyond the grid's rows gets a new row marked "-" in
                            ' the text number column.
                            If DGV_textes.Rows.Count = row Then
                                DGV_textes.Rows.Add()
                                DGV_textes.Rows(row).Cells(col_ligne.Name).Value = "-"
                            End If
                            DGV_textes.Rows(row).Cells(Col_ligne_ref.Name).Value = line
                        Case 1 'lecture timing start stop
                            Dim deb As String = line.Substring(0, 8) + "." + line.Substring(9, 3)
                            Dim fin As String = line.Substring(17, 8) + "." + line.Substring(26)
                            Dim debutsyncp As New TimeSpan(0, Val(deb.Substring(0, 2)), Val(deb.Substring(3, 2)), Val(deb.Substring(6, 2)), Val(deb.Substring(9)))
                            Dim finsyncp As New TimeSpan(0, Val(fin.Substring(0, 2)), Val(fin.Substring(3, 2)), Val(fin.Substring(6, 2)), Val(fin.Substring(9)))
                            DGV_textes.Rows(row).Cells(col_deb_ref.Name).Value = deb
                            DGV_textes.Rows(row).Cells(col_ref_start.Name).Value = debutsyncp.TotalMilliseconds.ToString
                            DGV_textes.Rows(row).Cells(col_fin_ref.Name).Value = fin
                            DGV_textes.Rows(row).Cells(col_ref_stop.Name).Value = finsyncp.TotalMilliseconds.ToString
                            duree_max_ref = finsyncp.TotalMilliseconds
                        Case 2 'phrase
                            DGV_textes.Rows(row).Cells(Col_ref.Name).Value = line
                        Case Else 'phrase suivante
                            DGV_textes.Rows(row).Cells(Col_ref.Name).Value = DGV_textes.Rows(row).Cells(Col_ref.Name).Value + "|" + line
                    End Select
                    etat += 1
                End If
            Loop
        End If

    End Sub

    ''' <summary>
    ''' Reads the whole file first, then finds cues by their timing lines, taken as any line with
    ''' both ":" and "--&gt;". The line just before each timing line is recorded as that cue's
    ''' number line. Cues are renumbered p + 1 rather than reusing the numbers in the file. Text
    ''' runs from the line after the timing line up to the next cue's number line, minus the blank
    ''' separator, and its lines are joined with "|".
    ''' </summary>
    Private Sub analyse_fichier(ByRef sr As StreamReader, dest As Boolean)

        Dim Linelist As New List(Of String)

        Do While sr.Peek <> -1

            Linelist.Add(sr.ReadLine)

        Loop

        'prepare la liste des numéros de séquence par tests avant chaque temps
        Dim pt_lignes As New List(Of Integer)
        For p As Integer = 0 To Linelist.Count - 1
            ' For lines "1", timing, "Hello", "World", "", "2", timing, pt_lignes becomes 0 and 5.
            If ((Linelist(p).Contains(":") And Linelist(p).Contains("-->"))) Then pt_lignes.Add(p - 1)
        Next

        'dest = cible=Col_Texte, non dest= cible = Col_ref
        If dest Then
            pointeur_fin_texte = 0
            undo.Clear()
            Pt_undo = -1
            Dim dur_max As New TimeSpan(0, 0, 0, 0, 0)
            For p As Integer = 0 To pt_lignes.Count - 1
                Dim cl As Integer = pt_lignes(p)
                DGV_textes.Rows.Add()
                pointeur_fin_texte += 1
                Dim row As Integer = DGV_textes.Rows.Count - 1
                DGV_textes.Rows(row).Cells(col_ligne.Name).Value = (p + 1).ToString
                DGV_textes.Rows(row).Cells(Col_ligne_ref.Name).Value = (p + 1).ToString
                cl += 1
                Dim deb As String = Linelist(cl).Substring(0, 8) + "." + Linelist(cl).Substring(9, 3)
                Dim fin As String = Linelist(cl).Substring(17, 8) + "." + Linelist(cl).Substring(26)
                DGV_textes.Rows(row).Cells(Col_debut.Name).Value = deb
                Dim debutsyncp As New TimeSpan(0, Val(deb.Substring(0, 2)), Val(deb.Substring(3, 2)), Val(deb.Substring(6, 2)), Val(deb.Substring(9)))
                DGV_textes.Rows(row).Cells(Col_txt_start.Name).Value = debutsyncp.TotalMilliseconds.ToString
                DGV_textes.Rows(row).Cells(Col_fin.Name).Value = fin
                Dim finsyncp As New TimeSpan(0, Val(fin.Substring(0, 2)), Val(fin.Substring(3, 2)), Val(fin.Substring(6, 2)), Val(fin.Substring(9)))
                If finsyncp > dur_max Then dur_max = finsyncp
                DGV_textes.Rows(row).Cells(Col_txt_stop.Name).Value = finsyncp.TotalMilliseconds.ToString
                duree_max_txt = dur_max.TotalMilliseconds
                cl += 1
                Dim limit As Integer
                If p < pt_lignes.Count - 1 Then
                    limit = pt_lignes(p + 1)
                Else
                    ' The last cue's text may end the file with no blank line after it.
                    limit = Linelist.Count + If(Linelist(Linelist.Count - 1) = "", 0, 1)
                End If
                ' nbl is the number of text lines. For the first cue above, cl is 2 and limit is
                ' 5, so nbl = 5 - 2 - 1 = 2, giving "Hello|World". The first text line is always
                ' taken, even when nbl is 0.
                Dim nbl As Integer = limit - cl - 1
                DGV_textes.Rows(row).Cells(Col_texte.Name).Value = Linelist(cl)
                For i As Integer = 1 To nbl - 1
                    DGV_textes.Rows(row).Cells(Col_texte.Name).Value += "|" + Linelist(cl + i)
                Next
            Next

        Else

            Dim row As Integer = -1
            pointeur_fin_ref = 0
            For p As Integer = 0 To pt_lignes.Count - 1
                row += 1
                ' pointeur_fin_ref ends as the number of reference cues read.
                pointeur_fin_ref = row + 1
                Dim cl = pt_lignes(p)
                ' Reference cues past the end of the grid get new rows whose text number is "-".
                ' That mark is what the loader and the SRT writer use to tell these placeholder
                ' rows apart.
                If DGV_textes.Rows.Count = row Then
                    DGV_textes.Rows.Add()
                    DGV_textes.Rows(row).Cells(col_ligne.Name).Value = "-"
                End If
                DGV_textes.Rows(row).Cells(Col_ligne_ref.Name).Value = (p + 1).ToString
                cl += 1
                Dim deb As String = Linelist(cl).Substring(0, 8) + "." + Linelist(cl).Substring(9, 3)
                Dim fin As String = Linelist(cl).Substring(17, 8) + "." + Linelist(cl).Substring(26)
                Dim debutsyncp As New TimeSpan(0, Val(deb.Substring(0, 2)), Val(deb.Substring(3, 2)), Val(deb.Substring(6, 2)), Val(deb.Substring(9)))
                Dim finsyncp As New TimeSpan(0, Val(fin.Substring(0, 2)), Val(fin.Substring(3, 2)), Val(fin.Substring(6, 2)), Val(fin.Substring(9)))
                DGV_textes.Rows(row).Cells(col_deb_ref.Name).Value = deb
                DGV_textes.Rows(row).Cells(col_ref_start.Name).Value = debutsyncp.TotalMilliseconds.ToString
                DGV_textes.Rows(row).Cells(col_fin_ref.Name).Value = fin
                DGV_textes.Rows(row).Cells(col_ref_stop.Name).Value = finsyncp.TotalMilliseconds.ToString
                ' Overwritten on every cue, so it ends as the last cue's end time.
                duree_max_ref = finsyncp.TotalMilliseconds
                cl += 1
                Dim limit As Integer
                If p < pt_lignes.Count - 1 Then
                    limit = pt_lignes(p + 1)
                Else
                    limit = Linelist.Count + If(Linelist(Linelist.Count - 1) = "", 0, 1)
                End If
                Dim nbl As Integer = limit - cl - 1

                DGV_textes.Rows(row).Cells(Col_ref.Name).Value = Linelist(cl)
                For i As Integer = 1 To nbl - 1
                    DGV_textes.Rows(row).Cells(Col_ref.Name).Value += "|" + Linelist(cl + i)
                Next

            Next

        End If

    End Sub

    Private Sub MN_load_txt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MN_load_txt.Click
        ' The follow-up steps run even when the dialog was cancelled, and they redraw from
        ' whatever the grid holds.
        chargement_texte(True)
        determine_maxs()
        dessin_globale()
        DrawAudio()
    End Sub

    Private Sub MN_load_ref_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MN_load_ref.Click
        ' Same sequence as the text load, for the reference side.
        chargement_texte(False)
        determine_maxs()
        dessin_globale()
        DrawAudio()
    End Sub

End Class
