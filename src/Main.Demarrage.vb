' Holds the state of the main resynchronisation window and runs its startup, shutdown and settings
' save. Main_Load installs a global keyboard hook, registers the form as a message filter, sizes
' the drawing surface and time scale from PB_Draw, and loads config and values before starting
' Timer_load. That one-shot tick creates a new project and only then attaches the change, move,
' resize and splitter handlers in active_evenement, so changes made during loading don't reach
' them. FormClosing kills any running video process and removes the hook, and sauve_config writes
' the settings as a 27-row name/value string table serialized with SOAP.
Imports System.Text
Imports System.IO
Imports System.Threading
Imports System.Drawing

Imports System.Runtime.Serialization.Formatters.Soap

Imports System.Security

Partial Public Class Main
    Inherits System.Windows.Forms.Form


    Dim rep_ref As String = ""

    ''' <summary>
    ''' Saved by sauve_config as rows 0, 1 and 3 alongside rep_ref and rep_sauv.
    ''' </summary>
    Dim rep_a_sync As String = ""
    Dim rep_sauv As String = ""
    Dim ProjetCourant As String = "Temp"
    Dim nom_resync As String = ""
    Dim nom_ref As String = ""

    Dim nom_sauv As String = "" ' nom du texte sauvegardé

    Dim fichierVideo As String = ""
    Dim nom_projet As String = ""
    Dim nom_temp_projet As String = ""



    Dim nom_audio As String = ""
    Dim pos_slide As Integer = 0

    Dim dessin_redraw As Boolean = False

    Dim select_redraw As Boolean = True

    Dim file_txt_ok As Boolean = False

    Dim file_ref_ok As Boolean = False

    Dim liste_select As New ArrayList

    Dim WithEvents KeybHook As WindowsHookLib.KeyboardHook


    Public AfficheFormeOnde As Boolean = False

    Public AfficheVideo As Boolean = False

    Dim oldpoint As Point = Point.Empty


    Dim stylo As Pen = New Pen(Brushes.Red)

    Dim txt_ecr As New ArrayList

    Dim ref_ecr As New ArrayList
    Dim pointeur_fin_texte As Integer = 0
    Dim pointeur_fin_ref As Integer = 0

    ''' <summary>
    ''' Pt_undo starts at -1, and Main_Load clears the list and resets it to -1 together, so -1
    ''' marks an empty history.
    ''' </summary>
    Dim undo As New List(Of System.Array)

    Dim Pt_undo As Integer = -1
    Dim nb_max_undo As Integer = 20
    Dim jeux_caractere As New UTF8Encoding
    ''' <summary>
    ''' These defaults are replaced in Main_Load by a third and two thirds of the PB_Draw height.
    ''' </summary>
    Dim zoneRefMin As Integer = 140
    Dim zoneTxtMax As Integer = 290
    Dim MaLocation As Point = New Point(0, 0)
    Dim montreV As Boolean = False
    Dim montreFO As Boolean = False
    Dim preEffacee As Boolean = False

    Dim formOnde As New List(Of Integer)
    Dim blancs As New List(Of Integer)
    Public coul_nbCarac As Color = Color.LightSalmon
    Dim coul_duree As Color = Color.Cyan
    Public coul_vous As Color = Color.LightBlue
    Public coul_tu As Color = Color.LightPink
    Public coul_tvous As Color = Color.LightGreen
    Public stopVparSplitter As Boolean = False
    Dim inhibSplitter As Boolean = False
    Dim inhib_trb_vc As Boolean = False
    Public LectureVideo As Boolean = False
    Public IdVideo As Integer = 0
    Public handleWinVideo As IntPtr = 0
    Dim XVideo As Integer = 0
    Dim Yvideo As Integer = 0
    Dim WVideo As Integer = 1280
    Dim HVideo As Integer = 720

    Public OffsetCurseurVideo As Integer = 0
    Dim soustitreLu As Integer = 1 '0 au préalable, laisser à 1 sans pré-lecture du sous titre
    Dim oldVidX As Integer = 0
    Dim oldVidY As Integer = 0
    Dim oldVidW As Integer = 0
    Dim oldVidH As Integer = 0
    Public Dmaj_curseur_video As maj_curseur_videoDel = New maj_curseur_videoDel(AddressOf maj_curseur_video)
    Public DApresStopVideo As ApresStopVideo = New ApresStopVideo(AddressOf apres_stop_video)

    Dim LastPosVideo As Integer = 0
    Public rep_video As String = ""

    Dim fichierAudio As String = ""
    Public Dmaj_extraction As maj_extractionDel = New maj_extractionDel(AddressOf maj_extraction)
    Public DintegreFormeOnde As integreFormeOndeDel = New integreFormeOndeDel(AddressOf integre_forme_onde)
    Dim duration As Integer = 0 'durée du fichier WAV en ms


    Dim laissePasser As Boolean = False
    Dim inhibKB As Boolean = False
    Dim borneDebut As Boolean = True
    Dim borneDep As Integer = 0
    Dim borneFin As Integer = 0

    Dim inhib_selChange As Boolean = False
    Dim maxamount As Short = 0
    Dim minamount As Integer = 0
    Dim channels As Integer = 0
    Dim samplerate As Integer = 0
    Dim fmtblockalign As Integer = 0
    Dim debutDatas As Integer = 0
    Dim compCont As Integer = 0
    Dim inhib As Boolean = False

    Public DebutDataDraw As Integer = 0
    Public FinDataDraw As Integer = 0
    Public zoomV As Single = 1 'zoom vertical
    Dim cursorOn As Boolean = False
    Dim MDown As Boolean = False
    Dim MFixe As Boolean = False
    Dim MMove As Boolean = False

    Dim Selection As New Rectangle
    Dim selDep As Integer = 0
    Dim selFin As Integer = 0
    Dim oldPosition As Integer = 0
    Public offsetStart As Integer = 0
    Dim oldOffsetStart As Integer = 0
    Dim buteeCurseur As Integer = 0
    Public hdleFen As IntPtr = 0
    Public hdleRev As IntPtr = 0
    Dim traduction As Boolean = True
    Dim type_traduction As Integer = 0
    Public ss_typeTrad As Integer = 0
    Dim sequenceTrad As String = ""
    Dim arretTrad As Boolean = False
    Dim recup_clipboardD As Drecup_clipboard = New Drecup_clipboard(AddressOf recup_clipboard)
    Dim aff_messD As Daffiche_mess = New Daffiche_mess(AddressOf affiche_mess)

    Dim Lance_timer_clipboardD As DLance_timer_clipboard = New DLance_timer_clipboard(AddressOf lance_timer_clipboard)

    Dim navigateur As String = ""
    Dim ligneCommande As String = "--new-window "
    Dim langueInterface As String = ""
    Public inhib_cellValueChange As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A failed hook install is swallowed and loading continues without the global hook;
        ' FormClosing checks the hook state before removing it.
        Try

            KeybHook = New WindowsHookLib.KeyboardHook
            KeybHook.InstallHook()

        Catch ex As Exception
        End Try


        ' The form must implement IMessageFilter, and from here it sees messages of the
        ' application thread before they are dispatched to controls.
        Application.AddMessageFilter(Me)
        TaillesEcrans() 'après initialisation des taille d'écran

        ' Height / 3 is a Double assigned to an Integer, so it is rounded: a height of 400 gives
        ' 133 and 267.
        zoneRefMin = PB_Draw.Height / 3
        zoneTxtMax = 2 * PB_Draw.Height / 3
        grapheW = PB_Draw.Width
        ' The visible graph spans 60000 time units from 0, so niv_zoom is units per pixel: a width
        ' of 1200 gives 50.
        grapheTime = 60000

        grapheStart = 0

        niv_zoom = grapheTime / grapheW
        Trb_pb.Maximum = 999
        rep_application = My.Application.Info.DirectoryPath

        ' The right edge of the view equals the span, since the view starts at 0.
        bord_droit = grapheTime

        ' Column indices are looked up by name, so they follow the columns even if the grid order
        ' changes.
        ztexte = DGV_textes.Columns(Col_texte.Name).Index
        zref = DGV_textes.Columns(Col_ref.Name).Index
        TB_log.Parent = SC2.Panel1
        BT_clear.Parent = SC2.Panel1
        undo.Clear()
        Pt_undo = -1
        ' The bitmap is sized to PB_Draw as it is at load time and cleared to black before being
        ' shown.
        picDraw = New Bitmap(PB_Draw.Width, PB_Draw.Height)
        gDraw = Graphics.FromImage(picDraw)
        gDraw.FillRectangle(Brushes.Black, 0, 0, picDraw.Width, picDraw.Height)
        PB_Draw.Image = picDraw
        file_ref_ok = False
        file_txt_ok = False
        LargeurVideo = SC1.Panel2.Width
        HauteurVideo = SC1.Panel2.Height
        AfficheVideo = False
        charge_config()
        charge_valeurs()

        ' Runs after the config loaders, so it uses langueInterface as they leave it, empty
        ' otherwise.
        init_langage(langueInterface)

        ' On a 64-bit system the Edge path points to the x86 Program Files folder.
        If Environment.Is64BitOperatingSystem Then
            navigateur = "C:\Program Files (x86)\Microsoft\Edge\Application\msedge.exe"
        Else
            navigateur = "C:\Program Files\Microsoft\Edge\Application\msedge.exe"
        End If
        ' The remaining setup runs from the timer tick, after Load has returned.
        Timer_load.Start()
        Timer_TopPlan.Start()
        Me.Text = "Resynchro"

    End Sub

    Private Sub Timer_load_Tick(sender As Object, e As EventArgs) Handles Timer_load.Tick
        ' Stopping first makes the tick run only once.
        Timer_load.Stop()

        ' Called with Nothing for sender and e, so that handler must not use its arguments.
        MN_new_Click(Nothing, Nothing)   ' on crée un nouveau projet
        active_evenement()

        ' MaLocation stays at (0,0) unless the loaded config changes it.
        Me.Location = MaLocation
        Me.Refresh()
        aide(0)
        ChB_MontreVideo_CheckedChanged(Nothing, Nothing)

        Timer_surveillance.Start()
        TB_log.AppendText("Version: " + My.Application.Info.Version.ToString + vbCrLf)

        ' Handlers are attached by now, so setting Checked raises CheckedChanged when the value
        ' actually changes; the play buttons are enabled only for a checked box.
        ChB_MontreOndes.Checked = montreFO
        If ChB_MontreOndes.Checked = True Then BT_play.Enabled = True

        ChB_MontreVideo.Checked = montreV
        If ChB_MontreVideo.Checked = True Then BT_playVideo.Enabled = True

    End Sub

    Public Sub active_evenement()

        ' Each call adds the handlers again, so calling this twice would run every handler twice
        ' per event.
        AddHandler NUD_Moyenne.ValueChanged, AddressOf NUD_moyenne_ValueChanged
        AddHandler ChB_MontreOndes.CheckedChanged, AddressOf ChB_MontreOndes_CheckedChanged
        AddHandler ChB_MontreVideo.CheckedChanged, AddressOf ChB_MontreVideo_CheckedChanged


        AddHandler Me.LocationChanged, AddressOf Main_LocChanged

        AddHandler Me.SizeChanged, AddressOf Main_SizeChanged
        ' SC0 and SC1 share one splitter handler.
        AddHandler SC0.SplitterMoved, AddressOf SC0_1_SplitterMoved
        AddHandler SC1.SplitterMoved, AddressOf SC0_1_SplitterMoved
        AddHandler SC2.SplitterMoved, AddressOf SC2_SplitterMoved
    End Sub

    Private Sub Main_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Output handlers are detached before the kill so no further output lines from the video
        ' process reach OutputHandler2.
        If LectureVideo = True AndAlso IdVideo > 0 Then
            RemoveHandler mprocess.OutputDataReceived, AddressOf OutputHandler2
            RemoveHandler mprocess.ErrorDataReceived, AddressOf OutputHandler2

            ' The flag is set before the process is killed, then the play button is put back to
            ' its "play" text and tag 0.
            stopVparSplitter = True
            mprocess.Kill()

            IdVideo = 0
            LectureVideo = False
            BT_playVideo.Text = playVideoON
            BT_playVideo.Tag = 0

            Thread.Sleep(500)
        End If
        Timer_TopPlan.Stop()

        ' The hook is removed only if it is still installed, and any error is ignored so closing
        ' goes on.
        If KeybHook IsNot Nothing AndAlso KeybHook.State = WindowsHookLib.HookState.Installed Then
            Try
                KeybHook.RemoveHook()
            Catch ex As Exception
            End Try

        End If
        Thread.Sleep(200)

    End Sub

    Private Sub determine_maxs()
        ' Takes the largest of the text, reference and waveform durations.
        duree_max = Math.Max(Math.Max(duree_max_txt, duree_max_ref), duree_max_onde)

    End Sub

    Public Sub sauve_config()
        Dim formatteur As New SoapFormatter
        Dim flux As Stream
        Dim mesDatas(,) As String
        ' Bounds (26, 1) give 27 rows of two columns: column 0 holds the setting name, column 1
        ' its value as text; adding a setting means raising the first bound.
        ReDim mesDatas(26, 1)

        mesDatas(0, 0) = "rep_a_sync"
        mesDatas(0, 1) = rep_a_sync

        mesDatas(1, 0) = "rep_ref"
        mesDatas(1, 1) = rep_ref

        ' Row 2 is an empty name/value pair.
        mesDatas(2, 0) = ""
        mesDatas(2, 1) = ""

        mesDatas(3, 0) = "rep_sauv"
        mesDatas(3, 1) = rep_sauv

        mesDatas(4, 0) = "rep_video"
        mesDatas(4, 1) = rep_video

        mesDatas(5, 0) = "Me.Location"
        ' Points and sizes are stored as "X,Y" or "W,H", while ecartMenuXY below uses "|" as
        ' separator.
        mesDatas(5, 1) = Me.Location.X.ToString + "," + Me.Location.Y.ToString

        mesDatas(6, 0) = "Me.Size"
        mesDatas(6, 1) = Me.Size.Width.ToString + "," + Me.Size.Height.ToString

        mesDatas(7, 0) = "SC2.SplitterDistance"
        mesDatas(7, 1) = SC2.SplitterDistance.ToString
        mesDatas(8, 0) = "SC0.SplitterDistance"
        mesDatas(8, 1) = SC0.SplitterDistance.ToString
        mesDatas(9, 0) = "SC1.SplitterDistance"
        mesDatas(9, 1) = SC1.SplitterDistance.ToString
        mesDatas(10, 0) = "ecartMenuXY"

        mesDatas(10, 1) = ecartMenuX.ToString + "|" + ecartMenuY.ToString
        mesDatas(11, 0) = "LargeurVideo"
        mesDatas(11, 1) = LargeurVideo.ToString
        mesDatas(12, 0) = "HauteurVideo"
        mesDatas(12, 1) = HauteurVideo.ToString
        mesDatas(13, 0) = "Panel_masque.Location"
        mesDatas(13, 1) = Panel_masque.Left.ToString + "," + Panel_masque.Top.ToString
        mesDatas(14, 0) = "langueInterface"
        mesDatas(14, 1) = langueInterface

        mesDatas(15, 0) = "DecoupeTxtSize"
        mesDatas(15, 1) = txtDecW.ToString + "," + txtDecH.ToString
        mesDatas(16, 0) = "DecoupeTxtLoc"
        mesDatas(16, 1) = txtDecX.ToString + "," + txtDecY.ToString
        mesDatas(17, 0) = "Chb_cycle"
        ' Boolean values are stored as "True" or "False" by ToString.
        mesDatas(17, 1) = cycleAuto.ToString
        mesDatas(18, 0) = "EditionSize"
        mesDatas(18, 1) = editionW.ToString + "," + editionH.ToString
        mesDatas(19, 0) = "EditionLoc"
        mesDatas(19, 1) = editionX.ToString + "," + editionY.ToString
        mesDatas(20, 0) = "VideoFreeX"
        mesDatas(20, 1) = VideoFreeX.ToString
        mesDatas(21, 0) = "VideoFreeY"
        mesDatas(21, 1) = VideoFreeY.ToString
        mesDatas(22, 0) = "VideoFreeW"
        mesDatas(22, 1) = VideoFreeW.ToString
        mesDatas(23, 0) = "VideoFreeH"
        mesDatas(23, 1) = VideoFreeH.ToString
        mesDatas(24, 0) = "FenetreVideoFree"
        mesDatas(24, 1) = MN_cf_fenetreFree.Checked.ToString

        mesDatas(25, 0) = "ChB_MontreOndes"
        mesDatas(25, 1) = ChB_MontreOndes.Checked.ToString

        mesDatas(26, 0) = "ChB_MontreVideo"
        mesDatas(26, 1) = ChB_MontreVideo.Checked.ToString

        ' File.Create overwrites any existing file, and throws if the Datas folder does not exist
        ' under the application directory.
        flux = File.Create(rep_application + "\Datas\ConfigResynchro.xml")

        formatteur.Serialize(flux, mesDatas)

        flux.Close()
        flux.Dispose()

    End Sub

End Class
