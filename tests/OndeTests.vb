Imports System.Reflection

Public Class OndeTests

    ''' <summary>
    ''' The sound of Video(), extracted by the program.
    ''' </summary>
    Private Shared Sub ExtraitLeSon()
        ' Loads "Un" into row 0, so the tests have a subtitle before the sound is extracted.
        Charge(Srt("1000 --> 2000|Un"))
        Programme.AvecDialogue(Sub() F.MN_extract_wav.PerformClick(), Programme.Fichier(Video()))
        ' Extraction runs in the background: waits up to 20 s for the wave file field to be set
        ' and the progress bar to be hidden.
        Programme.Attend(Function() Programme.Champ("wavefile") IsNot Nothing AndAlso Not F.PB_extraction.Visible)
        ' Checking the box makes the panel draw the waves.
        Programme.Ui(Sub() F.ChB_MontreOndes.Checked = True)
    End Sub

    <Fact>
    Public Sub Le_son_extrait_de_la_video_est_lu_et_dessine()
        ExtraitLeSon()
        ' Mono 16-bit sound at 22050 Hz: 2 bytes per block, so 44100 bytes a second.
        Assert.Equal({1, 22050, 44100, 2, 16}, {CInt(Programme.Champ("channels")), CInt(Programme.Champ("samplerate")), Resynchro.Module1.fmtAvgBPS, CInt(Programme.Champ("fmtblockalign")), CInt(Programme.Champ("bitdepth"))})
        ' Four seconds at 44100 bytes a second, give or take 2000 bytes.
        Assert.InRange(Resynchro.Module1.DataSize, 4 * 44100 - 2000, 4 * 44100 + 2000)
        ' The search for "d" starts at byte 36, where the RIFF header and a plain fmt chunk end;
        ' the samples start 8 bytes after "d", past the "data" tag and its 4-byte size.
        Assert.Equal(CInt(Programme.Champ("debutDatas")), Array.IndexOf(File.ReadAllBytes(Resynchro.Module1.nomFile), CByte(AscW("d"c)), 36) + 8)
        ' One second of sound, one of silence: green above the middle line at 0.5 s, none at 1.5 s.
        Dim vert = Programme.Ui(Function()
                                    Dim image As Bitmap = CType(F.PB_Draw.Image, Bitmap)
                                    ' In the 60 s window, ms * width / 60000 is the pixel column;
                                    ' each pixel is read 10 px above the middle line.
                                    Return {500, 1500}.Select(Function(ms) image.GetPixel(CInt(ms * image.Width / 60000), image.Height \ 2 - 10).G > 150).ToArray()
                                End Function)
        Assert.Equal({True, False}, vert)
    End Sub

    <Fact>
    Public Sub Une_selection_a_la_souris_donne_un_sous_titre_a_ses_temps()
        ExtraitLeSon()
        Dim largeur As Integer = Programme.Ui(Function() F.PB_Draw.Width)
        Souris("MouseDown", MouseButtons.Left, 100)
        Souris("MouseMove", MouseButtons.Left, 200)
        Souris("MouseUp", MouseButtons.Left, 200)
        ' Dragging from 100 to 200 gives a selection 100 px wide over the panel's whole height.
        Assert.Equal(New Rectangle(100, 0, 100, Programme.Ui(Function() F.PB_Draw.Height)), Programme.Champ("Selection"))
        ' The subtitle made from the selection goes after Un, which stays in row 0.
        Clique(F.CTM_onde_ajout)
        ' 1 mn across the panel: pixel 100 is 100 * 60000 / width ms, cut to whole sample frames.
        Dim attendu As Integer = CInt(((CInt(100 * 44100 * 60.0 / largeur)) And &HFFFFFFFC) / 44.1)
        Assert.Equal("Un", Cellule(0, TEXTE))
        ' One millisecond either way covers the rounding.
        Assert.InRange(CInt(Cellule(1, START)), attendu - 1, attendu + 1)
    End Sub

    <Fact>
    Public Sub Le_zoom_suit_la_liste_la_selection_et_s_annule()
        ExtraitLeSon()
        Programme.Ui(Sub() F.CB_zoomH.Text = "10 s")
        ' "10 s" in the list sets a 10000 ms window.
        Assert.Equal({10000, 10}, {Resynchro.Module1.grapheTime, CInt(Resynchro.Module1.DureeWin)})
        ' The zoom level is milliseconds per pixel, checked to 3 decimals.
        Assert.Equal(10000 / Programme.Ui(Function() F.PB_Draw.Width), Resynchro.Module1.niv_zoom, 3)
        Souris("MouseDown", MouseButtons.Left, 100)
        Souris("MouseMove", MouseButtons.Left, 150)
        Clique(F.CTM_onde_zoom)
        ' 50 pixels of a 10 s window between 1000 and 2000 pixels wide last 250 to 500 ms.
        Assert.Equal("500 ms", Programme.Ui(Function() F.CB_zoomH.Text))
        ' The window now starts at pixel 100 of the old 10 s window, that is 100 * 10000 / width
        ' ms, within 1 ms.
        Assert.InRange(Resynchro.Module1.grapheStart, 100 * 10000 \ Programme.Ui(Function() F.PB_Draw.Width) - 1, 100 * 10000 \ Programme.Ui(Function() F.PB_Draw.Width) + 1)
        Clique(F.CTM_onde_clear)
        ' The selection is cleared to an empty rectangle.
        Assert.Equal(Rectangle.Empty, Programme.Champ("Selection"))
        ' The one-minute window is restored for the tests that follow.
        Programme.Ui(Sub() F.CB_zoomH.Text = "1 mn")
    End Sub

    <Fact>
    Public Sub La_molette_tournee_sur_le_panneau_le_fait_defiler()
        ' The second subtitle, at 90 s, gives time past the first minute to scroll to.
        Charge(Srt("1000 --> 2000|Un", "90000 --> 91000|Deux"))
        Dim molette = Function(delta As Integer)
                          Return Programme.Ui(Function()
                                                  ' The wheel goes to the grid, which has the focus, while the pointer is over the panel.
                                                  Cursor.Position = F.PB_Draw.PointToScreen(New Point(100, 10))
                                                  ' &H20A is WM_MOUSEWHEEL; the wheel delta goes in
                                                  ' the high word of wParam, 120 for one notch.
                                                  Dim m As Message = Message.Create(F.DGV_textes.Handle, &H20A, New IntPtr(delta << 16), IntPtr.Zero)
                                                  ' PreFilterMessage returns True when the form takes
                                                  ' the message for itself.
                                                  Return CType(F, IMessageFilter).PreFilterMessage(m)
                                              End Function)
                      End Function
        ' One notch forward moves the window's start past 0, and one notch back brings it back to
        ' 0.
        Assert.True(molette(120))
        Assert.True(Resynchro.Module1.grapheStart > 0)
        Assert.True(molette(-120))
        Assert.Equal(0, Resynchro.Module1.grapheStart)
    End Sub

    <Fact>
    Public Sub La_molette_sur_la_liste_ouverte_du_zoom_est_laissee_a_la_liste()
        Dim pris As Boolean = Programme.Ui(Function()
                                               ' The open list lies over the panel, and the wheel goes to it.
                                               F.CB_zoomH.DroppedDown = True
                                               ' The private field of the ComboBox that holds its
                                               ' open list control.
                                               Dim liste As Control = GetType(ComboBox).GetField("listbox_ctrl", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F.CB_zoomH)
                                               Cursor.Position = liste.PointToScreen(New Point(10, liste.Height - 10))
                                               Dim m As Message = Message.Create(liste.Handle, &H20A, New IntPtr(120 << 16), IntPtr.Zero)
                                               Try
                                                   Return CType(F, IMessageFilter).PreFilterMessage(m)
                                               Finally
                                                   ' The list is closed even if the filter throws, so
                                                   ' it does not stay open for later tests.
                                                   F.CB_zoomH.DroppedDown = False
                                               End Try
                                           End Function)
        ' False: the filter leaves the wheel to the list.
        Assert.False(pris)
    End Sub

    <Fact>
    Public Sub Le_mode_souris_passe_du_defilement_au_zoom()
        ' OnClick raises the label's Click event as a mouse click would.
        Dim clic = Sub() Programme.Ui(Sub() GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F.Lab_mode_souris, {EventArgs.Empty}))
        clic()
        ' The first click switches to zoom, Tag "1"; the second goes back to scrolling, Tag "0".
        Assert.Equal({"1", Resynchro.Module1.ModeSourisZoom}, Programme.Ui(Function() {CStr(F.Lab_mode_souris.Tag), F.Lab_mode_souris.Text}))
        clic()
        Assert.Equal({"0", Resynchro.Module1.ModeSourisScroll}, Programme.Ui(Function() {CStr(F.Lab_mode_souris.Tag), F.Lab_mode_souris.Text}))
    End Sub

    <Fact>
    Public Sub L_ecoute_deplace_le_curseur_et_X_marque_un_sous_titre()
        ExtraitLeSon()
        ' A click at x = 0 sets the listening position at the panel's left edge.
        Souris("MouseDown", MouseButtons.Left, 0)
        Souris("MouseUp", MouseButtons.Left, 0)
        Programme.Ui(Sub() F.BT_play.PerformClick())
        ' After the first click the button's Tag reads "Play", and after the second it reads
        ' "Stop".
        Assert.Equal("Play", Programme.Ui(Function() CStr(F.BT_play.Tag)))
        Threading.Thread.Sleep(300)
        ' The first "x", at about 300 ms, marks a start; the second, about 700 ms later, marks the
        ' end.
        Programme.Ui(Sub() SendKeys.SendWait("x"))
        Threading.Thread.Sleep(700)
        Programme.Ui(Sub() SendKeys.SendWait("x"))
        ' Playback has moved the position past 0.
        Assert.True(CInt(Programme.Champ("oldPosition")) > 0)
        Programme.Ui(Sub() F.BT_play.PerformClick())
        Assert.Equal("Stop", Programme.Ui(Function() CStr(F.BT_play.Tag)))
        ' The marked subtitle lasts about 700 ms; 400 to 1200 allows for the timing of the sleeps
        ' and the thread.
        Assert.InRange(CInt(Cellule(0, STOPS)) - CInt(Cellule(0, START)), 400, 1200)
    End Sub

End Class
