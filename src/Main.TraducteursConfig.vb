' Lets the user attach a browser translation window to the main form, configure the program's
' settings, and pick options from the menus. The three window handlers share one pattern: they
' look for a top-level window whose title contains a configured text. If none is found, they
' launch the browser and poll for it, then resize it through the Win32 placement calls. The bing
' and ReversoT handlers also store the window in hdleFen and its kind in sequenceTrad, which
' positionne_menu_traducteur and Timer_surveillance_Tick read afterwards. The settings dialog is
' filled from the fields, and on OK it is read back, clamped and saved.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Math
Imports System.IO
Imports WindowsHookLib

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Finds or opens the translator window whose title contains txtBing and makes it the active
    ''' translator. Success leaves hdleFen set and sequenceTrad = "bing", and the menu shows the
    ''' tick. Failure leaves hdleFen at 0 and sequenceTrad empty.
    ''' </summary>
    Private Sub TSM_Fenetre_bing_Click(sender As Object, e As EventArgs) Handles TSM_Fenetre_bing.Click

        ' hdleFen is cleared first, so the zero test below tells whether the scan found a window.
        hdleFen = 0
        Dim existe As Boolean = False

        Dim windowList As New ArrayList
        getWindowList(windowList, "")

        For i As Integer = 0 To windowList.Count - 1
            ' Each entry from getWindowList is a comma-separated string. Field 1 is read as the
            ' numeric window handle and field 2 as the text matched against the title key, so text
            ' after a further comma is not tested.
            Dim champsListe As String() = windowList.Item(i).split(",")
            If champsListe(1) <> "" Then
                ' A field that does not parse as a number throws, and that entry is skipped
                ' instead of stopping the scan.
                Try
                    Dim id As IntPtr = Convert.ToInt64(champsListe(1))
                    If champsListe(2).Contains(txtBing) Then
                        hdleFen = id
                        ' existe records that the window was already open, so its current position
                        ' is kept further down.
                        existe = True
                        Exit For
                    End If
                Catch ex As Exception

                End Try
            End If
        Next

        ' No window was found, so the browser is started on the translation page, followed by the
        ' extra command-line arguments.
        If hdleFen = 0 Then
            Dim p As New Process
            p.StartInfo.FileName = navigateur
            p.StartInfo.Arguments = "https://www.bing.com/translator?from=en&to=fr&setlang=fr " & ligneCommande
            lance_navigateur(p)

            ' The window list is scanned up to 6 times with 500 ms sleeps in between. The counter
            ' goes 6→5…→1 with a sleep after each of those scans and ends on 0, so this is 6 scans
            ' and 5 sleeps. The UI thread is blocked for about 2.5 s at most.
            Dim cpt As Integer = 6
            While True

                Dim windowList2 As New ArrayList
                getWindowList(windowList2, "")

                For i As Integer = 0 To windowList2.Count - 1
                    Dim champsListe As String() = windowList2.Item(i).split(",")
                    If champsListe(1) <> "" Then
                        Try
                            Dim id As IntPtr = Convert.ToInt64(champsListe(1))
                            If champsListe(2).Contains(txtBing) Then
                                hdleFen = id
                                ' The GoTo leaves both the For and the While at once. existe stays
                                ' False, so a freshly opened window is placed at the origin.
                                GoTo sortie
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next

                cpt -= 1
                If cpt <= 0 Then
                    Exit While
                Else
                    Thread.Sleep(500)
                End If

            End While
        End If
sortie:
        ' sequenceTrad is cleared before the placement step, so the timer and the menu are left
        ' with no active translator when no window was found.
        sequenceTrad = ""
        Try
            If hdleFen <> 0 Then
                Dim tagWINDOWPLACEMENT As New WINDOWPLACEMENT
                ' GetWindowPlacement requires length to hold the structure size before the call.
                tagWINDOWPLACEMENT.length = Marshal.SizeOf(tagWINDOWPLACEMENT)
                GetWindowPlacement(hdleFen, tagWINDOWPLACEMENT)

                Dim leftPosition As Integer = tagWINDOWPLACEMENT.rcNormalPosition.Left
                Dim topPosition As Integer = tagWINDOWPLACEMENT.rcNormalPosition.Top

                If existe = False Then
                    leftPosition = 0
                    topPosition = 0
                End If

                ' The Rectangle's third and fourth slots are marshalled as the right and bottom
                ' edges. Left 100 and top 50 give 100,50,1086,630, a 986 × 580 window at the same
                ' spot.
                tagWINDOWPLACEMENT.rcNormalPosition = New Rectangle(leftPosition, topPosition, 986 + leftPosition, 580 + topPosition)

                SetWindowPlacement(hdleFen, tagWINDOWPLACEMENT)

                sequenceTrad = "bing"
                ' The menu tick is set only after sequenceTrad names this translator.
                positionne_menu_traducteur()
            End If
            TB_log.AppendText("sequenceTrad: " & sequenceTrad & vbCrLf)

        Catch ex As Exception
            TB_log.AppendText(ex.ToString() & vbCrLf)
        End Try

    End Sub
    ''' <summary>
    ''' Same find, launch, poll and place sequence as the bing handler, keyed on txtReversoT. It
    ''' sets sequenceTrad = "Reverso" on success.
    ''' </summary>
    Private Sub TSM_Fenetre_reversoT_Click(sender As Object, e As EventArgs) Handles TSM_Fenetre_reversoT.Click

        hdleFen = 0
        Dim existe As Boolean = False

        Dim windowList As New ArrayList
        getWindowList(windowList, "")

        For i As Integer = 0 To windowList.Count - 1
            Dim champsListe As String() = windowList.Item(i).split(",")
            If champsListe(1) <> "" Then
                Try
                    Dim id As IntPtr = Convert.ToInt64(champsListe(1))
                    If champsListe(2).Contains(txtReversoT) Then
                        hdleFen = id
                        existe = True
                        Exit For
                    End If
                Catch ex As Exception

                End Try
            End If
        Next

        If hdleFen = 0 Then
            Dim p As New Process
            p.StartInfo.FileName = navigateur
            p.StartInfo.Arguments = "http://www.reverso.net/text_translation.aspx?lang=FR " & ligneCommande
            lance_navigateur(p)

            Dim cpt As Integer = 6
            While True

                Dim windowList2 As New ArrayList
                getWindowList(windowList2, "")

                For i As Integer = 0 To windowList2.Count - 1
                    Dim champsListe As String() = windowList2.Item(i).split(",")
                    If champsListe(1) <> "" Then
                        Try
                            Dim id As IntPtr = Convert.ToInt64(champsListe(1))
                            If champsListe(2).Contains(txtReversoT) Then
                                hdleFen = id
                                GoTo sortie
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next

                cpt -= 1
                If cpt <= 0 Then
                    Exit While
                Else
                    Thread.Sleep(500)
                End If

            End While
        End If
sortie:
        sequenceTrad = ""
        Try
            If hdleFen <> 0 Then
                Dim tagWINDOWPLACEMENT As New WINDOWPLACEMENT
                tagWINDOWPLACEMENT.length = Marshal.SizeOf(tagWINDOWPLACEMENT)
                GetWindowPlacement(hdleFen, tagWINDOWPLACEMENT)

                Dim leftPosition As Integer = tagWINDOWPLACEMENT.rcNormalPosition.Left
                Dim topPosition As Integer = tagWINDOWPLACEMENT.rcNormalPosition.Top

                If existe = False Then
                    leftPosition = 0
                    topPosition = 0
                End If

                ' The window here is 986 × 610, 30 pixels taller than the bing one.
                tagWINDOWPLACEMENT.rcNormalPosition = New Rectangle(leftPosition, topPosition, 986 + leftPosition, 610 + topPosition)

                SetWindowPlacement(hdleFen, tagWINDOWPLACEMENT)

                sequenceTrad = "Reverso"
                positionne_menu_traducteur()
            End If
            TB_log.AppendText("sequenceTrad: " & sequenceTrad & vbCrLf)

        Catch ex As Exception
            TB_log.AppendText(ex.ToString() & vbCrLf)
        End Try

    End Sub
    ''' <summary>
    ''' Same search and launch sequence, keyed on txtReversoCtxt, but the handle goes to hdleRev
    ''' instead of hdleFen. sequenceTrad and the menu ticks are left as they were, so this window
    ''' works alongside the active translator.
    ''' </summary>
    Private Sub TSM_Fenetre_reversoCtxt_Click(sender As Object, e As EventArgs) Handles TSM_Fenetre_reversoCtxt.Click


        hdleRev = 0
        Dim existe As Boolean = False

        Dim windowList As New ArrayList
        getWindowList(windowList, "")

        For i As Integer = 0 To windowList.Count - 1
            Dim champsListe As String() = windowList.Item(i).split(",")
            If champsListe(1) <> "" Then
                Try
                    Dim id As IntPtr = Convert.ToInt64(champsListe(1))
                    If champsListe(2).Contains(txtReversoCtxt) Then
                        hdleRev = id
                        existe = True
                        Exit For
                    End If
                Catch ex As Exception

                End Try
            End If
        Next

        If hdleRev = 0 Then
            Dim p As New Process
            p.StartInfo.FileName = navigateur
            p.StartInfo.Arguments = "https://context.reverso.net/traduction/ " & ligneCommande
            lance_navigateur(p)

            Dim cpt As Integer = 6
            While True

                Dim windowList2 As New ArrayList
                getWindowList(windowList2, "")

                For i As Integer = 0 To windowList2.Count - 1
                    Dim champsListe As String() = windowList2.Item(i).split(",")
                    If champsListe(1) <> "" Then
                        Try
                            Dim id As IntPtr = Convert.ToInt64(champsListe(1))
                            If champsListe(2).Contains(txtReversoCtxt) Then
                                hdleRev = id
                                GoTo sortie
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next

                cpt -= 1
                If cpt <= 0 Then
                    Exit While
                Else
                    Thread.Sleep(500)
                End If

            End While
        End If
