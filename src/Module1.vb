' Keeps application-wide settings and state in public module fields, declares user32 functions for
' moving, parenting, focusing and messaging windows and for faking keyboard and mouse input, and
' loads interface texts for a chosen language. init_langage first fills the shared table tabletxt
' from a language file and only then copies entries into the controls of Main and the other forms
' through ChText. Every control text therefore depends on the table being filled before it is
' read. ChText skips empty entries, so a control keeps its current text when the file lacks that
' entry.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Drawing

Module Module1
    Public dureeTotale As Integer
    Public player As System.Media.SoundPlayer

   ''' <summary>
   ''' Mirrors the native WINDOWPLACEMENT layout field for field; the API expects Length to hold the
   ''' structure's size, and rcNormalPosition is filled as left, top, right, bottom, so its Width
   ''' and Height fields receive the right and bottom coordinates.
   ''' </summary>
   Public Structure WINDOWPLACEMENT
        Public Length As Integer
        Public flags As Integer
        Public showCmd As Integer
        Public ptMinPosition As System.Drawing.Point
        Public ptMaxPosition As System.Drawing.Point
        Public rcNormalPosition As System.Drawing.Rectangle
    End Structure

    ''' <summary>
    ''' Auto lets the runtime pick the ANSI or Unicode entry point; bRepaint True makes the window
    ''' redraw at its new size.
    ''' </summary>
    Declare Auto Function MoveWindow _
                Lib "user32.dll" _
                (ByVal hWnd As IntPtr, ByVal x As Int32, _
                 ByVal y As Int32, ByVal nWidth As Int32, ByVal nHeight As Int32, _
                 ByVal bRepaint As Boolean) As Boolean

    ''' <summary>
    ''' Returns the previous parent handle, or zero when the call fails.
    ''' </summary>
    Declare Auto Function SetParent Lib "user32" (ByVal hWndChild As IntPtr, ByVal hWndNewParent As IntPtr) As IntPtr

    ''' <summary>
    ''' uflag takes the native SWP_* flag bits, and hwndinsertafter takes a window handle or one of
    ''' the special z-order values.
    ''' </summary>
    Declare Function SetWindowPos Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal hwndinsertafter As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uflag As Integer) As Boolean

    ''' <summary>
    ''' The native call writes left, top, right, bottom into the four integers, so the Width and
    ''' Height of the returned Rectangle hold the right and bottom screen coordinates, not sizes.
    ''' </summary>
    Public Declare Function GetWindowRect Lib "user32.dll" _
    (ByVal hWnd As IntPtr, _
    ByRef lpRect As System.Drawing.Rectangle) As Boolean

    ''' <summary>
    ''' Synthesizes mouse input: dwFlags picks move, button down or up, and dx and dy are relative
    ''' unless the absolute flag is set.
    ''' </summary>
    Declare Sub mouse_event Lib "user32" _
      (ByVal dwFlags As Integer, ByVal dx As Integer, ByVal dy As Integer, _
      ByVal cButtons As Integer, ByVal dwExtraInfo As Integer)

    ''' <summary>
    ''' Passing IntPtr.Zero unlocks drawing; only one window can be locked at a time.
    ''' </summary>
    Public Declare Function LockWindowUpdate Lib "USER32" (ByVal hwndLock As IntPtr) As Long


    Public Declare Function GetWindowPlacement Lib "user32" _
        (ByVal hwnd As IntPtr, ByRef lpwndpl As WINDOWPLACEMENT) As Integer

    Public Declare Function SetWindowPlacement Lib "user32" _
        (ByVal hwnd As IntPtr, ByRef lpwndpl As WINDOWPLACEMENT) As Integer

    Public Declare Function SetActiveWindow Lib "user32" _
        (ByVal hWnd As IntPtr) As IntPtr

    Public Declare Function SetForegroundWindow Lib "user32.dll" (ByVal hwnd As IntPtr) As Boolean
    Declare Function GetForegroundWindow Lib "user32.dll" Alias "GetForegroundWindow" () As IntPtr
    ''' <summary>
    ''' The return value is the thread id; the process id comes back through lpdwprocessid.
    ''' </summary>
    Declare Function GetWindowThreadProcessId Lib "user32" (ByVal hwnd As IntPtr, ByRef lpdwprocessid As Integer) As Integer
    Public Declare Function SetFocus Lib "user32.dll" Alias "SetFocus" (ByVal hwnd As IntPtr) As IntPtr

    ''' <summary>
    ''' A key press needs two calls: one with dwFlags 0 and a second with KEYEVENTF_KEYUP (2) to
    ''' release it.
    ''' </summary>
    Public Declare Sub keybd_event Lib "user32.dll" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As UInteger, ByVal dwExtraInfo As Integer)

    ''' <summary>
    ''' SendMessage waits until the target window has handled the message, whereas PostMessage below
    ''' only queues it and returns at once.
    ''' </summary>
    Declare Auto Function SendMessage _
         Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal Msg As UInteger, _
         ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    Declare Auto Function PostMessage Lib "user32.dll" _
       (ByVal hWnd As IntPtr, ByVal Msg As UInteger, _
      ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Boolean

    ''' <summary>
    ''' Used as the base of the language file path in init_langage.
    ''' </summary>
    Public rep_application As String = ""
    Public grapheW As Integer = 1000
    Public grapheTime As Integer = 120000
    Public grapheStart As Integer = 0
    Public niv_zoom As Single = 0 ' index du niveau de zoom

    Public wheelOnly As Single = 10
    Public wheelCtrl As Single = 100
    Public wheelMaj As Single = 1

    Public tempoClipboardDeepL As Integer = 500
    Public tempoBaseDeepL As Integer = 20

    Public tempoClipboardGoogle As Integer = 500
    Public tempoBaseGoogle As Integer = 20

    Public tempoClipboardBing As Integer = 500
    Public tempoBaseBing As Integer = 20

    Public tempoClipboardReverso As Integer = 500
    Public tempoBaseRevT As Integer = 20

    Public tempoBaseRevCtxt As Integer = 20

    Public ecartSimple As Integer = 100
    Public ecartCtrl As Integer = 250
    Public ecartMaj As Integer = 1000


    ''' <summary>
    ''' These window titles are plain strings; the Google one joins its two words with ChrW(160), a
    ''' non-breaking space, so any text compared against it must hold that character, not an
    ''' ordinary space.
    ''' </summary>
    Public txtDeepL As String = "DeepL Traduction" 
    Public txtGoogle As String = "Google" & ChrW(160) & "Traduction"
    Public txtBing As String = "Bing Microsoft Translator"
    Public txtReversoT As String = "Reverso |"
    Public txtReversoCtxt As String = "Reverso Context"

    Public bord_droit As Integer = 1920
    Public duree_max_txt As Integer = 0
    Public duree_max_ref As Integer = 0
    Public duree_max_onde As Integer = 0
    Public duree_max As Integer = 0

    ''' <summary>
    ''' Ascending list of 34 values, indexes 0 to 33, so any zoom index read against it must stay in
    ''' that range; index 18 holds 120000, the same value as the default grapheTime.
    ''' </summary>
    Public durees_zoom() As Integer = {100, 250, 500, 750, 1000, 3000, 5000, 7500, 10000, 15000, 20000, 30000, 40000, 50000, 60000, 75000, 90000, 105000, 120000, 140000,
        160000, 180000, 210000, 240000, 300000, 420000, 510000, 600000, 900000, 1800000, 2700000, 3600000, 5400000, 7200000}


    Public nomFile As String = ""
    Public DataSize As Integer = 0

    Public DureeWin As Single = 60 'durée affichée dans le window (en seconde)
    Public EchDebFen As Integer = 0
    Public fmtAvgBPS As Integer = 0

    Public ecartMenuX As Integer = 0
    Public ecartMenuY As Integer = 0
    Public lignesTrad As New List(Of Integer)

    Public txtDecoupe As String = ""
    Public txtDecX As Integer = 0
    Public txtDecY As Integer = 0
    Public txtDecW As Integer = 816
    Public txtDecH As Integer = 489

    Public toucheDeplaGauche As String = ""
    Public toucheDeplaDroite As String = ""
    Public toucheSymboleI As String = ""
    Public valDeplaGauche As Integer = 0
    Public valDeplaDroite As Integer = 0
    Public valSymboleI As Integer = 0

    Public masque As String = " (*)"
    Public inhibDecoupe As Boolean = False
    Public cycleAuto As Boolean = False
    Public ponctuation As Boolean = True


    Public inhibEdition As Boolean = False

    Public editionX As Integer = 0
    Public editionY As Integer = 0
    Public editionW As Integer = 527
    Public editionH As Integer = 233

    Public VideoFreeX As Integer = 0
    Public VideoFreeY As Integer = 20
    Public VideoFreeW As Integer = 800
    Public VideoFreeH As Integer = 450

    Public toleranceDuree As Integer = 0



    ''' <summary>
    ''' Declared without As, so the field is typed Object and holds the boxed Integer 22050.
    ''' </summary>
    Public DureeMinBlanc = 22050

    ''' <summary>
    ''' nbLignes is private to the module and caps the indexes that init_langage accepts.
    ''' </summary>
    Dim nbLignes As Integer = 200
    ''' <summary>
    ''' With an upper bound of 200 the table has 201 entries, 0 to 200; entries never read from a
    ''' file stay Nothing.
    ''' </summary>
    Public tabletxt(nbLignes) As String
    ''' <summary>
    ''' These defaults stand until init_langage replaces them with entries 55 to 61.
    ''' </summary>
    Public playAudioON As String = "Play (space)"
    Public playAudioOFF As String = "Stop (space)"
    Public playVideoON As String = "Play (V)idéo"
    Public playVideoOFF As String = "Stop (V)idéo"
    Public ModeSourisZoom As String = "Défilement <-> [ZOOM]"
    Public ModeSourisScroll As String = "[DEFILEMENT] <-> Zoom"

    Public AlgoTrad00 As String = "Algo Trad:"
    Public AlgoTrad01 As String = "LV seules"
    Public AlgoTrad02 As String = "LV + symb"
    Public AlgoTrad03 As String = "LV + manu"
    Public AlgoTrad04 As String = "Ponc + symb"
    Public AlgoTrad05 As String = "Ponc + manu"

    ''' <summary>
    ''' New Object(16) gives 17 slots, 0 to 16, and New Object(11) below gives 12; init_langage
    ''' fills every slot of both.
    ''' </summary>
    Public ShortCut01() As Object = New Object(16) {}
    Public ShortCut02() As Object = New Object(11) {}

    ''' <summary>
    ''' The language file is read from "&lt;rep_application&gt;\Language\&lt;langue&gt;.ini", and
    ''' its texts are pushed to every window. If the file does not exist, nothing changes and the
    ''' built-in texts stay. rep_application should be set first; while it is empty, the path starts
    ''' at the root of the current drive.
    ''' </summary>
    Public Sub init_langage(langue As String)
        Dim texte As String
        ' For rep_application "C:\App" and langue "fr" the path is "C:\App\Language\fr.ini".
        Dim fileLang As String = rep_application & "\Language\" & langue & ".ini"

        If File.Exists(fileLang) Then
            Dim texteLignes As String() = File.ReadAllLines(fileLang)
            ' The table is never cleared, so when a second language is loaded, any entry the new
            ' file lacks keeps the text of the previous one, and a repeated index keeps the last
            ' line read.
            For i As Integer = 0 To texteLignes.GetLength(0) - 1 Step +1
                If texteLignes(i).Contains("=") Then
                    ' A line is taken only when its fifth character is "=", for example "0042=Open
                    ' file" stores "Open file" at index 42; a line holding "=" but shorter than
                    ' five characters makes Substring throw and ends the load.
                    If texteLignes(i).Substring(4, 1) = "=" Then
                        ' The four-character prefix is converted from String to Integer
                        ' implicitly, so a non-numeric prefix raises an InvalidCastException.
                        Dim index As Integer = texteLignes(i).Substring(0, 4)
                        If index <= nbLignes Then tabletxt(index) = texteLignes(i).Substring(5)
                    End If
                End If
            Next

            With Main
                ChText(.MN_fichiers, 1)
                ChText(.MN_new, 2)
                ChText(.MN_load_txt, 3)
                ChText(.MN_load_ref, 4)
                ChText(.MN_load_associe, 5)
                ChText(.MN_extract_wav, 6)
                ChText(.MN_sauve_fichier, 7)
                ChText(.MN_charge_projet, 8)
                ChText(.MN_sauve_projet, 9)
                ChText(.MN_edition, 10)
                ChText(.MN_undo, 11)
                ChText(.MN_redo, 12)
                ChText(.MN_blancpureSuiv, 136)
                ChText(.MN_blancpurePrec, 137)
                ChText(.MN_ajout_duree, 13)
                ChText(.MN_framerate, 14)
                ChText(.MN_chevauchement, 167)
                ChText(.MN_entendants1, 15)
                ChText(.MN_entendants2, 16)
                ChText(.MN_entendants3, 146)
                ChText(.MN_insertNumLi, 107)
                ChText(.MN_supprNumLi, 108)
                ChText(.MN_longueurLigne, 138)
                ChText(.MN_VousTu, 147)
                ChText(.MN_config, 17)
                ChText(.MN_cf_langue, 18)
                ChText(.MN_cf_codage, 19)
                ChText(.MN_codage_UTF8, 20)
                ChText(.MN_codage_UTF8NoB, 21)
                ChText(.MN_codage_ANSI, 22)
                ChText(.MN_codage_unicode, 23)
                ChText(.MN_codage_utf16BE, 24)
                ChText(.MN_cf_confVal, 25)
                ChText(.MN_cf_editSeq, 109)
                ChText(.MN_cf_fenetreFree, 148)
                ChText(.MN_cf_videoSub, 149)
                ChText(.MN_cf_videoSub_ref, 150)
                ChText(.MN_cf_videoSub_sync, 151)
                ChText(.MN_aff_fen_redecoupe, 152)
                ChText(.MN_aff_fen_edition, 153)
                ChText(.MN_cf_editLangue, 154)

                ChText(.MN_traduc, 28)

                ChText(.TSM_Navigateur, 29)
                ChText(.TSM_Nav_chrome, 30)
                ChText(.TSM_Nav_Edge, 31)
                ChText(.TSM_Nav_Firefox, 32)
                ChText(.TSM_Nav_Opera, 33)
                ChText(.TSM_Fenetre_deepL, 34)
                ChText(.TSM_Fenetre_google, 35)
                ChText(.TSM_Fenetre_bing, 36)
                ChText(.TSM_Fenetre_reversoT, 98)
                ChText(.TSM_Fenetre_reversoCtxt, 37)

                ChText(.CTM_pb_del_comble, 38)
                ChText(.CTM_pb_aligne_ref, 39)
                ChText(.CTM_pb_deux_en_un, 40)
                ChText(.CTM_pb_recopie_hor, 41)
                ChText(.CTM_pb_insert_st_vide, 42)
                ChText(.CTM_pb_duplique_st, 135)
                ChText(.CTM_pb_traduit_st_ref, 43)
                ChText(.CTM_pb_insert_st_traduit, 44)
                ChText(.CTM_pb_insert_regroup_st, 110)

                ChText(.CTM_pb_traduit_context, 45)

                ChText(.CTM_onde_ecoute, 46)
                ChText(.CTM_onde_ajout, 47)
                ChText(.CTM_onde_zoom, 48)
                ChText(.CTM_onde_clear, 49)


                ChText(.CTM_algoTrad_LV_seules, 162)
                ChText(.CTM_algoTrad_LV_et_symbole, 163)
                ChText(.CTM_algoTrad_LV_et_manuel, 164)
                ChText(.CTM_algoTrad_Ponctua_et_symboles, 165)
                ChText(.CTM_algoTrad_Ponctua_et_manuel, 166)

                ' Copied without ChText, so a missing entry sets these to Nothing; they must be
                ' set before affiche_algoTrad so that it shows the new texts.
                AlgoTrad00 = tabletxt(156)
                AlgoTrad01 = tabletxt(157)
                AlgoTrad02 = tabletxt(158)
                AlgoTrad03 = tabletxt(159)
                AlgoTrad04 = tabletxt(160)
                AlgoTrad05 = tabletxt(161)

                .affiche_algoTrad()

                ChText(.Label_zoomH, 50)
                ChText(.Label_zoomV, 51)
                ChText(.Label_DC, 52)

                ChText(.ChB_MontreOndes, 53)
                ChText(.ChB_MontreVideo, 54)
                ChText(.ChB_stJoints, 155)

                playAudioON = tabletxt(55)
                playAudioOFF = tabletxt(56)

                ' A Tag of "Play" selects entry 56, the stop text, and any other Tag selects entry
                ' 55, so the caption always offers the opposite of the current state.
                If Main.BT_play.Tag = "Play" Then
                    ChText(.BT_play, 56)
                Else
                    ChText(.BT_play, 55)
                End If
                playVideoON = tabletxt(57)
                playVideoOFF = tabletxt(58)

                ' Tag is an Object compared with 0 late-bound: Tag 0 shows entry 57, the start
                ' text, and any other value shows entry 58.
                If Main.BT_playVideo.Tag = 0 Then
                    ChText(.BT_playVideo, 57)
                Else
                    ChText(.BT_playVideo, 58)
                End If
                ChText(.BT_recaller, 59)

                ModeSourisScroll = tabletxt(60)
                ModeSourisZoom = tabletxt(61)

                ' Tag 0 shows entry 60, which is also stored in ModeSourisScroll just above.
                If Main.Lab_mode_souris.Tag = 0 Then
                    ChText(.Lab_mode_souris, 60)
                Else
                    ChText(.Lab_mode_souris, 61)
                End If

                ' Type 1 makes ChText set HeaderText, as these are grid columns rather than
                ' controls with a Text.
                ChText(.Col_ligne_ref, 62, 1)
                ChText(.Col_debut, 63, 1)
                ChText(.Col_fin, 64, 1)
                ChText(.Col_texte, 65, 1)
                ChText(.Col_ref, 66, 1)
                ChText(.col_deb_ref, 67, 1)
                ChText(.col_fin_ref, 68, 1)


            End With

            ' Slots take entries from three ranges: 0 to 7 from 69 to 76, 8 to 11 from 139 to 142,
            ' and 12 to 16 from 77 to 81.
            ShortCut01(0) = tabletxt(69)
            ShortCut01(1) = tabletxt(70)
            ShortCut01(2) = tabletxt(71)
            ShortCut01(3) = tabletxt(72)
            ShortCut01(4) = tabletxt(73)
            ShortCut01(5) = tabletxt(74)
            ShortCut01(6) = tabletxt(75)
            ShortCut01(7) = tabletxt(76)

            ShortCut01(8) = tabletxt(139)
            ShortCut01(9) = tabletxt(140)
            ShortCut01(10) = tabletxt(141)
            ShortCut01(11) = tabletxt(142)

            ShortCut01(12) = tabletxt(77)
            ShortCut01(13) = tabletxt(78)
            ShortCut01(14) = tabletxt(79)
            ShortCut01(15) = tabletxt(80)
            ShortCut01(16) = tabletxt(81)


            ShortCut02(0) = tabletxt(82)
            ShortCut02(1) = tabletxt(83)
            ShortCut02(2) = tabletxt(84)
            ShortCut02(3) = tabletxt(85)
            ShortCut02(4) = tabletxt(86)
            ShortCut02(5) = tabletxt(87)

            ' Slot 6 takes entry 143 and slot 7 entry 145, while slot 8 takes 144.
            ShortCut02(6) = tabletxt(143)
            ShortCut02(7) = tabletxt(145)

            ShortCut02(8) = tabletxt(144)

            ShortCut02(9) = tabletxt(88)
            ShortCut02(10) = tabletxt(89)
            ShortCut02(11) = tabletxt(90)

            ' The three entries form a three-line label joined by CRLF.
            texte = tabletxt(91) + vbCrLf + tabletxt(92) + vbCrLf + tabletxt(93)
            offset.Label1.Text = texte

            With framerate
                ChText(.Label1, 94)
                ChText(.Label2, 95)
                ChText(.ChB_resync, 96)
                ChText(.ChB_ref, 97)
            End With

            ' Assigned directly rather than through ChText, so a missing entry 168 blanks the
            ' window title instead of keeping it; the same holds for Edition and Langage below.
            Configuration.Text = tabletxt(168)
            With Configuration
                ChText(.Label1, 99)
                ChText(.Label2, 100)
                ChText(.Label3, 101)
                ChText(.Label12, 102)
                ChText(.Label11, 103)
                ChText(.Label10, 104)
                ChText(.Label26, 169)
                ChText(.Label27, 170)
                ChText(.Label4, 105)
                ChText(.Label5, 106)
                ChText(.Label6, 111)
                ChText(.Label20, 112)
                ChText(.Label21, 113)
                ChText(.Label22, 114)
                ChText(.Label24, 186)
                ChText(.ChB_ponctuation, 171)
                ChText(.Label23, 115)
            End With

            With DecoupeSub
                ChText(.ChB_cycle, 116)
                ChText(.ChB_wordwrap, 117)
                ChText(.BT_decoupeAnnule, 118)
                ChText(.BT_decoupeValider, 119)
                ChText(.BT_decoupeAuto, 120)
                ChText(.BT_decoupeFermer, 121)
            End With
            ' The form caption goes through ChText, so an empty entry 122 keeps the current title.
            ChText(DecoupeSub, 122)
            ' The count is read once, here: with 12 items the text is tabletxt(123) & "12" &
            ' tabletxt(124).
            texte = tabletxt(123) + lignesTrad.Count.ToString + tabletxt(124)
            DecoupeSub.TB_decoupeInfo.Text = texte

            ChText(EditSeq, 125)
            With EditSeq
                ChText(.Col_commande, 126, 1)
                ChText(.Col_blabla, 127, 1)
                ChText(.Label1, 128)
                ChText(.Label2, 129)
                ChText(.BT_ajout, 130)
                ChText(.BT_inserer, 131)
                ChText(.BT_suppr, 132)
                ChText(.BT_sauvegarde, 133)
                ChText(.BT_test, 134)
            End With


            Edition.Text = tabletxt(172)
            With Edition
                ChText(.Label1, 173)
                ChText(.Label2, 174)
            End With

            Langage.Text = tabletxt(187)
            With Langage
                ChText(.TSM_Fichiers, 175)
                ChText(.TSM_charge_lng_source, 176)
                ChText(.TSM_charge_lng_dest, 177)
                ChText(.TSM_sauve_lng_source, 178)
                ChText(.TSM_sauve_lng_dest, 179)
                ChText(.TSM_Edition, 180)
                ChText(.TSM_ed_replie, 181)
                ChText(.TSM_ed_deplie, 182)
                ChText(.Col_index, 183, 1)
                ChText(.Col_txtOr, 184, 1)
                ChText(.Col_txtDest, 185, 1)
            End With
        End If
    End Sub

    ''' <summary>
    ''' The target is late-bound through Object, so a control lacking the Text or HeaderText member
    ''' fails only at run time; an empty or Nothing entry compares equal to "" and leaves the
    ''' control unchanged, and a type other than 0 or 1 does nothing.
    ''' </summary>
    Private Sub ChText(ByRef objet As Object, pos As Integer, Optional type As Integer = 0)
        If tabletxt(pos) <> "" Then
            Select Case type
                Case 0
                    objet.Text = tabletxt(pos)
                Case 1
                    objet.HeaderText = tabletxt(pos)
            End Select
        End If
    End Sub

End Module
