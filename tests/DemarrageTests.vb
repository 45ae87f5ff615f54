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
        Dim langue As ToolStripItem = Programme.Ui(Function() F.MN_cf_langue.DropDownItems.Cast(Of ToolStripItem).Single())
        Assert.Equal({"Français", "fr-FR"}, Programme.Ui(Function() {langue.Text, CStr(langue.Tag)}))
        ' A click in the open list raises DropDownItemClicked, which PerformClick does not under Mono.
        Programme.Ui(Sub() GetType(ToolStripDropDownItem).GetMethod("OnDropDownItemClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F.MN_cf_langue, {New ToolStripItemClickedEventArgs(langue)}))
        Programme.Ui(Sub() F.MN_cf_langue.HideDropDown())
        Assert.StartsWith("Espace : écouter", Programme.Ui(Function() F.TB_raccourcis.Text))
        Assert.Equal("Algo Trad:" & vbCrLf & "LV seules", Programme.Ui(Function() F.Label_trad.Text))
    End Sub

End Class
