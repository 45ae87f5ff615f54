' Drives external translation pages and applications from the subtitle editor, then turns what
' they copy to the clipboard into subtitle rows. The script runner and the fixed-offset click
' routine focus the target window, simulate clicks and keystrokes through clicSouris and the key
' helpers, and end by starting Timer_clipboard. Its Tick reads the clipboard once and then either
' writes a single row or fills the DecoupeSub dialog, whose lines cree_sstitres_après_decoupe maps
' back onto the rows listed in lignesTrad. The browser menu sets navigateur and ligneCommande,
' which the two window openers use to start a browser when no matching window title is found.
' hdleFen is set by the openers and read by the script runner and verif_et_porte_pp.
Imports System.IO
Imports System.Threading
Imports System.Runtime.InteropServices


Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ' ___________________________________
    ' ##################################
    ' ############### bing ##############
    ' ##################################

    Private Sub sequence_bing()
        ' Runs the script held in seq, one command per line, against the window hdleFen. Blank
        ' lines and unknown commands are skipped, and every keystroke command refocuses the window
        ' first. The rectangle is filled by GetWindowRect, so X and Y give the window's top-left
        ' corner on screen.
        Dim coordFen As New Rectangle(0, 0, 1, 1)
        GetWindowRect(hdleFen, coordFen)

        For n = 0 To seq.GetLength(0) - 1
            If seq(n).Trim = "" Then
                Continue For
            End If

            ' Text after an apostrophe is dropped and the rest is lowercased, so "Tab ' next
            ' field" runs as "tab" and command names match in any case.
            Dim ligne As String = seq(n).Split("'")(0).Trim.ToLower

            ' --- MouseClick(x, y)
            If ligne.Contains("mouseclick(") Then
                ' Strips the command name and everything from the closing parenthesis on, leaving
                ' "x,y". For a window at (200, 100), "MouseClick(50, 30)" clicks the screen at
                ' (250, 130).
                ligne = ligne.Replace("mouseclick(", "")
                ligne = ligne.Substring(0, ligne.IndexOf(")"))
                Dim v() As String = ligne.Split(",")

                ' position premier traducteur
                ' -------------------------------------------------
                clicSouris(CInt(v(0)) + coordFen.X, CInt(v(1)) + coordFen.Y)
                ' -------------------------------------------------
                Continue For
            End If
            ' ____________________________

            Select Case ligne
                Case "controla"
                    ' ----- ctrlA -----
                    verif_et_porte_pp()
                    controlA()
                    Continue For

                Case "controlv"
                    ' ----- ctrlV -----
                    verif_et_porte_pp()
                    controlV()
                    Continue For

                Case "delete"
                    ' ----- suppr -----
                    verif_et_porte_pp()
                    ToucheSuppr()
                    Continue For

                Case "tab"
                    ' ----- tab -----
                    verif_et_porte_pp()
                    ToucheTAB()
                    Continue For

                Case "shifttab"
                    ' ----- shift tab -----
                    verif_et_porte_pp()
                    ToucheShiftTAB()
                    Continue For

                Case "controlc"
                    ' ----- ctrlC -----
                    verif_et_porte_pp()
                    controlC()
                    Continue For

                Case "enter"
                    ' ----- enter -----
                    verif_et_porte_pp()
                    ToucheEntree()
                    Continue For

                Case "tempobase"
                    ' A value of 0 or 1 skips the pause entirely.
                    If tempoBaseBing > 1 Then
                        Thread.Sleep(tempoBaseBing)
                    End If

                Case "temposerver"
                    ' Wait applied after a copy, before the clipboard is read.
                    Thread.Sleep(tempoClipboardBing)
            End Select
        Next

    End Sub

    ' ____________________________
    ' ##################################
    ' ############### reverso ##############
    ' ##################################

    Private Sub sequence_reverso()
        ' Runs a fixed click sequence on the window hdleRev at offsets from its top-left corner,
        ' so it keeps working when the window is moved. The window is brought forward again before
        ' each click or paste, because each action can move focus elsewhere. The sequence ends by
        ' asking the form's thread to start Timer_clipboard, whose Tick then reads the result.
        Dim coordFen As New Rectangle(0, 0, 1, 1)
        GetWindowRect(hdleRev, coordFen)

        If GetForegroundWindow() <> hdleRev Then
            SetForegroundWindow(hdleRev)
            SetActiveWindow(hdleRev)
        End If

        clicSouris(coordFen.Left + 34, coordFen.Top + 57)
        ' Gives the target window time to react before the next click.
        Thread.Sleep(tempoBaseRevCtxt)

        If GetForegroundWindow() <> hdleRev Then
            SetForegroundWindow(hdleRev)
            SetActiveWindow(hdleRev)
        End If
        clicSouris(coordFen.Left + 59, coordFen.Top + 223)

        ' ----- ctrlV -----
        If GetForegroundWindow() <> hdleRev Then
            SetForegroundWindow(hdleRev)
            SetActiveWindow(hdleRev)
        End If
        ' Pastes whatever the clipboard already holds into the field opened by the previous click.
        controlV()

        Thread.Sleep(tempoBaseRevCtxt)

        If GetForegroundWindow() <> hdleRev Then
            SetForegroundWindow(hdleRev)
            SetActiveWindow(hdleRev)
        End If
        clicSouris(coordFen.Left + 911, coordFen.Top + 219)
        ' Last wait before the clipboard timer is started. The Tick then reads the clipboard and
        ' uses the Tag row for type 1.
        Thread.Sleep(tempoBaseRevCtxt)

        ' ----- clipboard -----
        Me.Invoke(Lance_timer_clipboardD)

    End Sub

    ' ------------------------------------------------------------

    ' ----- verif_et_porte_pp -----
    Private Sub verif_et_porte_pp()
        ' Brings hdleFen forward only when another window has focus, so that the next simulated
        ' key lands in it.
        If GetForegroundWindow() <> hdleFen Then
            SetForegroundWindow(hdleFen)
            SetActiveWindow(hdleFen)
        End If
    End Sub

    ' ----- clicSouris -----
    Private Sub clicSouris(x As Integer, y As Integer)
        ' Left-clicks at screen pixel (x, y), then puts the pointer back where it was. Any
        ' exception is shown through aff_messD on the form's thread instead of being raised.
        Try
            Dim precedentPos As New Point(System.Windows.Forms.Cursor.Position.X, System.Windows.Forms.Cursor.Position.Y)

            ' Absolute pointer moves take coordinates scaled to 65536 across the primary screen.
            ' On a screen 1920 pixels wide, x = 960 gives h = 32768.
            Dim h As Integer = CInt((x * 65536) / Screen.PrimaryScreen.Bounds.Width)
            Dim v As Integer = CInt((y * 65536) / Screen.PrimaryScreen.Bounds.Height)
            mouse_event(32769, h, v, 0, 0)

            ' The cursor position is also set directly, so the click happens at (x, y) even when
            ' the scaled move rounds.
            System.Windows.Forms.Cursor.Position = New Point(x, y)

            ' clic gauche
            mouse_event(2, 0, 0, 0, 1)
            mouse_event(4, 0, 0, 0, 1)

            ' retour à la position premiere de la souris
            h = CInt((precedentPos.X * 65536) / Screen.PrimaryScreen.Bounds.Width)
            v = CInt((precedentPos.Y * 65536) / Screen.PrimaryScreen.Bounds.Height)
            ' Moves back to the pointer position saved before the click, using the same scaling.
            mouse_event(32769, h, v, 0, 0)

        Catch ex As Exception
            Me.Invoke(aff_messD, ex.Message)

        End Try
    End Sub

    ' ___________________________________
    ' ##################################
    ' ############### clipboard ##############
    ' ##################################

    Private Sub lance_timer_clipboard()
        ' Starts the timer that reads the clipboard.
        Timer_clipboard.Start()
    End Sub

    Private Sub Timer_clipboard_Tick(sender As Object, e As EventArgs) Handles Timer_clipboard.Tick
        ' Stopping the timer first makes each start yield exactly one clipboard read.
        Timer_clipboard.Stop()

        ' Types 0 and 1 fill one row, whose index is stored in Timer_clipboard.Tag. Type 3 sends
        ' the whole result to the DecoupeSub dialog. Any other type does nothing.
        If type_traduction = 0 Or type_traduction = 1 Then
            ' bing (0) ou reverso (1)
            Dim txt As String = recup_pressePapier()

            ' The "(i)" and "(/i)" markers in the copied text become italic tags.
            txt = txt.Replace("(i)", "<i>").Replace("(/i)", "</i>")

            ' limite à 39 caractères
            If txt.Length > 39 Then
                ' Puts one "|" line break at the first space reached after the text built so far
                ' passes half the total length. For nine 4-letter words (44 characters), mil is 22
                ' and the result is "aaaa bbbb cccc dddd eeee|ffff gggg hhhh iiii". CInt rounds
                ' halves to even, so a length of 41 gives mil 20.
                Dim v() As String = txt.Split(" ")
                Dim mil As Integer = CInt(txt.Length / 2)
                Dim tmp As String = v(0)
                For w = 1 To v.GetLength(0) - 1
                    If tmp.Length > mil Then
                        If Not tmp.Contains("|") Then
                            tmp &= "|" & v(w)
                        Else
                            tmp &= " " & v(w)
                        End If

                    Else
                        tmp &= " " & v(w)

                    End If
                Next
                txt = tmp
            End If

            'ajout du code à la liste
            Dim liste As New List(Of String)

            ' The Tag must hold the row index before the timer starts.
            Dim ligne As Integer = CInt(Timer_clipboard.Tag)
            Select Case type_traduction
                ' Type 0 rebuilds the row as "start][stop][text" and lets insert_sous_titres add
                ' it.
                Case 0
                    ' bing
                    liste.Add(DGV_textes.Rows(ligne).Cells(col_ref_start.Name).Value & "][" & DGV_textes.Rows(ligne).Cells(col_ref_stop.Name).Value & "][" & txt)
                    insert_sous_titres(liste)

                ' Type 1 only writes the text into the Col_ref cell of that row.
                Case 1
                    ' reverso
                    DGV_textes.Rows(ligne).Cells(Col_ref.Name).Value = txt

            End Select

            ' The undo snapshot is taken after the change, then the drawing is redone.
            memorise_undo()

            dessin_redraw = True
            dessin_globale()
            DrawAudio()
            traduction = True
            premier_plan()

        ElseIf type_traduction = 3 Then
            ' decoupe
            txtDecoupe = recup_pressePapier()
            TB_log.AppendText(vbCrLf & "Texte traduit: " & txtDecoupe & vbCrLf)

            ' Lists the rows being translated as 1-based numbers, one per line, so the user can
            ' match them against the text lines.
            DecoupeSub.TB_numLigne.Clear()
            For n = 0 To lignesTrad.Count - 1
                DecoupeSub.TB_numLigne.AppendText((lignesTrad(n) + 1).ToString & vbCrLf)
            Next

            DecoupeSub.Show()
            MN_aff_fen_redecoupe.Checked = True

            DecoupeSub.Activate()
            DecoupeSub.TB_decoupeInfo.Text = tabletxt(123) & lignesTrad.Count.ToString & tabletxt(124)

            DecoupeSub.TB_decoupeTexte.Focus()

            ' Set before the text box is filled below.
            inhibDecoupe = True

            Select Case ss_typeTrad
                Case 0

                    ' Format: 
                    ' -------------
                    ' "- 1re ligne des STs parlants
                    ' - 2de ligne des STs parlants|(i)Le traducteur, le voici, Monsieur,
                    ' Merci beaucoup, Charlie.(/i)"

                    DecoupeSub.TB_decoupeTexte.Text = ""
                    ' Each TrimEnd is given one character, so the sequence removes a final line
                    ' break: "abc" followed by CRLF becomes "abc".
                    txtDecoupe = txtDecoupe.TrimEnd(vbCrLf).TrimEnd(vbLf).TrimEnd(vbCr)
                    txtDecoupe = txtDecoupe.Replace("(i)", "<i>").Replace("(/i)", "</i>")
                    ' Splits on LF and drops CR from each piece, so both CRLF and bare LF breaks
                    ' count as one line.
                    Dim texte() As String = txtDecoupe.Split(vbLf)

                    TB_log.AppendText(vbCrLf & "Nombre de saut de lignes: " & texte.Length.ToString & vbCrLf)

                    Dim dedans As Boolean = False
                    For n = 0 To texte.Length - 1
                        ' Only the last piece is appended without a trailing break, which keeps
                        ' the box's line count equal to its number of non-empty lines.
                        If n = texte.Length - 1 Then
                            dedans = True
                        End If

                        Dim ligne As String = texte(n).Replace(vbCr, "")
                        ' Empty pieces, such as those from blank lines, add no line.
                        If ligne <> "" Then
                            If dedans Then
                                DecoupeSub.TB_decoupeTexte.AppendText(ligne.Trim)
                            Else
                                DecoupeSub.TB_decoupeTexte.AppendText(ligne.Trim & vbCrLf)

                            End If
                        End If
                    Next

                    DecoupeSub.BT_decoupeAnnule.Visible = False
                    DecoupeSub.BT_decoupeAuto.Visible = False

                    ' In the automatic cycle, subtitles are created at once without waiting for
                    ' the user.
                    If cycleAuto Then
                        cree_sstitres_après_decoupe()
                    End If

                Case 1, 2
                    ' telecharger (1): "- 1re ligne des STs parlants
                    ' - 2de ligne des STs parlants(;|,)(i)Le traducteur, le voici, Monsieur,
                    ' Merci beaucoup, Charlie.#Allez continue...(/i)"

                    ' Max (2) - Cogogo (texte sur une ligne avec séparateurs)
                    ' -------------
                    'Le traducteur, le voici, Monsieur, #Merci beaucoup, Charlie. #Allez continue...

                    DecoupeSub.TB_decoupeTexte.Text = ""
                    txtDecoupe = txtDecoupe.TrimEnd(vbCrLf).TrimEnd(vbLf).TrimEnd(vbCr)
                    txtDecoupe = txtDecoupe.Replace("(i)", "<i>").Replace("(/i)", "</i>")

                    ' Here lines are split only on CRLF, and each line is further split on the
                    ' separator held in masque.
                    Dim texte() As String = Split(txtDecoupe, vbCrLf)
                    TB_log.AppendText(vbCrLf & "Nombre de saut de lignes: " & texte.Length.ToString & vbCrLf)
                    Dim dedans As Boolean = False
                    Dim separtxt As String = masque
                    ' cas où l'espace a été coupé 
                    ' (permet d'avoir un découpage "aux virgules" au lieu de "aux espaces + virgules")
                    If masque.Substring(masque.Length - 1, 1) = " " Then
                        separtxt = masque.Substring(0, masque.Length - 1) & ","
                    End If
                    For n = 0 To texte.Length - 1
                        If n = texte.Length - 1 Then
                            dedans = True
                        End If

                        Dim ligne As String = texte(n).Replace(vbCr, "")
                        If ligne <> "" Then
                            ligne = ligne.Replace(separtxt, "," & masque)
                            If ligne.Contains(masque) Then
                                Dim t() As String = Split(ligne, masque)
                                ' Each part of a split line goes on its own line. Only the final
                                ' part of the final line gets no trailing break.
                                For x = 0 To t.Length - 1
                                    If dedans AndAlso x = t.Length - 1 Then
                                        DecoupeSub.TB_decoupeTexte.AppendText(t(x).Trim)
                                    Else
                                        DecoupeSub.TB_decoupeTexte.AppendText(t(x).Trim & vbCrLf)
                                    End If
                                Next
                            Else
                                If dedans Then
                                    DecoupeSub.TB_decoupeTexte.AppendText(ligne.Trim)
                                Else
                                    DecoupeSub.TB_decoupeTexte.AppendText(ligne.Trim & vbCrLf)
                                End If
                            End If
                        End If
                    Next

                    DecoupeSub.BT_decoupeAnnule.Visible = False
                    DecoupeSub.BT_decoupeAuto.Visible = False

                    ' Only type 1 creates subtitles automatically. Type 2 leaves the text for the
                    ' user.
                    If ss_typeTrad = 1 AndAlso cycleAuto Then
                        cree_sstitres_après_decoupe()
                    End If

                Case 3, 4
                    ' révision cogogo sur une ligne avec couleurs fr & en  , ou révision ID (fenêtre perso)
                    txtDecoupe = txtDecoupe.TrimEnd(vbCrLf).TrimEnd(vbLf).TrimEnd(vbCr)
                    txtDecoupe = txtDecoupe.Replace("(i)", "<i>").Replace("(/i)", "</i>")

                    ' Types 3 and 4 show the text unchanged and keep the cancel and automatic
                    ' buttons visible.
                    DecoupeSub.TB_decoupeTexte.Text = txtDecoupe

                    DecoupeSub.BT_decoupeAnnule.Visible = True
                    DecoupeSub.BT_decoupeAuto.Visible = True
                    If cycleAuto Then
                        ' The automatic cycle triggers the dialog's automatic button directly,
                        ' passing no sender.
                        DecoupeSub.BT_decoupeAuto_Click(Nothing, Nothing)
                    End If

            End Select

        End If

    End Sub


    ' ----- creation des sous-titres après traduction  -----
    Public Sub cree_sstitres_après_decoupe()
        ' Writes one subtitle per line of the DecoupeSub text box into the rows listed in
        ' lignesTrad, matched in order. Nothing is inserted when the counts differ, and an empty
        ' lignesTrad does nothing.
        Dim nbSt As Integer = lignesTrad.Count

        If nbSt > 0 Then
            ' Lines are counted by splitting on CR, so the count is the number of line breaks plus
            ' one. That is why the cases above never end the text box with a line break: a
            ' trailing break would add an empty element and make the count differ from lignesTrad.
            ' A break typed under Mono is a lone LF: it becomes a CR, while an LF after a CR or a
            ' CRLF is still dropped below.
            Dim txtLig() As String = Regex.Replace(DecoupeSub.TB_decoupeTexte.Text, "(?<!\r\n?)\n", vbCr).Split(CType(vbCr, Char))

            'txtLig.GetLength(0)= nombre de saut de ligne + 1
            If txtLig.GetLength(0) = nbSt Then
                ' même nombre de saut de lignes que de sous-titres
                For n = 0 To nbSt - 1
                    ' Removes the LF left after splitting a CRLF on CR.
                    Dim ligne As String = txtLig(n).Replace(vbLf, "")

                    ' A line holding two speakers' lines is rebuilt as two subtitle lines.
                    If Not ligne.Contains("|") And ligne.Contains("- ") Then
                        ' Counts every hyphen, including those inside words. For "- C'est
                        ' peut-être" the count is 2, but the split below gives only two pieces, so
                        ' the line is kept as it is.
                        Dim tot As Integer = ligne.Count(Function(c) c = "-")
                        TB_log.AppendText("tot= " & tot.ToString & vbCrLf)

                        ' "- .................- ..............."
                        If tot >= 2 Then
                            ' Piece 0 is the text before the first "- " and is dropped. For "-
                            ' Oui. - Non." the pieces are "", "Oui. " and "Non.", giving "- Oui.
                            ' |- Non.". Any third speaker is dropped as well.
                            Dim v() As String = Split(ligne, "- ")
                            If v.GetLength(0) >= 3 Then
                                ligne = "- " & v(1) & "|- " & v(2)
                            End If
                        End If

                    End If

                    ' _______________________________________[|]________________________________________
                    If Not ligne.Contains("|") Then
                        TB_log.AppendText(ligne & vbCrLf)

                        ' limite à 39 caractères
                        If ligne.Length > 39 Then
                            ' Same half-length "|" split as in Timer_clipboard_Tick, applied only
                            ' to lines that still have no "|".
                            Dim v() As String = ligne.Split(" ")
                            Dim mil As Integer = CInt(ligne.Length / 2)
                            Dim tmp As String = v(0)
                            For w = 1 To v.GetLength(0) - 1
                                If tmp.Length > mil Then
                                    If Not tmp.Contains("|") Then
                                        tmp &= "|" & v(w)
                                    Else
                                        tmp &= " " & v(w)
                                    End If

                                Else
                                    tmp &= " " & v(w)

                                End If
                            Next
                            ligne = tmp

                        End If
                    End If

                    'ajout du code à la liste
                    Dim liste As New List(Of String)

                    ' Line n goes to the row stored at lignesTrad(n).
                    Dim ligneTrad As Integer = lignesTrad(n)
                    liste.Add(DGV_textes.Rows(ligneTrad).Cells(col_ref_start.Name).Value & "][" & DGV_textes.Rows(ligneTrad).Cells(col_ref_stop.Name).Value & "][" & ligne)
                    insert_sous_titres(liste)

                    ' One undo snapshot and one redraw are made per inserted line.
                    memorise_undo()

                    dessin_redraw = True
                    dessin_globale()
                Next
                ' The audio view and the window to the front are handled once, after all lines are
                ' in.
                DrawAudio()
                premier_plan()
            Else
                ' Shown when the box's line count and the number of selected rows differ, for
                ' example after a line was added or removed by hand.
                TB_log.AppendText("Erreur: différence de nombre entre les sous-titres sélectionnés et le découpage de la traduction" & vbCrLf)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Shared handler for the four browser menu items. It checks only the clicked item and sets
    ''' navigateur to that browser's executable path. When no listed file exists, navigateur stays
    ''' empty, which the window openers then try to start.
    ''' </summary>
    Private Sub TSM_Nav_chrome_Click(sender As Object, e As EventArgs) Handles TSM_Nav_chrome.Click, TSM_Nav_Edge.Click, TSM_Nav_Firefox.Click, TSM_Nav_Opera.Click
        TSM_Nav_chrome.Checked = False
        TSM_Nav_Edge.Checked = False
        TSM_Nav_Firefox.Checked = False
        TSM_Nav_Opera.Checked = False

        navigateur = ""

        ' The item is matched by the sender's name, read through late binding.
        Select Case sender.name
            Case TSM_Nav_Edge.Name
                ' Edge
                TSM_Nav_Edge.Checked = True
                If Environment.Is64BitOperatingSystem Then
                    ' On a 64-bit system this path is used without checking that the file exists.
                    navigateur = "C:\Program Files (x86)\Microsoft\Edge\Application\msedge.exe"
                Else
                    navigateur = "C:\Program Files\Microsoft\Edge\Application\msedge.exe"
                End If
                ligneCommande = ("--new-window ")

            Case TSM_Nav_chrome.Name
                ' chrome
                TSM_Nav_chrome.Checked = True
                If Environment.Is64BitOperatingSystem Then
                    ' The 32-bit program folder is tried first, then the 64-bit one.
                    If File.Exists("C:\Program Files (x86)\Google\Chrome\Application\chrome.exe") Then
                        navigateur = "C:\Program Files (x86)\Google\Chrome\Application\chrome.exe"

                    ElseIf File.Exists("C:\Program Files\Google\Chrome\Application\chrome.exe") Then
                        navigateur = "C:\Program Files\Google\Chrome\Application\chrome.exe"

                    End If
                Else
                    navigateur = "C:\Program Files\Google\Chrome\Application\chrome.exe"
                End If
                ligneCommande = ("--new-window ")

            Case TSM_Nav_Firefox.Name
                ' firefox
                TSM_Nav_Firefox.Checked = True
                If Environment.Is64BitOperatingSystem Then
                    If File.Exists("C:\Program Files (x86)\Mozilla Firefox\firefox.exe") Then
                        navigateur = "C:\Program Files (x86)\Mozilla Firefox\firefox.exe"

                    ElseIf File.Exists("C:\Program Files\Mozilla Firefox\firefox.exe") Then
                        navigateur = "C:\Program Files\Mozilla Firefox\firefox.exe"

                    End If
                Else
                    navigateur = "C:\Program Files\Mozilla Firefox\firefox.exe"

                End If
                ligneCommande = ("--new-window ")

            Case TSM_Nav_Opera.Name
                ' opera
                TSM_Nav_Opera.Checked = True
                Dim laRoute As String

                ' This path is built from the user profile folder, so it is a per-user install.
                laRoute = (Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)) & "\AppData\Local\Programs\Opera\launcher.exe"
                If File.Exists(laRoute) Then
                    navigateur = laRoute
                End If
                ' Every choice sets the same arguments, which are added after the page address
                ' when the browser is started.
                ligneCommande = ("--new-window ")

        End Select


    End Sub

    ''' <summary>
    ''' Starts the browser. When it can't be started, the program goes on and says so in the log.
    ''' </summary>
    Private Sub lance_navigateur(processus As Process)
        Try
            ' An empty navigateur, left when no executable was found, makes Start throw, and that
            ' is logged below.
            processus.Start()
        Catch ex As Exception
            TB_log.AppendText("Le navigateur n'a pas pu être lancé (" & processus.StartInfo.FileName & ") : " & ex.Message & vbCrLf)
        End Try
    End Sub

    ''' <summary>
    ''' Finds or opens the window whose title contains txtDeepL, then sizes it and sets
    ''' sequenceTrad. hdleFen is reset first, so it stays 0 when no window is found, and
    ''' sequenceTrad is then logged as empty.
    ''' </summary>
    Private Sub TSM_Fenetre_deepL_Click(sender As Object, e As EventArgs) Handles TSM_Fenetre_deepL.Click
        Dim c As WINDOWPLACEMENT

        ' recherche fenetre
        hdleFen = 0
        Dim existe As Boolean = False

        Dim windowList As New ArrayList
        Call getWindowList(windowList, "")
        For n = 0 To windowList.Count - 1
            ' Each entry is comma-separated, with the window handle in field 1 and the title in
            ' field 2. Entries whose handle can't be converted are skipped by the empty Catch.
            Dim tmp() As String = windowList(n).split(",")
            If tmp(1) <> "" Then
                Dim h As IntPtr
                Try
                    h = Convert.ToInt64(tmp(1))

                    If tmp(2).Contains(txtDeepL) Then
                        hdleFen = h
                        existe = True
                        Exit For
                    End If

                Catch ex As Exception

                End Try
            End If
        Next

        ' Nothing open matched, so the browser is started and the scan repeated.
        If hdleFen = 0 Then
            ' ------------------------------------------ ouvre navigateur avec deepL --------------------------------------------
            Dim cpt As Integer = 6
            Dim proc As New Process

            proc.StartInfo.FileName = navigateur
            proc.StartInfo.Arguments = "https://www.deepl.com/translator " & ligneCommande
            lance_navigateur(proc)

            ' recherche titre de la fenetre
            Do
                Dim windowList2 As New ArrayList
                Call getWindowList(windowList2, "")
                For n = 0 To windowList2.Count - 1
                    Dim tmp() As String = windowList2(n).split(",")
                    If tmp(1) <> "" Then
                        Dim h As IntPtr
                        Try
                            h = Convert.ToInt64(tmp(1))

                            If tmp(2).Contains(txtDeepL) Then
                                hdleFen = h
                                Exit Do
                            End If

                        Catch ex As Exception

                        End Try
                    End If
                Next

                ' With cpt starting at 6, the list is scanned six times with five 500 ms pauses in
                ' between, so the wait lasts about 2.5 s at most.
                cpt -= 1
                If cpt <= 0 Then
                    Exit Do
                End If

                Thread.Sleep(500)
            Loop

        End If

        sequenceTrad = ""

        Try
            If hdleFen <> 0 Then
                c.Length = Marshal.SizeOf(c)
                Call GetWindowPlacement(hdleFen, c)

                Dim posG As Integer = c.rcNormalPosition.Left
                Dim posH As Integer = c.rcNormalPosition.Top

                ' A window that was already open keeps its position. A newly opened one is moved
                ' to the screen's top-left corner.
                If Not existe Then
                    posG = 0
                    posH = 0
                End If

                ' The third and fourth values include posG and posH, so they act as right and
                ' bottom edges. A window found at (100, 50) gets 100, 50, 1086, 781.
                c.rcNormalPosition = New Rectangle(posG, posH, 986 + posG, 731 + posH)
                Call SetWindowPlacement(hdleFen, c)

                ' __________________________________________________

                ' ----- recherche de la sequence -----
                sequenceTrad = "deepL"
                ' Called only after sequenceTrad has been set to the translator's name.
                positionne_menu_traducteur()

            End If

            TB_log.AppendText("sequenceTrad: " & sequenceTrad & vbCrLf)

        Catch ex As Exception
            TB_log.AppendText(ex.ToString() & vbCrLf)

        End Try

    End Sub

    ' --------------------------------------------------------------------------------------
    Private Sub TSM_Fenetre_google_Click(sender As Object, e As EventArgs) Handles TSM_Fenetre_google.Click
        ' Works like the DeepL opener, but matches window titles against txtGoogle, opens the
        ' translation page with English as source and French as target, and uses a height of 580.
        Dim c As WINDOWPLACEMENT

        ' recherche fenetre
        hdleFen = 0
        Dim existe As Boolean = False

        Dim windowList As New ArrayList
        Call getWindowList(windowList, "")
        For n = 0 To windowList.Count - 1
            Dim tmp() As String = windowList(n).split(",")
            If tmp(1) <> "" Then
                Dim h As IntPtr
                Try
                    h = Convert.ToInt64(tmp(1))

                    If tmp(2).Contains(txtGoogle) Then
                        hdleFen = h
                        existe = True
                        Exit For
                    End If

                Catch ex As Exception

                End Try
            End If
        Next

        ' No open window title matched, so the browser is started on the page.
        If hdleFen = 0 Then
            ' ------------------------------------------ ouvre navigateur avec google --------------------------------------------
            Dim cpt As Integer = 6
            Dim proc As New Process

            proc.StartInfo.FileName = navigateur
            proc.StartInfo.Arguments = "https://translate.google.fr/?sl=en&tl=fr&op=translate " & ligneCommande
            lance_navigateur(proc)

            ' recherche titre de la fenetre
            Do
                Dim windowList2 As New ArrayList
                Call getWindowList(windowList2, "")
                For n = 0 To windowList2.Count - 1
                    Dim tmp() As String = windowList2(n).split(",")
                    If tmp(1) <> "" Then
                        Dim h As IntPtr
                        Try
                            h = Convert.ToInt64(tmp(1))

                            If tmp(2).Contains(txtGoogle) Then
                                hdleFen = h
                                Exit Do
                            End If

                        Catch ex As Exception

                        End Try
                    End If
                Next

                ' Same bound as the DeepL opener: six scans and at most five 500 ms pauses.
                cpt -= 1
                If cpt <= 0 Then
                    Exit Do
                End If

                Thread.Sleep(500)
            Loop

        End If

        sequenceTrad = ""

        Try
            If hdleFen <> 0 Then
                c.Length = Marshal.SizeOf(c)
                Call GetWindowPlacement(hdleFen, c)

                Dim posG As Integer = c.rcNormalPosition.Left
                Dim posH As Integer = c.rcNormalPosition.Top

                ' Only a newly opened window is moved to (0, 0).
                If Not existe Then
                    posG = 0
                    posH = 0
                End If

                ' As for DeepL, the last two values are edges: a window at (0, 0) spans 0, 0, 986,
                ' 580.
                c.rcNormalPosition = New Rectangle(posG, posH, 986 + posG, 580 + posH)
                Call SetWindowPlacement(hdleFen, c)

                ' __________________________________________________

                ' ----- recherche de la sequence -----
                sequenceTrad = "google"
                ' Called only once hdleFen points at the matched window and sequenceTrad is
                ' "google".
                positionne_menu_traducteur()

            End If

            TB_log.AppendText("sequenceTrad: " & sequenceTrad & vbCrLf)

        Catch ex As Exception
            TB_log.AppendText(ex.ToString() & vbCrLf)

        End Try

    End Sub


End Class
