Imports System.Reflection

Public Class TraductionTests

    ''' <summary>
    ''' Clicks item with the translator whose window the menus would have found; it is forgotten at
    ''' once, before Timer_surveillance looks for that window, which is not there.
    ''' </summary>
    Private Shared Sub Traduit(item As ToolStripItem, traducteur As String)
        Dim choix As FieldInfo = GetType(Resynchro.Main).GetField("sequenceTrad", BindingFlags.NonPublic Or BindingFlags.Instance)
        Programme.Ui(Sub()
                         choix.SetValue(F, traducteur)
                         item.PerformClick()
                         choix.SetValue(F, "")
                     End Sub)
        Programme.Attend(Function() Not F.Timer_traduction.Enabled, 5)
    End Sub

    ''' <summary>
    ''' What the translator window leaves in the clipboard, read at the end of its sequence.
    ''' </summary>
    Private Shared Sub Reponse(texte As String)
        Programme.Ui(Sub()
                         Clipboard.SetText(texte)
                         GetType(Resynchro.Main).GetMethod("lance_timer_clipboard", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, Nothing)
                     End Sub)
        Programme.Attend(Function() Not F.Timer_clipboard.Enabled, 5)
        Threading.Thread.Sleep(300)
    End Sub

    Private Shared Function Journal() As String
        Return Programme.Ui(Function() F.TB_log.Text)
    End Function

    <Fact>
    Public Sub Les_sous_titres_traduits_s_inserent_en_vis_a_vis_de_la_reference()
        Charge(Srt("1000 --> 2000|Un"), Srt("1200 --> 2300|<i>Hello</i>|world", "2500 --> 3000|Bye"))
        Selectionne(New Point(REF, 0), New Point(REF, 1))
        Programme.Ui(Sub() F.BT_clear.PerformClick())
        Traduit(F.CTM_pb_insert_st_traduit, "bing")
        ' The sequence of Datas\Sequences\bing.txt was read, the first text sent through the clipboard,
        ' and without a translator window here the run stops and says why.
        Assert.Equal(File.ReadAllLines(Resynchro.Module1.rep_application & "/Datas/Sequences/bing.txt"), CType(Programme.Champ("seq"), String()))
        Assert.Equal("(i)Hello(/i) world", Programme.Ui(Function() Clipboard.GetText()))
        Assert.Contains("GetWindowRect", Journal())
        Reponse("(i)Bonjour(/i) le monde, comment allez-vous ce matin ?")
        Assert.Equal({"1200", "2300", "<i>Bonjour</i> le monde, comment|allez-vous ce matin ?"}, {Cellule(1, START), Cellule(1, STOPS), Cellule(1, TEXTE)})
    End Sub

    <Fact>
    Public Sub La_reference_est_remplacee_par_sa_traduction()
        Charge(Srt("1000 --> 2000|Un"), Srt("1200 --> 2300|Hello", "2500 --> 3000|Bye"))
        Selectionne(New Point(REF, 1))
        Traduit(F.CTM_pb_traduit_st_ref, "deepL")
        Assert.Equal("Bye", Programme.Ui(Function() Clipboard.GetText()))
        Reponse("Au revoir")
        Assert.Equal({"Hello", "Au revoir"}, {Cellule(0, REF), Cellule(1, REF)})
        ' Reverso Context takes the selected subtitle the same way.
        Selectionne(New Point(REF, 0))
        Clique(F.CTM_pb_traduit_context)
        Assert.Equal("Hello", Programme.Ui(Function() Clipboard.GetText()))
        Reponse("Bonjour")
        Assert.Equal("Bonjour", Cellule(0, REF))
    End Sub

    <Fact>
    Public Sub Les_sous_titres_concatenes_sont_traduits_puis_redecoupes()
        Charge(Srt("5000 --> 6000|Cinq"), Srt("1000 --> 2000|One|more", "2500 --> 3000|Two"))
        Selectionne(New Point(REF, 0), New Point(REF, 1))
        Traduit(F.CTM_pb_insert_regroup_st, "google")
        Assert.Equal("One|more" & vbCrLf & "Two", Programme.Ui(Function() Clipboard.GetText()))
        Reponse("Un de plus" & vbLf & "Deux")
        ' My.Forms is kept per thread: the program's windows are those of its own thread.
        Dim decoupe = Programme.Ui(Function() Resynchro.My.MyProject.Forms.DecoupeSub)
        Assert.Equal("Un de plus" & vbCrLf & "Deux", Programme.Ui(Function() decoupe.TB_decoupeTexte.Text))
        ' The line broken again by hand: a break typed under Mono is LF.
        Programme.Ui(Sub()
                         decoupe.TB_decoupeTexte.Text = "Un de plus" & vbLf & "Deux"
                         decoupe.BT_decoupeValider.PerformClick()
                     End Sub)
        Assert.Equal({"Un de plus", "Deux", "Cinq"}, {Cellule(0, TEXTE), Cellule(1, TEXTE), Cellule(2, TEXTE)})
        Assert.Equal({"1000", "2500"}, {Cellule(0, START), Cellule(1, START)})
        ' Split by punctuation: the last original line takes all that is left of the translation,
        ' and an original line emptied meanwhile is joined to the next.
        Dim automatique = Function(lignes As Integer, traduction As String, vide As Integer) As String
                              Selectionne(Enumerable.Range(0, lignes).Select(Function(l) New Point(REF, l)).ToArray())
                              Traduit(F.CTM_pb_insert_regroup_st, "google")
                              Reponse(traduction)
                              Return Programme.Ui(Function()
                                                      If vide >= 0 Then F.DGV_textes.Rows(vide).Cells(REF).Value = ""
                                                      decoupe.BT_decoupeAuto.PerformClick()
                                                      Return decoupe.TB_decoupeTexte.Text
                                                  End Function)
                          End Function
        Clique(F.CTM_algoTrad_Ponctua_et_manuel)
        Try
            Charge(Srt("5000 --> 6000|Cinq"), Srt("1000 --> 2000|One.", "2500 --> 3000|Two."))
            Assert.Equal("Un." & vbCrLf & "Deux. Trois.", automatique(2, "Un. Deux. Trois.", -1))
            Assert.Equal("Un. Deux.", automatique(2, "Un. Deux.", 0))
        Finally
            Clique(F.CTM_algoTrad_LV_seules)
        End Try
        Programme.Ui(Sub() decoupe.BT_decoupeFermer.PerformClick())
    End Sub

    <Fact>
    Public Sub Sans_navigateur_le_programme_continue_et_le_dit()
        Programme.Ui(Sub() F.BT_clear.PerformClick())
        Clique(F.TSM_Fenetre_deepL)
        Assert.Contains("Le navigateur n'a pas pu être lancé", Journal())
    End Sub

    <Fact>
    Public Sub Le_test_d_une_sequence_envoie_le_texte_d_essai()
        Dim edition = Programme.Ui(Function() Resynchro.My.MyProject.Forms.EditSeq)
        Programme.Ui(Sub()
                         F.BT_clear.PerformClick()
                         edition.Show()
                         edition.DGV.Rows.Clear()
                         edition.DGV.Rows.Add("controla", "")
                         edition.DGV.Rows.Add("controlc", "")
                         edition.BT_test.PerformClick()
                     End Sub)
        Assert.Equal(Programme.Ui(Function() Resynchro.My.MyProject.Forms.Configuration.TB_textaTrad.Text), Programme.Ui(Function() Clipboard.GetText()))
        Assert.Equal({"controla", "controlc"}, CType(Programme.Champ("seq"), String()).Where(Function(l) l <> "").ToArray())
        Programme.Attend(Function() F.TB_log.Text.Contains("GetWindowRect"), 5)
        Assert.Contains("GetWindowRect", Journal())
        Programme.Ui(Sub() edition.Close())
    End Sub

End Class
