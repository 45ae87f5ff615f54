Imports System.IO
Imports System.Text
Imports System.Media
Imports System.Threading
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    '----------------application en français ou en anglais

    Dim picDraw As Bitmap    'image utilisée pour le controle des textes
    Dim gDraw As Graphics   'tracé graphique dans can_draw
    Dim ztexte, zref As Integer    'numero de la zone en cours de tracé
    Dim ecranW, ecranH As Integer    ' dimension de l'écran (pour réinitialiser les courbes après changement de taille)
    Public LargeurVideo, HauteurVideo As Integer

    ' variables pour VirtualDUB
    Dim handle_pp As IntPtr
    Dim handle_ant As IntPtr
    ''' <summary>
    ''' A TaskCompletionSource can be completed only once. A second SetResult throws
    ''' InvalidOperationException, so each wait needs a fresh instance. TrySetResult returns False
    ''' instead of throwing.
    ''' </summary>
    Dim eventHandled As TaskCompletionSource(Of Boolean)

    ' variables pour callback d'Edit(Video, appelant Resynchro)

    Dim enc As System.Text.Encoding

    'mot clés non clavier pour envoyer des touches à cellule (pad a molette, tablette)
    Const KEYEVENTF_KEYDOWN As UInt32 = &H0 ' appuyer une touche
    ''' <summary>
    ''' These are flag values for the Win32 keybd_event call: 2 is KEYEVENTF_KEYUP, and a key press
    ''' sets no flag bit, hence 0 for key down. The keys are injected into the system input stream,
    ''' so they reach whichever window has focus. A key sent down must also be sent up, or Windows
    ''' treats it as still held.
    ''' </summary>
    Const KEYEVENTF_KEYUP As UInt32 = &H2 ' lever une touche

    ' bornes de début de fin de lecture

    ' variable pour le mode de declenchement de la fenetre info St8

    ' variables pour le codage d'une vague sonore
    Dim wavefile() As Byte
    Dim playStream As MemoryStream
    ''' <summary>
    ''' The fields from here down mirror a RIFF/WAVE header, whose integers are little-endian, the
    ''' byte order BinaryReader reads. Block align is channels x bitdepth / 8, so 2 channels at 16
    ''' bits give 4 bytes per sample frame. At a 44100 Hz samplerate, one second of sound is then
    ''' 44100 x 4 = 176400 bytes, and 1.5 s lies 264600 bytes past the start of the data.
    ''' </summary>
    Dim ChunkID As Integer
    Dim filesize As Integer
    Dim rifftype As Integer
    Dim fmtID As Integer
    Dim fmtsize As Integer
    Dim fmtcode As Integer
    Dim bitdepth As Integer
    Dim DataID As Integer
    ''' <summary>
    ''' BinaryReader reads from the current stream position and advances it. Header fields therefore
    ''' come out right only when read in file order, or after seeking to their offset.
    ''' </summary>
    Dim binreader As BinaryReader
    Dim heureDepart As Date
    Dim VitesseMarque As Single

    ' variables pour dessiner la vague de son
    Dim pic As Drawing.Bitmap
    Dim pic2 As Drawing.Bitmap
    Dim gfx As Drawing.Graphics

    ' variables pour surlignage de selection ou suivi de curseur ondes
    Dim picCursor As Drawing.Bitmap
    Dim mDownX As Integer

    ' variables pour edition de texte
    Dim cellEditColumn, cellEditRow As Integer
    Dim cellEditText As String

    ' variables pour communication avec les fenetres Drafts et Feuille de Rev du logiciel Edith

    Dim prDeepL As Diagnostics.Process

    ' variables de traduction
    Dim nbTraductions As Integer
    ''' <summary>
    ''' Threads started here must not touch controls directly, because Windows Forms controls belong
    ''' to the UI thread. The delegates below carry such calls through Invoke.
    ''' </summary>
    Dim _sequence As Thread
    Dim seq() As String
    Dim _sequence_test As Thread

    ' delegate vers fonction de récupération de l'image du presse papier
    'delegate vers l'affichage d'un message dans une messageBox lancée par un thread

    ' variable indiquant le navigateur par défaut de l'utilisateur 20200112

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MN_entendants3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_VousTu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_chevauchement As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_entendants1_01 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_entendants1_02 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_entendants1_03 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_entendants1_04 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CTM_pb_aligne_sel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label_hook As System.Windows.Forms.Label
    ''' <summary>
    ''' A device context obtained with GetDC has to be handed back with ReleaseDC for the same
    ''' window handle; each one left unreleased keeps a GDI handle. GetDeviceCaps reads one
    ''' capability of that context, selected by nIndex.
    ''' </summary>
    Declare Function GetDC Lib "User32" (ByVal hwnd As IntPtr) As IntPtr
    Declare Function ReleaseDC Lib "User32" (ByVal hwnd As IntPtr, ByVal hdc As IntPtr) As Integer
    Declare Function GetDeviceCaps Lib "gdi32" (ByVal hDC As IntPtr, ByVal nIndex As Int32) As Int32

End Class