sortie:
        Try
            If hdleRev <> 0 Then
                Dim tagWINDOWPLACEMENT As New WINDOWPLACEMENT
                tagWINDOWPLACEMENT.length = Marshal.SizeOf(tagWINDOWPLACEMENT)
                GetWindowPlacement(hdleRev, tagWINDOWPLACEMENT)

                Dim leftPosition As Integer = tagWINDOWPLACEMENT.rcNormalPosition.Left
                Dim topPosition As Integer = tagWINDOWPLACEMENT.rcNormalPosition.Top

                If existe = False Then
                    ' A newly opened window starts at x = 986, just right of a 986-pixel-wide
                    ' translator window placed at the origin.
                    leftPosition = 986
                    topPosition = 0
                End If

                tagWINDOWPLACEMENT.rcNormalPosition = New Rectangle(leftPosition, topPosition, 986 + leftPosition, 580 + topPosition)

                SetWindowPlacement(hdleRev, tagWINDOWPLACEMENT)
            End If

            ' The log shows the unchanged sequenceTrad, since this handler never sets it.
            TB_log.AppendText("sequenceTrad: " & sequenceTrad & vbCrLf)

        Catch ex As Exception
            TB_log.AppendText(ex.ToString() & vbCrLf)
        End Try

    End Sub
    ''' <summary>
    ''' Behaves like a radio group: all four ticks are cleared, then the one named by sequenceTrad
    ''' is checked. An empty or unknown value leaves none checked, and the match is case-sensitive.
    ''' </summary>
    Private Sub positionne_menu_traducteur()

        TSM_Fenetre_deepL.Checked = False
        TSM_Fenetre_google.Checked = False
        TSM_Fenetre_bing.Checked = False
        TSM_Fenetre_reversoT.Checked = False

        Select Case sequenceTrad
            Case "deepL" : TSM_Fenetre_deepL.Checked = True
            Case "google" : TSM_Fenetre_google.Checked = True
            Case "bing" : TSM_Fenetre_bing.Checked = True
            Case "Reverso" : TSM_Fenetre_reversoT.Checked = True
        End Select

    End Sub

    ''' <summary>
    ''' While a translator is active, this tick checks that its window still exists and shows the
    ''' cursor offset inside it.
    ''' </summary>
    Private Sub Timer_surveillance_Tick(sender As Object, e As EventArgs) Handles Timer_surveillance.Tick

        If sequenceTrad <> "" Then
            Dim Rect As New Rectangle
            ' GetWindowRect fails once the window is gone, so the active translator is dropped and
            ' the menu is unticked.
            If Not (GetWindowRect(hdleFen, Rect)) Then
                sequenceTrad = ""
                hdleFen = IntPtr.Zero
                positionne_menu_traducteur()
                Exit Sub
            End If

            Dim cursorLoc As Point = Cursor.Position
            ' GetWindowRect fills the Rectangle with left, top, right and bottom, so Width and
            ' Height hold the right and bottom edges here. The strict comparisons leave out the
            ' border pixels.
            If cursorLoc.X > Rect.X And cursorLoc.X < Rect.Width And cursorLoc.Y > Rect.Y And cursorLoc.Y < Rect.Height Then
                ' With the window at 200,100 and the cursor at 500,300, the box shows "300 x 200".
                TB_rappel_texte.Text = (cursorLoc.X - Rect.X).ToString + " x " + (cursorLoc.Y - Rect.Y).ToString
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the current settings into the Configuration dialog and, on OK, stores them back with
    ''' lower bounds, refreshes what depends on them, then saves.
    ''' </summary>
    Private Sub MN_cf_confVal_Click(sender As Object, e As EventArgs) Handles MN_cf_confVal.Click

        Configuration.MTB_fleches.Text = ecartSimple.ToString
        Configuration.MTB_flechesCtrl.Text = ecartCtrl.ToString
        Configuration.MTB_flechesMaj.Text = ecartMaj.ToString
        Configuration.MTB_baseDeepL.Text = tempoBaseDeepL.ToString
        Configuration.MTB_reponseDeepL.Text = tempoClipboardDeepL.ToString
        Configuration.MTB_baseGoogle.Text = tempoBaseGoogle.ToString
        Configuration.MTB_reponseGoogle.Text = tempoClipboardGoogle.ToString
        Configuration.MTB_baseBing.Text = tempoBaseBing.ToString
        Configuration.MTB_reponseBing.Text = tempoClipboardBing.ToString
        Configuration.MTB_baseReversoT.Text = tempoBaseRevT.ToString
        Configuration.MTB_reponseRevT.Text = tempoClipboardReverso.ToString
        Configuration.MTB_baseRevCtxt.Text = tempoBaseRevCtxt.ToString
        ' The stored minimum-silence value is shown divided by 44.1 and multiplied back when read,
        ' so 4410 displays as 100.
        Configuration.MTB_Blancs.Text = (DureeMinBlanc / 44.1).ToString
        Configuration.TB_idDeepL.Text = txtDeepL
        Configuration.TB_idGoogle.Text = txtGoogle
        Configuration.TB_idBing.Text = txtBing
        Configuration.TB_idReversoT.Text = txtReversoT
        Configuration.TB_idReversoCtxt.Text = txtReversoCtxt
        Configuration.MTB_molette.Text = wheelOnly.ToString
        Configuration.MTB_moletteCtrl.Text = wheelCtrl.ToString
        Configuration.MTB_moletteMaj.Text = wheelMaj.ToString
        Configuration.TB_deplaceGauche.Text = toucheDeplaGauche
        Configuration.TB_deplaceDroite.Text = toucheDeplaDroite
        Configuration.TB_symbole_I.Text = toucheSymboleI
        Configuration.TB_deplaceGauche.Tag = valDeplaGauche
        Configuration.TB_deplaceDroite.Tag = valDeplaDroite
        Configuration.TB_symbole_I.Tag = valSymboleI
        Configuration.NUD_toleranceDuree.Value = toleranceDuree
        Configuration.ChB_ponctuation.Checked = ponctuation
        Configuration.TB_masque.Text = masque

        ' Under Mono a dialog shown again keeps the result of its last OK when its close box is used.
        Configuration.DialogResult = DialogResult.None
        If Configuration.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Text is converted to numbers implicitly, so non-numeric text raises an exception
            ' here. The key-step values are held to at least 5.
            ecartSimple = Configuration.MTB_fleches.Text
            If ecartSimple <= 5 Then ecartSimple = 5
            ecartCtrl = Configuration.MTB_flechesCtrl.Text
            If ecartCtrl <= 5 Then ecartCtrl = 5
            ecartMaj = Configuration.MTB_flechesMaj.Text
            If ecartMaj <= 5 Then ecartMaj = 5
            tempoBaseDeepL = Configuration.MTB_baseDeepL.Text
            ' Base delays can't go below 0, and the clipboard response delays below have a floor
            ' of 100.
            If tempoBaseDeepL < 0 Then tempoBaseDeepL = 0
            tempoClipboardDeepL = Configuration.MTB_reponseDeepL.Text
            If tempoClipboardDeepL <= 100 Then tempoClipboardDeepL = 100
            tempoBaseGoogle = Configuration.MTB_baseGoogle.Text
            If tempoBaseGoogle < 0 Then tempoBaseGoogle = 0
            tempoClipboardGoogle = Configuration.MTB_reponseGoogle.Text
            If tempoClipboardGoogle <= 100 Then tempoClipboardGoogle = 100
            tempoBaseBing = Configuration.MTB_baseBing.Text
            If tempoBaseBing < 0 Then tempoBaseBing = 0
            tempoClipboardBing = Configuration.MTB_reponseBing.Text
            If tempoClipboardBing <= 100 Then tempoClipboardBing = 100
            tempoBaseRevT = Configuration.MTB_baseReversoT.Text
            If tempoBaseRevT < 0 Then tempoBaseRevT = 0
            tempoClipboardReverso = Configuration.MTB_reponseRevT.Text
            If tempoClipboardReverso <= 100 Then tempoClipboardReverso = 100
            tempoBaseRevCtxt = Configuration.MTB_baseRevCtxt.Text
            If tempoBaseRevCtxt < 0 Then tempoBaseRevCtxt = 0
            txtDeepL = Configuration.TB_idDeepL.Text
            txtGoogle = Configuration.TB_idGoogle.Text
            txtBing = Configuration.TB_idBing.Text
            txtReversoT = Configuration.TB_idReversoT.Text
            txtReversoCtxt = Configuration.TB_idReversoCtxt.Text
            wheelOnly = CDec(Configuration.MTB_molette.Text)
            wheelCtrl = CDec(Configuration.MTB_moletteCtrl.Text)
            wheelMaj = CDec(Configuration.MTB_moletteMaj.Text)
            toucheDeplaGauche = Configuration.TB_deplaceGauche.Text
            ' The Tag of each key box holds the key value matching its displayed text, and the two
            ' are kept together.
            valDeplaGauche = Configuration.TB_deplaceGauche.Tag
            toucheDeplaDroite = Configuration.TB_deplaceDroite.Text
            valDeplaDroite = Configuration.TB_deplaceDroite.Tag
            toucheSymboleI = Configuration.TB_symbole_I.Text
            valSymboleI = Configuration.TB_symbole_I.Tag
            toleranceDuree = Configuration.NUD_toleranceDuree.Value
            ponctuation = Configuration.ChB_ponctuation.Checked
            masque = Configuration.TB_masque.Text

            ' With the line-length check turned on, both sides are checked again against the new
            ' settings and then redrawn.
            If MN_longueurLigne.Checked Then
                valoriser_lignes_trop_longues(False)
                valoriser_lignes_trop_longues(True)
                dessin_globale()
                DrawAudio()
            End If

            If Edition.Visible Then
                ' The handler is called directly so that the open edit window recomputes with the
                ' new settings.
                Edition.TB_texteDuree_TextChanged(Nothing, Nothing)
            End If

            ' tempo starts at the old value, so unreadable text keeps it and skips the rebuild
            ' below. 100 gives 4410, and 33 gives 1455.3, rounded to 1455.
            Dim tempo As Integer = DureeMinBlanc

            Try
                tempo = CInt(Configuration.MTB_Blancs.Text) * 44.1
            Catch ex As Exception

            End Try

            If tempo <> DureeMinBlanc Then
                DureeMinBlanc = tempo
                ' The table of silences depends on DureeMinBlanc and is rebuilt only when the
                ' value really changes.
                dresse_table_des_blancs()
            End If

            ' Settings are saved once the minimum silence has its new value too.
            sauve_valeurs()

        End If

    End Sub

    ''' <summary>
    ''' The clicked item's Tag holds the locale read from the language file. The interface is
    ''' switched, the choice is saved, and the help is shown again in the new language.
    ''' </summary>
    Private Sub MN_cf_langue_DropDownItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MN_cf_langue.DropDownItemClicked

        Dim locale As String = e.ClickedItem.Tag.ToString

        If locale <> "" Then
            init_langage(locale)
            langueInterface = locale
            sauve_config()
            ' The help page depends on the mode: aide(1) while a video is being played, aide(0)
            ' otherwise.
            If LectureVideo = True Then
                aide(1)
            Else
                aide(0)
            End If
            Me.Refresh()
        End If

    End Sub
    Private Sub MN_cf_editSeq_Click(sender As Object, e As EventArgs) Handles MN_cf_editSeq.Click

        EditSeq.Show()

    End Sub
    ''' <summary>
    ''' The language menu is rebuilt on every opening from the files in the Language folder, so
    ''' newly added files appear without a restart.
    ''' </summary>
    Private Sub MN_cf_langue_DropDownOpening(sender As System.Object, e As System.EventArgs) Handles MN_cf_langue.DropDownOpening

        MN_cf_langue.DropDownItems.Clear()
        Dim ListeDesFichiers As String() = Directory.GetFiles(rep_application & "\Language")

        For x As Integer = 0 To ListeDesFichiers.Length - 1
            Dim lignes As String() = IO.File.ReadAllLines(ListeDesFichiers(x))
            ' Only files whose first line is exactly "[Common]" are considered.
            If lignes(0) = "[Common]" Then
                Dim cpt As Integer = 0
                Dim tsmi As New ToolStripMenuItem
                For i As Integer = 1 To 10
                    If lignes(i).Contains("Title=") Then
                        tsmi.Text = lignes(i).Replace("Title=", "")
                        cpt += 1
                        If cpt = 2 Then Exit For Else Continue For
                    End If
                    If lignes(i).Contains("LocaleName=") Then
                        tsmi.Tag = lignes(i).Replace("LocaleName=", "")
                        cpt += 1
                        If cpt = 2 Then Exit For
                    End If
                Next
                ' A file gets an item only once two matching lines are found within those lines.
                ' Otherwise the item is dropped.
                If cpt = 2 Then
                    MN_cf_langue.DropDownItems.Add(tsmi)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' The check mark is flipped first and then decides whether the window is shown or closed, so
    ''' the menu and the window stay in step.
    ''' </summary>
    Private Sub MN_aff_fen_redecoupe_Click(sender As Object, e As EventArgs) Handles MN_aff_fen_redecoupe.Click

        MN_aff_fen_redecoupe.Checked = Not MN_aff_fen_redecoupe.Checked

        If MN_aff_fen_redecoupe.Checked = True Then
            DecoupeSub.Show()
        Else
            If DecoupeSub.Visible Then DecoupeSub.Close()
        End If

    End Sub

    Private Sub MN_aff_fen_edition_Click(sender As System.Object, e As System.EventArgs) Handles MN_aff_fen_edition.Click

        MN_aff_fen_edition.Checked = Not MN_aff_fen_edition.Checked

        If MN_aff_fen_edition.Checked = True Then
            ' inhibEdition is raised before Show so that the edit form can hold back its work
            ' until the interface is ready.
            inhibEdition = True 'attend que l'interface soit prête
            Edition.Show()
        Else
            If Edition.Visible Then Edition.Close()
        End If

    End Sub
    ''' <summary>
    ''' Only the check mark and the saved configuration change. Other code reads the flag.
    ''' </summary>
    Private Sub MN_cf_fenetreFree_Click(sender As Object, e As EventArgs) Handles MN_cf_fenetreFree.Click

        MN_cf_fenetreFree.Checked = Not MN_cf_fenetreFree.Checked
        sauve_config()

    End Sub
    ''' <summary>
    ''' Clicking the label opens the algorithm menu at the mouse position.
    ''' </summary>
    Private Sub Label_trad_Click(sender As Object, e As EventArgs) Handles Label_trad.Click

        CTM_algoTrad.Show(Cursor.Position)

    End Sub
    ''' <summary>
    ''' These five items act as a radio group: all are cleared, the clicked one is checked, and its
    ''' position gives ss_typeTrad from 0 to 4. The label is then updated and the choice saved.
    ''' </summary>
    Private Sub CTM_algoTrad_LV_seules_Click(sender As Object, e As EventArgs) Handles _
        CTM_algoTrad_LV_seules.Click, CTM_algoTrad_LV_et_symbole.Click, CTM_algoTrad_LV_et_manuel.Click,
        CTM_algoTrad_Ponctua_et_symboles.Click, CTM_algoTrad_Ponctua_et_manuel.Click

        CTM_algoTrad_LV_seules.Checked = False
        CTM_algoTrad_LV_et_symbole.Checked = False
        CTM_algoTrad_LV_et_manuel.Checked = False
        CTM_algoTrad_Ponctua_et_symboles.Checked = False
        CTM_algoTrad_Ponctua_et_manuel.Checked = False
        DirectCast(sender, ToolStripMenuItem).Checked = True

        If CTM_algoTrad_LV_seules.Checked = True Then ss_typeTrad = 0
        If CTM_algoTrad_LV_et_symbole.Checked = True Then ss_typeTrad = 1
        If CTM_algoTrad_LV_et_manuel.Checked = True Then ss_typeTrad = 2
        If CTM_algoTrad_Ponctua_et_symboles.Checked = True Then ss_typeTrad = 3
        If CTM_algoTrad_Ponctua_et_manuel.Checked = True Then ss_typeTrad = 4

        affiche_algoTrad()
        sauve_valeurs()

    End Sub
    ''' <summary>
    ''' Sets the label to the common header followed by the line for the current ss_typeTrad. A
    ''' value outside 0–4 leaves the label unchanged.
    ''' </summary>
    Public Sub affiche_algoTrad()

        Select Case ss_typeTrad
            Case 0 : Label_trad.Text = AlgoTrad00 & vbCrLf & AlgoTrad01
            Case 1 : Label_trad.Text = AlgoTrad00 & vbCrLf & AlgoTrad02
            Case 2 : Label_trad.Text = AlgoTrad00 & vbCrLf & AlgoTrad03
            Case 3 : Label_trad.Text = AlgoTrad00 & vbCrLf & AlgoTrad04
            Case 4 : Label_trad.Text = AlgoTrad00 & vbCrLf & AlgoTrad05
        End Select

    End Sub
    ''' <summary>
    ''' The two items are exclusive. The sender's name picks the item and sets soustitreLu to 0 for
    ''' the first or 1 for the second.
    ''' </summary>
    Private Sub MN_cf_videoSub_ref_Click(sender As Object, e As EventArgs) Handles MN_cf_videoSub_ref.Click, MN_cf_videoSub_sync.Click

        MN_cf_videoSub_ref.Checked = False
        MN_cf_videoSub_sync.Checked = False

        Select Case sender.name
            Case MN_cf_videoSub_ref.Name : soustitreLu = 0 : MN_cf_videoSub_ref.Checked = True
            Case MN_cf_videoSub_sync.Name : soustitreLu = 1 : MN_cf_videoSub_sync.Checked = True
        End Select

    End Sub

End Class
