''' <summary>
''' Drives the editing features of the main window as a user would: most tests load generated .srt
''' files into a fresh project through the menus, act through menu items, then read grid cells back
''' by the column constants of Utilisateur. The tests cover undo and redo, colouring of long lines
''' and of vous and tu, time shifts, frame-rate conversion, overlap cutting, alignment on the
''' reference, removal of hearing-impaired text, file encodings, project saving and stored
''' preferences, each against worked values. Dialogs are answered through Programme.AvecDialogue.
''' Colours are checked both in the cell style and, through Ecran, in the pixels actually painted.
''' </summary>
Public Class EditionTests

    Private Shared Function Trois() As String
        ' Three one-second subtitles two seconds apart; the path of the written temp file is
        ' returned.
        Return Srt("1000 --> 2000|Un", "3000 --> 4000|Deux", "5000 --> 6000|Trois")
    End Function

    ''' <summary>
    ''' The colour that the screen shows at the right end of a grid cell once the window has
    ''' painted what it was asked to.
    ''' </summary>
    Private Shared Function Ecran(ligne As Integer, colonne As Integer) As Integer
        Return Programme.Ui(Function()
                                ' Pending paint messages run first, so the screen shows the grid's
                                ' current state before it is read.
                                Application.DoEvents()
                                Dim cadre As Rectangle = F.DGV_textes.RectangleToScreen(F.DGV_textes.GetCellDisplayRectangle(colonne, ligne, False))
                                Using image As New Bitmap(1, 1), dessin As Graphics = Graphics.FromImage(image)
                                    ' One pixel, 5 px left of the cell's right edge at mid-height,
                                    ' is copied from the screen into the 1×1 bitmap.
                                    dessin.CopyFromScreen(cadre.Right - 5, cadre.Top + cadre.Height \ 2, 0, 0, New Size(1, 1))
                                    Return image.GetPixel(0, 0).ToArgb()
                                End Using
                            End Function)
    End Function

    <Fact>
    Public Sub Annuler_et_retablir_parcourent_les_modifications()
        Charge(Trois())
        Selectionne(New Point(TEXTE, 1))
        ' Removing row 1 and closing the gap moves Trois up into row 1.
        Clique(F.CTM_pb_del_comble)
        Assert.Equal("Trois", Cellule(1, TEXTE))
        Clique(F.MN_undo)
        Assert.Equal("Deux", Cellule(1, TEXTE))
        Clique(F.MN_redo)
        Assert.Equal("Trois", Cellule(1, TEXTE))
        ' The toolbar buttons walk the same history as the menu items.
        Programme.Ui(Sub() F.BT_undo.PerformClick())
        Assert.Equal("Deux", Cellule(1, TEXTE))
        Programme.Ui(Sub() F.BT_redo.PerformClick())
        Assert.Equal("Trois", Cellule(1, TEXTE))
    End Sub

    <Fact>
    Public Sub Une_modification_apres_annulation_efface_ce_qui_pouvait_etre_retabli_et_la_pile_reste_bornee()
        Charge(Trois())
        Selectionne(New Point(TEXTE, 0))
        Clique(F.CTM_pb_del_comble)
        Clique(F.MN_undo)
        ' A new modification made after the undo, so the first deletion can no longer be redone.
        Clique(F.MN_entendants3)
        Selectionne(New Point(TEXTE, 2))
        Clique(F.CTM_pb_del_comble)
        Clique(F.MN_undo)
        ' Of the two redos only one has a step to bring back, the deletion of row 2, so row 0
        ' keeps Un.
        Clique(F.MN_redo)
        Clique(F.MN_redo)
        Assert.Equal("Un", Cellule(0, TEXTE))
        Assert.Equal("-", Cellule(2, 0))
        ' 25 modifications in a row, yet the undo list keeps 20 entries.
        For i As Integer = 1 To 25
            Clique(F.MN_insertNumLi)
        Next
        Assert.Equal(20, Programme.Ui(Function() CType(Programme.Champ("undo"), IList).Count))
    End Sub

    <Fact>
    Public Sub Les_lignes_trop_longues_sont_marquees_puis_demarquees()
        ' Text rows: one line of 38 characters, two lines of 39, and one italic line of 37 letters
        ' and a full stop; reference rows: a short line, then a line of 41 and a line "x".
        Dim trenteHuit As String = New String("a"c, 38)
        Charge(Srt("1000 --> 2000|" & trenteHuit, "3000 --> 4000|" & New String("b"c, 39) & "|" & New String("c"c, 39), "5000 --> 6000|<i>" & New String("d"c, 37) & ".</i>"),
               Srt("1000 --> 2000|court", "3000 --> 4000|" & New String("e"c, 41) & "|x"))
        Clique(F.MN_longueurLigne)
        Dim marque As Color = Programme.Ui(Function() F.coul_nbCarac)
        Assert.True(Programme.Ui(Function() F.MN_longueurLigne.Checked))
        ' Only the 38-character single line is marked among the texts, and only the line of 41
        ' among the references.
        Assert.Equal({marque, Color.Empty, Color.Empty}, {Couleur(0, TEXTE), Couleur(1, TEXTE), Couleur(2, TEXTE)})
        Assert.Equal({Color.Empty, marque}, {Couleur(0, REF), Couleur(1, REF)})
        ' The marking must reach the painted cell, not only its style.
        Assert.Equal(marque.ToArgb(), Ecran(0, TEXTE))
        Clique(F.MN_longueurLigne)
        Assert.Equal(Color.Empty, Couleur(0, TEXTE))
        ' Unmarked, the cell paints white again.
        Assert.Equal(Color.White.ToArgb(), Ecran(0, TEXTE))
        Assert.Equal(Color.Empty, Couleur(1, REF))
    End Sub

    <Fact>
    Public Sub Vous_et_tu_sont_colores_chacun_de_sa_couleur()
        ' The reference is longer: its last row has no text to resynchronise.
        Charge(Srt("1000 --> 2000|Vous venez ?", "3000 --> 4000|Tu viens ?", "5000 --> 6000|Tu sais,|vous aussi.", "7000 --> 8000|Tout un turc."),
               Srt("1000 --> 2000|a", "3000 --> 4000|b", "5000 --> 6000|c", "7000 --> 8000|d", "9000 --> 9500|Are you?"))
        ' Row 0 has vous, row 1 tu, row 2 both; row 3 has neither word even though "turc" begins
        ' with "tu", and row 4 exists only for the reference and has no text.
        Clique(F.MN_VousTu)
        Assert.Equal(Programme.Ui(Function() {F.coul_vous, F.coul_tu, F.coul_tvous, Color.Empty, Color.Empty}),
                     {Couleur(0, TEXTE), Couleur(1, TEXTE), Couleur(2, TEXTE), Couleur(3, TEXTE), Couleur(4, TEXTE)})
        Assert.Equal(Programme.Ui(Function() F.coul_tvous.ToArgb()), Ecran(2, TEXTE))
        Clique(F.MN_VousTu)
        Assert.Equal(Color.Empty, Couleur(2, TEXTE))
        Assert.Equal(Color.White.ToArgb(), Ecran(2, TEXTE))
    End Sub

    <Fact>
    Public Sub Annuler_une_reference_plus_longue_puis_reunir_les_deux_derniers_sous_titres()
        Charge(Srt("1000 --> 2000|Un", "3000 --> 4000|Deux", "5000 --> 6000|Trois", "7000 --> 8000|Quatre", "9000 --> 10000|Cinq", "11000 --> 12000|Six"),
               Srt("1000 --> 2000|1", "3000 --> 4000|2", "5000 --> 6000|3", "7000 --> 8000|4", "9000 --> 10000|5", "11000 --> 12000|6", "13000 --> 14000|7"))
        ' The undo takes back the reference load: its seventh row goes, six rows remain, and row 5
        ' keeps Six with no reference.
        Clique(F.MN_undo)
        Assert.Equal({"6", "Six", ""}, {Programme.Ui(Function() F.DGV_textes.Rows.Count).ToString, Cellule(5, TEXTE), Cellule(5, REF) & ""})
        Selectionne(New Point(TEXTE, 4), New Point(TEXTE, 5))
        ' Rows 4 and 5 merge: their texts are joined with "|" and row 5's end, 12000, is kept.
        Clique(F.CTM_pb_deux_en_un)
        Assert.Equal({"Cinq|Six", "12000"}, {Cellule(4, TEXTE), Cellule(4, STOPS)})
        ' The six texts become five non-empty ones.
        Assert.Equal(5, Programme.Ui(Function() F.DGV_textes.Rows.Cast(Of DataGridViewRow).Count(Function(r) CStr(r.Cells(TEXTE).Value) <> "")))
    End Sub

    <Fact>
    Public Sub Ajouter_une_duree_decale_les_sous_titres_a_resynchroniser()
        Charge(Trois(), Srt("1000 --> 2000|One"))
        Programme.AvecDialogue(Sub() F.MN_ajout_duree.PerformClick(),
                               Sub(d)
                                   ' -500 ms moves start 1000 to 500 and stop 6000 to 5500; the
                                   ' reference start stays at 1000.
                                   Resynchro.My.MyProject.Forms.offset.NUD_offset.Value = -500
                                   Resynchro.My.MyProject.Forms.offset.BT_ok.PerformClick()
                               End Sub)
        Assert.Equal({"500", "00:00:00.500", "5500", "1000"}, {Cellule(0, START), Cellule(0, DEBUT), Cellule(2, STOPS), Cellule(0, REF_START)})
        Clique(F.MN_undo)
        Assert.Equal("1000", Cellule(0, START))
        ' Closed by its close box, the dialog shown again changes nothing.
        Programme.AvecDialogue(Sub() F.MN_ajout_duree.PerformClick(), Sub(d) d.Close())
        Assert.Equal("1000", Cellule(0, START))
    End Sub

    <Fact>
    Public Sub Le_changement_de_frequence_convertit_les_colonnes_cochees()
        Charge(Trois(), Srt("1000 --> 2000|One"))
        Programme.AvecDialogue(Sub() F.MN_framerate.PerformClick(),
                               Sub(d)
                                   With Resynchro.My.MyProject.Forms.framerate
                                       ' From 25 to 23.976 fps times are scaled by 25/23.976: 1000
                                       ' becomes 1042.7, shown as 1043, and 6000 becomes 6256; the
                                       ' reference is unchecked, so it stays at 1000.
                                       .CB_fa.Text = "25"
                                       .CB_fv.Text = "23.976"
                                       .ChB_resync.Checked = True
                                       .ChB_ref.Checked = False
                                       .BT_ok.PerformClick()
                                   End With
                               End Sub)
        Assert.Equal({"1043", "00:00:01.043", "6256", "1000"}, {Cellule(0, START), Cellule(0, DEBUT), Cellule(2, STOPS), Cellule(0, REF_START)})
    End Sub

    <Fact>
    Public Sub Les_chevauchements_sont_coupes_en_leur_milieu()
        ' Row 0 ends at 5000 and row 1 starts at 4899: both meet at (5000 + 4899) / 2 = 4949.5,
        ' shown as 4950; rows 1 and 2 touch at 6000 without overlapping and stay as they are.
        Charge(Srt("1000 --> 5000|Un", "4899 --> 6000|Deux", "6000 --> 7000|Trois"))
        Programme.AvecDialogue(Sub() F.MN_chevauchement.PerformClick(), Sub(d) d.Close())
        Assert.Equal({"4950", "4950", "6000", "6000"}, {Cellule(0, STOPS), Cellule(1, START), Cellule(1, STOPS), Cellule(2, START)})
    End Sub

    <Fact>
    Public Sub Aligner_la_selection_recale_le_texte_sur_la_reference()
        Charge(Trois(), Srt("1200 --> 2100|One", "3300 --> 4000|Two"))
        ' Text row 1 (3000) aligned on reference row 1 (3300) moves by +300 ms to 3300–4300, while
        ' rows 0 and 2 keep 1000 and 5000.
        Selectionne(New Point(TEXTE, 1), New Point(REF, 1))
        Clique(F.CTM_pb_aligne_sel)
        Assert.Equal({"1000", "3300", "4300", "5000"}, {Cellule(0, START), Cellule(1, START), Cellule(1, STOPS), Cellule(2, START)})
    End Sub

    <Fact>
    Public Sub Les_textes_pour_malentendants_sont_retires_une_etape_a_la_fois()
        Charge(Srt("1000 --> 2000|[Porte]|- JOHN : Bonjour (rires)", "3000 --> 4000|Il est 10:30 -- non.|{Note} <b>Oui</b>"))
        ' The first step drops the bracketed line [Porte], leaving only the second line in the
        ' cell.
        Clique(F.MN_entendants1_01)
        Assert.Equal("- JOHN : Bonjour (rires)", Cellule(0, TEXTE))
        Clique(F.MN_entendants1_02)
        Clique(F.MN_entendants1_03)
        Clique(F.MN_entendants1_04)
        ' By the fourth step the {Note} line is gone and the <b> tags are stripped, leaving Oui.
        Assert.Equal("Il est 10:30 -- non.|Oui", Cellule(1, TEXTE))
        Clique(F.MN_entendants2)
        Clique(F.MN_entendants3)
        ' The speaker name and "(rires)" are gone, and "--" has become "...".
        Assert.Equal({"- Bonjour", "Il est 10:30 ... non.|Oui"}, {Cellule(0, TEXTE), Cellule(1, TEXTE)})
        ' One undo takes back only the last step, which brings "--" back.
        Clique(F.MN_undo)
        Assert.Equal("Il est 10:30 -- non.|Oui", Cellule(1, TEXTE))
    End Sub

    <Fact>
    Public Sub Le_codage_coche_est_celui_du_fichier_sauvegarde()
        Charge(Trois())
        Clique(F.MN_codage_unicode)
        ' Checking Unicode unchecks UTF-8: only one encoding is checked at a time.
        Assert.Equal({False, True}, Programme.Ui(Function() {F.MN_codage_UTF8.Checked, F.MN_codage_unicode.Checked}))
        Dim sauve As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".srt")
        Programme.AvecDialogue(Sub() F.MN_sauve_fichier.PerformClick(), Programme.Fichier(sauve))
        Dim octets As Byte() = File.ReadAllBytes(sauve)
        ' FF FE is the UTF-16 little-endian byte order mark written with Encoding.Unicode.
        Assert.Equal({&HFF, &HFE}, {octets(0), octets(1)})
        ' The saved .srt writes its times with a comma before the milliseconds.
        Assert.Contains("00:00:03,000 --> 00:00:04,000" & Environment.NewLine & "Deux", Text.Encoding.Unicode.GetString(octets))
        ' UTF-8 is checked again, as the shared window keeps this setting for the tests that
        ' follow.
        Clique(F.MN_codage_UTF8)
    End Sub

    <Fact>
    Public Sub Le_codage_ANSI_ecrit_et_relit_la_page_de_code_windows()
        Charge(Srt("1000 --> 2000|Été"))
        Clique(F.MN_codage_ANSI)
        Dim sauve As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".srt")
        Programme.AvecDialogue(Sub() F.MN_sauve_fichier.PerformClick(), Programme.Fichier(sauve))
        Clique(F.MN_codage_UTF8)
        Dim octets As Byte() = File.ReadAllBytes(sauve)
        ' No byte order mark: the file begins directly with the subtitle number 1.
        Assert.Equal(CByte(AscW("1"c)), octets(0))
        ' In code page 1252, É is C9 and é is E9, with "t" (74) between them in "Été".
        Assert.Equal({&HC9, &H74, &HE9}, octets.Skip(Array.IndexOf(octets, CByte(&HC9))).Take(3).Select(Function(o) CInt(o)))
        ' A subtitle written by a Windows program in its ANSI code page keeps its accents, and the
        ' last lines of its last subtitle with no blank line after them.
        File.WriteAllText(sauve, "1" & vbCrLf & "00:00:01,000 --> 00:00:02,000" & vbCrLf & "Déjà vu" & vbCrLf & "encore" & vbCrLf, Text.Encoding.GetEncoding(1252))
        ' The file written above is loaded as the text to resynchronise.
        Charge(sauve)
        Assert.Equal("Déjà vu|encore", Cellule(0, TEXTE))
    End Sub

    <Fact>
    Public Sub Inserer_ou_dupliquer_la_reference_garde_le_texte_au_meme_debut_et_insere_la_suite()
        Charge(Srt("1000 --> 2000|Un", "5000 --> 6000|Cinq"), Srt("1000 --> 2000|One", "3000 --> 4000|Two"))
        ' An empty subtitle where one already starts leaves its text.
        Selectionne(New Point(REF, 0))
        ' The empty subtitle's start equals Un's start, so Un stays in row 0.
        Clique(F.CTM_pb_insert_st_vide)
        Assert.Equal("Un", Cellule(0, TEXTE))
        ' The duplicated reference replaces the text that starts with it, and the next one is inserted.
        Selectionne(New Point(REF, 0), New Point(REF, 1))
        Clique(F.CTM_pb_duplique_st)
        ' One replaces Un, which starts at the same 1000; Two, at 3000, is inserted before Cinq.
        Assert.Equal({"One", "Two", "Cinq"}, {Cellule(0, TEXTE), Cellule(1, TEXTE), Cellule(2, TEXTE)})
    End Sub

    <Fact>
    Public Sub Un_projet_sauvegarde_se_recharge_a_l_identique()
        Charge(Trois(), Srt("1000 --> 2000|<i>One</i>|two", "3000 --> 4000|Three", "5000 --> 6000|Four", "7000 --> 8000|Five"))
        ' A GUID in the name keeps each run's project file apart from the others.
        Dim nom As String = "Essai" & Guid.NewGuid().ToString("N")
        Programme.AvecDialogue(Sub() F.MN_sauve_projet.PerformClick(),
                               Sub(d)
                                   Resynchro.My.MyProject.Forms.NouveauProjet.TB_nom.Text = nom
                                   Resynchro.My.MyProject.Forms.NouveauProjet.BT_ok.PerformClick()
                               End Sub)
        ' The whole grid is kept as text before it is cleared and reloaded.
        Dim avant = Grille()
        Nouveau()
        Assert.Equal(0, Programme.Ui(Function() F.DGV_textes.Rows.Count))
        Programme.AvecDialogue(Sub() F.MN_charge_projet.PerformClick(), Programme.Fichier(Resynchro.Module1.rep_application & "/Projets/" & nom & ".xml"))
        ' Every cell of the reloaded project, in the same order, equals the saved one.
        Assert.Equal(avant, Grille())
        ' The window title takes the project's name.
        Assert.Equal("Resynchro : " & nom, Programme.Ui(Function() F.Text))
    End Sub

    Private Shared Function Grille() As String()
        ' Every cell of every row, row after row, in one flat array of strings.
        Return Programme.Ui(Function() F.DGV_textes.Rows.Cast(Of DataGridViewRow).SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value))).ToArray())
    End Function

    <Fact>
    Public Sub Les_preferences_se_retrouvent_au_demarrage_suivant()
        ' DureeMinBlanc holds 44.1 times the milliseconds typed in the dialog, so dividing gives
        ' back the dialog's value.
        Dim avant As Object() = {Resynchro.Module1.ponctuation, CInt(Val(Resynchro.Module1.DureeMinBlanc) / 44.1)}
        Dim preferences = Sub(ponctuation As Boolean, blanc As Integer)
                              Programme.AvecDialogue(Sub() F.MN_cf_confVal.PerformClick(),
                                                     Sub(d)
                                                         With Resynchro.My.MyProject.Forms.Configuration
                                                             .ChB_ponctuation.Checked = ponctuation
                                                             .MTB_Blancs.Text = blanc.ToString
                                                             .BT_ok.PerformClick()
                                                         End With
                                                     End Sub)
                          End Sub
        Try
            ' Both preferences are changed: punctuation flipped and the blank duration raised by
            ' 100 ms.
            preferences(Not avant(0), avant(1) + 100)
            ' What the next start reads back.
            Resynchro.Module1.ponctuation = avant(0)
            ' Zeroed, so that only the reload below can bring the saved value back.
            Resynchro.Module1.DureeMinBlanc = 0
            ' charge_valeurs reads the stored preferences, as the program does at start.
            Programme.Ui(Sub() GetType(Resynchro.Main).GetMethod("charge_valeurs", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, Nothing))
            Assert.Equal(Not avant(0), Resynchro.Module1.ponctuation)
            Assert.Equal(CInt((avant(1) + 100) * 44.1), CInt(Resynchro.Module1.DureeMinBlanc))
        Finally
            ' The old preferences are saved again even when an assertion fails, as the later tests
            ' share them.
            preferences(avant(0), avant(1))
        End Try
    End Sub

    <Fact>
    Public Sub Le_journal_prend_la_place_des_raccourcis_et_s_efface()
        ' The log and its clear button take the place of the shortcut box.
        Clique(F.MN_cf_infos)
        Assert.Equal({True, True, False}, Programme.Ui(Function() {F.TB_log.Visible, F.BT_clear.Visible, F.TB_raccourcis.Visible}))
        Programme.Ui(Sub() F.BT_clear.PerformClick())
        Assert.Equal("", Programme.Ui(Function() F.TB_log.Text))
        Clique(F.MN_cf_infos)
        ' A second click hides the log and brings the shortcuts back.
        Assert.Equal({False, True}, Programme.Ui(Function() {F.TB_log.Visible, F.TB_raccourcis.Visible}))
    End Sub

End Class
