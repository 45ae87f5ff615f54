Public Class SelectionTests

    Private Shared Function Trois() As String
        Return Srt("1000 --> 2000|Un", "3000 --> 4000|Deux", "5000 --> 6000|Trois")
    End Function

    ''' <summary>
    ''' The x of a time in the panel, which shows 1 mn, and a y low in the band of the subtitles to
    ''' resynchronise.
    ''' </summary>
    Private Shared Function X(ms As Integer) As Integer
        Return Programme.Ui(Function() ms * F.PB_Draw.Width \ 60000)
    End Function

    Private Shared Function Bas() As Integer
        Return Programme.Ui(Function() F.PB_Draw.Height - 8)
    End Function

    Private Shared Function Pas() As Integer
        Return Programme.Ui(Function() CType(Programme.Champ("undo"), IList).Count)
    End Function

    Private Shared Function Pixel(ms As Integer) As Integer
        Return Programme.Ui(Function() CType(F.PB_Draw.Image, Bitmap).GetPixel(X(ms), Bas()).ToArgb())
    End Function

    ''' <summary>
    ''' The items that the panel's menu offers when it opens on the band of the subtitles, or
    ''' Nothing when it does not open.
    ''' </summary>
    Private Shared Function Menu() As String()
        Return Programme.Ui(Function()
                                F.CTM_pb.Show(F.PB_Draw, New Point(X(500), Bas()))
                                If Not F.CTM_pb.Visible Then Return Nothing
                                F.CTM_pb.Close()
                                Return F.CTM_pb.Items.OfType(Of ToolStripMenuItem).Where(Function(i) i.Available).Select(Function(i) i.Name).ToArray()
                            End Function)
    End Function

    <Fact>
    Public Sub Le_sous_titre_choisi_se_montre_dans_le_panneau_le_menu_et_la_fenetre_d_edition()
        Charge(Trois(), Srt("1000 --> 2000|One"))
        Clique(F.MN_aff_fen_edition)
        Souris("MouseDown", MouseButtons.Left, X(3900), Bas())
        Souris("MouseUp", MouseButtons.Left, X(3900), Bas())
        Assert.Equal({Color.DarkGreen.ToArgb(), Color.Black.ToArgb()}, {Pixel(3900), Pixel(5900)})
        Assert.Equal({"CTM_pb_del_comble"}, Menu())
        ' The edit window shows the subtitle, and its OK changes it in one undo step.
        Dim avant As Integer = Pas()
        Programme.Ui(Sub()
                         With Resynchro.My.MyProject.Forms.Edition
                             Assert.Equal({"1", "1000", "Deux"}, {CStr(.TB_buffer.Tag), .TB_duree.Text, .TB_buffer.Text})
                             ' A duration being typed shows no overrun until it is a number.
                             .TB_duree.Text = "1000a"
                             Assert.Equal("", .TB_depassDuree.Text)
                             .TB_duree.Text = "1000"
                             ' A line break typed under Mono is LF.
                             .TB_texte.Text = "Deux" & vbLf & "bis"
                             Assert.Equal({"4", "3"}, {CStr(.DGV_longueur.Rows(0).Cells(0).Value), CStr(.DGV_longueur.Rows(1).Cells(0).Value)})
                             .BT_ok.PerformClick()
                         End With
                     End Sub)
        Assert.Equal({"Deux|bis", (avant + 1).ToString}, {Cellule(1, TEXTE), Pas().ToString})
        Clique(F.MN_aff_fen_edition)
        ' Dragged on to the next subtitle: two neighbours may be joined.
        Souris("MouseMove", MouseButtons.Left, X(5500), Bas())
        Assert.Equal(Color.DarkGreen.ToArgb(), Pixel(5900))
        Assert.Equal({"CTM_pb_del_comble", "CTM_pb_deux_en_un"}, Menu())
        ' A click between the boxes clears the selection, on the panel too: the menu has nothing to
        ' offer and stays shut.
        Souris("MouseDown", MouseButtons.Left, X(2500), Bas())
        Souris("MouseUp", MouseButtons.Left, X(2500), Bas())
        Assert.Equal({Color.Black.ToArgb(), Color.Black.ToArgb()}, {Pixel(3900), Pixel(5900)})
        Assert.Null(Menu())
        ' It opens again on the next box chosen.
        Souris("MouseDown", MouseButtons.Left, X(1500), Bas())
        Assert.Equal({"CTM_pb_del_comble"}, Menu())
    End Sub

    <Fact>
    Public Sub Un_texte_tape_se_dessine_et_s_annule_en_un_pas_sans_pas_de_chargement_d_annulation_ni_de_cellule_inchangee()
        Charge(Trois(), Srt("1000 --> 2000|One"))
        ' One step for each file loaded.
        Assert.Equal(2, Pas())
        Clique(F.MN_longueurLigne)
        Dim dessin As Integer = Pixel(3100)
        Programme.Ui(Sub()
                         F.DGV_textes.CurrentCell = F.DGV_textes.Rows(1).Cells(TEXTE)
                         F.DGV_textes.BeginEdit(True)
                         F.DGV_textes.EditingControl.Text = New String("x"c, 45)
                         F.DGV_textes.EndEdit()
                     End Sub)
        Assert.Equal(3, Pas())
        Assert.Equal(Programme.Ui(Function() F.coul_nbCarac), Couleur(1, TEXTE))
        Assert.NotEqual(dessin, Pixel(3100))
        Clique(F.MN_undo)
        Assert.Equal({"Deux", "3"}, {Cellule(1, TEXTE), Pas().ToString})
        ' The cell opened and left without a change drops nothing that can be brought back.
        Programme.Ui(Sub()
                         F.DGV_textes.CurrentCell = F.DGV_textes.Rows(1).Cells(TEXTE)
                         F.DGV_textes.BeginEdit(True)
                         F.DGV_textes.CurrentCell = F.DGV_textes.Rows(0).Cells(TEXTE)
                     End Sub)
        Clique(F.MN_redo)
        Assert.Equal(New String("x"c, 45), Cellule(1, TEXTE))
        Clique(F.MN_longueurLigne)
    End Sub

End Class
