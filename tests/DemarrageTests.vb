Public Class DemarrageTests

    <Fact>
    Public Sub La_fenetre_principale_demarre_et_ecrit_sa_configuration()
        Assert.True(Programme.Ui(Function() F.Visible AndAlso F.PB_Draw.Image IsNot Nothing AndAlso F.DGV_textes.Columns.Count = 12))
        Assert.StartsWith("Resynchro : New", Programme.Ui(Function() F.Text))
        Assert.True(File.Exists(Resynchro.Module1.rep_application & "/Datas/ConfigResynchro.xml"))
    End Sub

End Class
