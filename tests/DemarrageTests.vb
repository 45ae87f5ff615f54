''' <summary>
''' Checks, through the one window that Programme starts on its own thread, that the main window
''' comes up with its drawing panel and a 12-column grid and writes its configuration, that the
''' French language file is offered and applied, and that the language editor loads a source and a
''' translation and adds a key. Every read and action goes through Programme.Ui so that it runs on
''' the window's thread, and each file dialog is answered by the callback that AvecDialogue hands
''' it.
''' </summary>
Public Class DemarrageTests

    <Fact>
    Public Sub La_fenetre_principale_demarre_et_ecrit_sa_configuration()
        Assert.True(Programme.Ui(Function() F.Visible AndAlso F.PB_Draw.Image IsNot Nothing AndAlso F.DGV_textes.Columns.Count = 12))
        Assert.StartsWith("Resynchro : New", Programme.Ui(Function() F.Text))
        Assert.True(File.Exists(Resynchro.Module1.rep_application & "/Datas/ConfigResynchro.xml"))
    End Sub

    <Fact>
    Public Sub Le_fichier_de_langue_est_propose_puis_applique()
        Programme.Ui(Sub() F.MN_cf_langue.ShowDropDown())
        ' Single fails unless the opened list holds exactly one language item.
        Dim langue As ToolStripItem = Programme.Ui(Function() F.MN_cf_langue.DropDownItems.Cast(Of ToolStripItem).Single())
        Assert.Equal({"Français", "fr-FR"}, Programme.Ui(Function() {langue.Text, CStr(langue.Tag)}))
        ' A click in the open list raises DropDownItemClicked, which PerformClick does not under Mono.
        Programme.Ui(Sub() GetType(ToolStripDropDownItem).GetMethod("OnDropDownItemClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F.MN_cf_langue, {New ToolStripItemClickedEventArgs(langue)}))
        ' The list opened for the click is closed again so that it does not stay over the window
        ' for later tests.
        Programme.Ui(Sub() F.MN_cf_langue.HideDropDown())
        ' Once fr-FR is applied, the shortcut box and the translation label show their French
        ' texts.
        Assert.StartsWith("Espace : écouter", Programme.Ui(Function() F.TB_raccourcis.Text))
        Assert.Equal("Algo Trad:" & vbCrLf & "LV seules", Programme.Ui(Function() F.Label_trad.Text))
    End Sub

    <Fact>
    Public Sub L_editeur_de_langue_charge_une_source_sa_traduction_et_y_ajoute_une_cle()
        ' Both ini files get fresh GUID names in the temp folder, so that runs do not share files.
        Dim source As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".ini")
        Dim traduction As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".ini")
        File.WriteAllLines(source, {"[Common]", "Name=Essai", "LocaleName=xx-XX", "", "0001=Un", "[Menu]", "0002=Deux"})
        File.WriteAllLines(traduction, {"[Common]", "Name=Test"})
        Dim langage = Programme.Ui(Function() Resynchro.My.MyProject.Forms.Langage)
        Clique(F.MN_cf_editLangue)
        ' A function rather than a value, so that each call reads the grid anew: each row becomes
        ' its cells 1, 2 and 3 joined by "=".
        Dim lignes = Function() Programme.Ui(Function() langage.DGV_langue.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value & "=" & r.Cells(2).Value & "=" & r.Cells(3).Value).ToArray())
        ' Loaded again, the source takes the place of the first load.
        Programme.AvecDialogue(Sub() langage.TSM_charge_lng_source.PerformClick(), Programme.Fichier(source))
        Programme.AvecDialogue(Sub() langage.TSM_charge_lng_source.PerformClick(), Programme.Fichier(source))
        ' Seven rows, one for each line of the source including its blank line, and not fourteen
        ' from the two loads.
        Assert.Equal(7, lignes().Length)
        ' A translation shorter than the four header lines fills the lines it has.
        Programme.AvecDialogue(Sub() langage.TSM_charge_lng_dest.PerformClick(), Programme.Fichier(traduction))
        ' Source "Name=Essai" sits beside translation "Name=Test"; the third row has no
        ' translation line, which leaves its last part empty.
        Assert.Equal({"=[Common]=[Common]", "Name=Essai=Name=Test", "=LocaleName=xx-XX="}, lignes().Take(3))
        ' A new key follows the highest number; the header's "Name" is no number.
        Programme.Ui(Sub()
                         langage.DGV_langue.ClearSelection()
                         langage.DGV_langue.Rows(4).Cells(2).Selected = True
                         langage.CTM_insere_index_au_dessus.PerformClick()
                     End Sub)
        ' Row 4 held key 0001; the row inserted above it takes 0003, one past the source's highest
        ' key 0002, with both texts empty.
        Assert.Equal("0003==", lignes()(4))
        Programme.Ui(Sub() langage.Close())
    End Sub

End Class
