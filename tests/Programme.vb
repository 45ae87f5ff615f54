Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's real main window (My.Forms.Main) on a thread of its own with a message loop,
''' as Application.Run does at start, and lets the tests act on it on that thread.
''' </summary>
Public NotInheritable Class Programme

    Private Shared _fenetre As Resynchro.Main

    Public Shared ReadOnly Property Fenetre As Resynchro.Main
        Get
            SyncLock GetType(Programme)
                If _fenetre Is Nothing Then _fenetre = Demarre()
            End SyncLock
            Return _fenetre
        End Get
    End Property

    Private Shared Function Demarre() As Resynchro.Main
        Dim pret As New ManualResetEvent(False)
        Dim fenetre As Resynchro.Main = Nothing
        ' The start must write the configuration itself.
        File.Delete(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Datas", "ConfigResynchro.xml"))
        Dim ui As New Thread(Sub()
                                 fenetre = Resynchro.My.MyProject.Forms.Main
                                 AddHandler fenetre.Shown, Sub() pret.Set()
                                 Application.Run(fenetre)
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        pret.WaitOne(60000)
        ' The window's thread ends before the tests' domain goes away.
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() fenetre.Invoke(Sub() Application.ExitThread())
        ' Timer_load finishes the start 500 ms after Load.
        Thread.Sleep(1500)
        Return fenetre
    End Function

    Public Shared Sub Ui(action As Action)
        Fenetre.Invoke(action)
    End Sub

    Public Shared Function Ui(Of T)(lecture As Func(Of T)) As T
        Return CType(Fenetre.Invoke(lecture), T)
    End Function

    ''' <summary>
    ''' Runs action on the window's thread; the first modal window it opens is handed to repondre,
    ''' which closes it.
    ''' </summary>
    Public Shared Sub AvecDialogue(action As Action, repondre As Action(Of Form))
        Ui(Sub()
               Dim minuterie As New System.Windows.Forms.Timer With {.Interval = 200}
               AddHandler minuterie.Tick, Sub()
                                              Dim dialogue As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal)
                                              If dialogue IsNot Nothing Then
                                                  minuterie.Stop()
                                                  repondre(dialogue)
                                              End If
                                          End Sub
               minuterie.Start()
               action()
               minuterie.Stop()
           End Sub)
    End Sub

    ''' <summary>
    ''' Answers a file dialog with a path, as a user types it and presses the dialog's button.
    ''' </summary>
    Public Shared Function Fichier(chemin As String) As Action(Of Form)
        Return Sub(dialogue)
                   Tous(dialogue).OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = chemin
                   Tous(dialogue).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open" OrElse b.Text.Replace("&", "") = "Save").PerformClick()
               End Sub
    End Function

    Public Shared Function Tous(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Tous(c)))
    End Function

    ''' <summary>
    ''' A member of Main that the program keeps private, read or called as the program does.
    ''' </summary>
    Public Shared Function Champ(nom As String) As Object
        Return GetType(Resynchro.Main).GetField(nom, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Fenetre)
    End Function

    Public Shared Sub Attend(condition As Func(Of Boolean), Optional secondes As Integer = 20)
        Dim fin As Date = Date.Now.AddSeconds(secondes)
        While Not Ui(condition) AndAlso Date.Now < fin
            Thread.Sleep(100)
        End While
    End Sub

End Class

''' <summary>
''' What the tests do as a user: a new project, subtitles loaded through the menus and their file
''' dialog, cells read and selected.
''' </summary>
Public Module Utilisateur

    Public ReadOnly Property F As Resynchro.Main
        Get
            Return Programme.Fenetre
        End Get
    End Property

    ''' <summary>
    ''' An .srt file: each block is "start --> end|line|line" with times in milliseconds.
    ''' </summary>
    Public Function Srt(ParamArray blocs() As String) As String
        Dim chemin As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".srt")
        Dim texte As New Text.StringBuilder
        For i As Integer = 0 To blocs.Length - 1
            Dim parties As String() = blocs(i).Split("|"c)
            Dim temps As String() = parties(0).Split({" --> "}, StringSplitOptions.None)
            texte.Append((i + 1).ToString & vbCrLf & Heure(CInt(temps(0))) & " --> " & Heure(CInt(temps(1))) & vbCrLf)
            For k As Integer = 1 To parties.Length - 1
                texte.Append(parties(k) & vbCrLf)
            Next
            texte.Append(vbCrLf)
        Next
        File.WriteAllText(chemin, texte.ToString)
        Return chemin
    End Function

    Private Function Heure(ms As Integer) As String
        Return New TimeSpan(0, 0, 0, 0, ms).ToString("hh\:mm\:ss\,fff")
    End Function

    ''' <summary>
    ''' A 4 s video made with ffmpeg: its sound is one second of 440 Hz, one of silence, and again.
    ''' </summary>
    Public Function Video() As String
        Dim chemin As String = Path.Combine(Path.GetTempPath(), "resynchro-essai.mp4")
        If Not File.Exists(chemin) Then
            Process.Start("ffmpeg", "-y -loglevel error -f lavfi -i testsrc=size=320x240:rate=25 -f lavfi -i aevalsrc=0.2*sin(2*PI*440*t)*ceil(sin(PI*t)) -t 4 -pix_fmt yuv420p -shortest " & chemin).WaitForExit()
        End If
        Return chemin
    End Function

    Public Sub Nouveau()
        Programme.AvecDialogue(Sub() F.MN_new.PerformClick(), Sub(d) Programme.Tous(d).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Yes").PerformClick())
    End Sub

    Public Sub Charge(texte As String, Optional reference As String = Nothing)
        Nouveau()
        If texte IsNot Nothing Then Programme.AvecDialogue(Sub() F.MN_load_txt.PerformClick(), Programme.Fichier(texte))
        If reference IsNot Nothing Then Programme.AvecDialogue(Sub() F.MN_load_ref.PerformClick(), Programme.Fichier(reference))
    End Sub

    Public Function Cellule(ligne As Integer, colonne As Integer) As String
        Return Programme.Ui(Function() CStr(F.DGV_textes.Rows(ligne).Cells(colonne).Value))
    End Function

    Public Function Couleur(ligne As Integer, colonne As Integer) As Color
        Return Programme.Ui(Function() F.DGV_textes.Rows(ligne).Cells(colonne).Style.BackColor)
    End Function

    Public Sub Selectionne(ParamArray cellules() As Point)
        Programme.Ui(Sub()
                         F.DGV_textes.ClearSelection()
                         For Each c As Point In cellules
                             F.DGV_textes.Rows(c.Y).Cells(c.X).Selected = True
                         Next
                     End Sub)
    End Sub

    ''' <summary>
    ''' A mouse event on the panel at x, and at y or else half its height.
    ''' </summary>
    Public Sub Souris(evenement As String, bouton As MouseButtons, x As Integer, Optional y As Integer = -1)
        Programme.Ui(Sub() GetType(Resynchro.Main).GetMethod("PB_Draw_" & evenement, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, {F.PB_Draw, New MouseEventArgs(bouton, 1, x, If(y < 0, F.PB_Draw.Height \ 2, y), 0)}))
    End Sub

    Public Sub Clique(item As ToolStripItem)
        Programme.Ui(Sub() item.PerformClick())
    End Sub

    ' Column indexes of DGV_textes.
    Public Const DEBUT As Integer = 2, FIN As Integer = 3, START As Integer = 4, STOPS As Integer = 5, TEXTE As Integer = 6, REF As Integer = 7, REF_START As Integer = 10

End Module
