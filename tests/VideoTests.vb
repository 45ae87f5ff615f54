Public Class VideoTests

    <Fact>
    Public Sub La_video_se_lit_avec_son_sous_titre_se_recale_et_s_arrete()
        Charge(Srt("500 --> 1500|Un", "2000 --> 3000|Deux"))
        Programme.AvecDialogue(Sub() F.MN_load_associe.PerformClick(), Programme.Fichier(Video()))
        Programme.Ui(Sub() F.ChB_MontreVideo.Checked = True)
        ' No sound card here: SDL's dummy output lets ffplay print its "A-V:" times.
        Environment.SetEnvironmentVariable("SDL_AUDIODRIVER", "dummy")
        ' The player finds its subtitle file even where a file dialog has left the process.
        Dim dossier As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = Path.GetTempPath()
        Programme.Ui(Sub() F.BT_playVideo.PerformClick())
        Environment.CurrentDirectory = dossier
        Assert.True(F.LectureVideo)
        Assert.Contains("Deux", File.ReadAllText(Resynchro.Module1.rep_application & "/Sub.srt"))
        Dim lecteur As Process = Process.GetProcessById(F.IdVideo)
        Assert.False(lecteur.HasExited)
        Programme.Attend(Function() F.OffsetCurseurVideo > 500, 10)
        Dim position As Integer = Programme.Ui(Function() F.OffsetCurseurVideo)
        Assert.True(position > 500)
        Programme.Ui(Sub() F.BT_recaller.PerformClick())
        ' The track bar that follows rounds the start to a thousandth of the whole duration.
        Assert.InRange(Resynchro.Module1.grapheStart, position - 10, position + 2000)
        ' T shows the other subtitle: the player starts again with it.
        Dim reference As Boolean = Programme.Ui(Function() F.MN_cf_videoSub_ref.Checked)
        Touche(Keys.T)
        Assert.NotEqual(reference, Programme.Ui(Function() F.MN_cf_videoSub_ref.Checked))
        Assert.True(lecteur.WaitForExit(5000))
        lecteur = Process.GetProcessById(F.IdVideo)
        Programme.Ui(Sub() F.BT_playVideo.PerformClick())
        Assert.True(lecteur.WaitForExit(5000))
        Assert.False(F.LectureVideo)
        Assert.False(File.Exists(Resynchro.Module1.rep_application & "/Sub.srt"))
        Programme.Ui(Sub() F.ChB_MontreVideo.Checked = False)
    End Sub

    ''' <summary>
    ''' A key pressed while the player's window has the X focus, which SendKeys does not reach: it is
    ''' handed to the program's keyboard hook as its window would hand it.
    ''' </summary>
    Private Shared Sub Touche(touche As Keys)
        Programme.Ui(Sub()
                         Dim m As Message = Message.Create(F.Handle, &H100, New IntPtr(touche), IntPtr.Zero)
                         CType(Programme.Champ("_KeybHook"), IMessageFilter).PreFilterMessage(m)
                     End Sub)
    End Sub

End Class
