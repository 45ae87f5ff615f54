' Edits a sequence stored as a text file in the application's Datas\Sequences folder, shown in a
' two-column grid of command and comment. The drop-down lists the folder's files. Loading splits
' each line at apostrophes into the grid, and the row buttons add, insert, delete or fill rows.
' Saving joins each row back into one line, so load and save form a round trip. A timer started on
' load places the window, and the test button passes the configuration form's text to the main
' form's sequence test.
Imports System.IO

Public Class EditSeq
    ' comboSeq
    Private Sub CB_sequences_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_sequences.DropDown
        ' The list is rebuilt each time it opens, so files added since then appear; entries are
        ' file names with their extension but without the folder.
        Dim fichier As String = rep_application & "\Datas\Sequences"
        CB_sequences.Items.Clear()
        For Each f As String In Directory.GetFiles(fichier)
            CB_sequences.Items.Add(Path.GetFileName(f))
        Next
    End Sub

    ' bouton loadSeq
    Private Sub BT_loadSeq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_loadSeq.Click
        Dim fichier As String = rep_application & "\Datas\Sequences\" & CB_sequences.Text
        ' A name typed without its extension is found as the save names it, with ".txt".
        If Not File.Exists(fichier) Then fichier &= ".txt"
        If File.Exists(fichier) Then
            ' The grid is cleared only when a file is found, so an unknown name leaves the current
            ' rows in place.
            DGV.Rows.Clear()
            Dim lignes As String() = File.ReadAllLines(fichier)

            For i_l As Integer = 0 To lignes.GetLength(0) - 1
                ' Text after the first apostrophe is the comment, without the space that the save
                ' puts before it. Anything after a second apostrophe is dropped.
                Dim ligne_spl As String() = lignes(i_l).Split("'"c)
                Dim col1 As String = ligne_spl(0)
                Dim col2 As String = ""
                If ligne_spl.GetLength(0) > 1 Then
                    col2 = ligne_spl(1).TrimStart(" "c)
                End If
                DGV.Rows.Add(col1, col2)
            Next
        End If
    End Sub

    ' bouton ajout
    Private Sub BT_ajout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_ajout.Click
        DGV.Rows.Add("", "")
    End Sub

    ' bouton inserer
    Private Sub BT_inserer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_inserer.Click
        If DGV.SelectedRows.Count = 1 Then
            Dim i As Integer = DGV.SelectedRows(0).Index
            ' The empty row goes above the selected one; with no selection or several selected
            ' rows, nothing happens.
            DGV.Rows.Insert(i, "", "")
        End If
    End Sub
    ' bouton suppprimer
    Private Sub BT_suppr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_suppr.Click
        If DGV.SelectedRows.Count > 0 Then
            Dim list_ligne As New List(Of Integer)
            For i_r As Integer = 0 To DGV.SelectedRows.Count - 1
                list_ligne.Add(DGV.SelectedRows(i_r).Index)
            Next
            ' Rows are removed from the highest index down so lower indices stay valid. For
            ' example, with rows 2 and 5 selected, removing 5 first leaves row 2 in place, while
            ' removing 2 first would shift the old row 5 to 4.
            list_ligne.Sort()
            For i_l As Integer = list_ligne.Count - 1 To 0 Step -1
                DGV.Rows.RemoveAt(list_ligne(i_l))
            Next
        End If
    End Sub

    ' sauvegarde
    Private Sub BT_sauvegarde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_sauvegarde.Click
        If CB_sequences.Text <> "" Then
            Dim fichier As String = rep_application & "\Datas\Sequences\" & CB_sequences.Text
            ' A name without ".txt", in any case, gets the extension, so "login" saves as "login.txt".
            If Path.GetExtension(fichier).ToLowerInvariant() <> ".txt" Then
                fichier = fichier & ".txt"
            End If
            ' An empty grid writes nothing, so any existing file keeps its content.
            If DGV.Rows.Count > 0 Then
                Dim lignes_fic(DGV.Rows.Count - 1) As String
                For i_l As Integer = 0 To lignes_fic.Count - 1
                    ' A row with a comment becomes "command' comment". For example,
                    ' "MouseClick(,)" with "left" saves as "MouseClick(,)' left", which loading
                    ' splits back into the same two cells.
                    Dim col1 As String = DGV.Rows(i_l).Cells(0).Value
                    If DGV.Rows(i_l).Cells(1).Value <> "" Then
                        col1 += "' " & DGV.Rows(i_l).Cells(1).Value
                    End If
                    lignes_fic(i_l) = col1
                Next
                ' WriteAllLines replaces any file of the same name.
                File.WriteAllLines(fichier, lignes_fic)
            End If
        End If
    End Sub
    ' initialisation fenetre
    Private Sub EditSeq_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load only starts the timer; the window is placed on the timer's first tick.
        Timer_load.Start()
    End Sub


#Region "timer load"
    ' timer load
    Private Sub Timer_load_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_load.Tick
        ' Stopping at once makes the tick run a single time per start.
        Timer_load.Stop()
        Me.Location = New System.Drawing.Point(txtDecX, txtDecY)
        Me.TopMost = True
    End Sub
#End Region

#Region "boutons systeme"

    ' insertion d'une commande dans le DGV
    Private Sub BT_commande_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_commande.Click
        If CB_commandes.Text <> "" Then
            Dim commande As String = CB_commandes.Text
            If commande = "MouseClick" Then ' cas particulier mouseclick
                ' Only MouseClick gets "(,)" appended, giving "MouseClick(,)"; every other command
                ' is written as chosen.
                commande = commande & "(,)"
            End If

            If DGV.SelectedRows.Count > 0 Then
                For i_r As Integer = 0 To DGV.SelectedRows.Count - 1
                    ' The command overwrites the first column of every selected row, and the
                    ' comment column is kept.
                    DGV.Rows(DGV.SelectedRows(i_r).Index).Cells(0).Value = commande
                Next
            End If
        End If
    End Sub


    ''' <summary>
    ''' test du texte editable contre sequence
    ''' </summary>
    Private Sub BT_test_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_test.Click
        ' The test uses the configuration form's text, not the grid rows, and is skipped when that
        ' text is empty.
        If My.Forms.Configuration.TB_textaTrad.Text <> "" Then
            My.Forms.Main.lance_test_sequence(My.Forms.Configuration.TB_textaTrad.Text)
        End If
    End Sub

#End Region

End Class
