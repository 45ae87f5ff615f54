''' <summary>
''' Lets the user edit one subtitle text in a separate window and write it back to the main grid. A
''' pipe-separated buffer is shown as lines, each line is measured after stripping leading dashes
''' and italic and {\anN} tags, and the total is compared with the typed duration plus a tolerance.
''' OK turns line breaks back into pipes and writes the text into the Main row whose index is held
''' in TB_buffer.Tag, then records undo and redraws. A one-shot timer restores the saved window
''' position and size after loading, and every later move or resize saves them again.
''' </summary>
Public Class Edition

    ''' <summary>
    ''' Met à jour le tableau de textes d'après le contenu du tableau d'édition
    ''' </summary>
    Private Sub TB_buffer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_buffer.TextChanged
        TB_texte.Clear()
        If TB_buffer.Text <> "" Then
            ' In the buffer a pipe separates lines, so each pipe becomes a line break here;
            ' BT_ok_Click does the reverse.
            Dim buff As String = TB_buffer.Text.Replace("|", vbCrLf)
            TB_texte.Text = buff.TrimEnd(vbCr)
        End If
    End Sub

    ''' <summary>
    ''' statistique sur la longueur des textes
    ''' </summary>
    Public Sub TB_texteDuree_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_texte.TextChanged, TB_duree.TextChanged
        Dim lgTot As Integer = 0
        calcul_temp_texte(lgTot)
        affiche_depassement(lgTot)
    End Sub

    ''' <summary>
    ''' calcul la longueur totale des textes pour être lus lors de la durée affichée
    ''' </summary>
    Private Sub calcul_temp_texte(ByRef lgTot As Integer)
        ' On empty text the grid is left empty and lgTot stays 0.
        DGV_longueur.Rows.Clear()
        If TB_texte.Text <> "" Then
            ' CRLF is reduced to LF before splitting, so either line ending gives one entry per
            ' line.
            Dim t As String() = Split(TB_texte.Text.Replace(vbCrLf, vbLf), vbLf)
            Dim lg As Integer = 0
            lgTot = 0
            Dim tx As String = ""
            For i As Integer = 0 To t.Length - 1
                If t(i) <> "" Then
                    ' Leading dashes are dropped and tags removed so that only visible text is
                    ' counted.
                    tx = t(i).TrimStart("-")
                    tx = tx.Replace("<i>", "").Replace("</i>", "").Replace("{\an1}", "").Replace("{\an2}", "").Replace("{\an3}", "").Replace("{\an4}", "").Replace("{\an5}", "").Replace("{\an6}", "").Replace("{\an7}", "").Replace("{\an8}", "").Replace("{\an9}", "")
                    If ponctuation Then tx = tx.Replace(",", "").Replace(".", "").Replace(";", "").Replace("!", "").Replace("?", "").Replace(":", "")
                    lg = tx.Length
                    lgTot += lg
                Else
                    lg = 0
                    tx = ""
                End If
                ' A row is added even for blank lines, so row i always matches line i, which the
                ' colouring below relies on.
                DGV_longueur.Rows.Add(lg.ToString)
                DGV_longueur.ClearSelection()

                ' A lone line is flagged above 37 characters, any line of a multi-line text above
                ' 40, so a 39-character line is marked only when it stands alone.
                If t.Length = 1 Then
                    If tx.Length > 37 Then
                        DGV_longueur.Rows.Item(i).Cells(0).Style.BackColor = Main.coul_nbCarac
                    Else
                        DGV_longueur.Rows.Item(i).Cells(0).Style.BackColor = Color.FromKnownColor(KnownColor.Window)
                    End If
                Else
                    If tx.Length > 40 Then
                        DGV_longueur.Rows.Item(i).Cells(0).Style.BackColor = Main.coul_nbCarac
                    Else
                        DGV_longueur.Rows.Item(i).Cells(0).Style.BackColor = Color.FromKnownColor(KnownColor.Window)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' affiche le dépassement de durée de la légende
    ''' </summary>
    Private Sub affiche_depassement(ByVal lgTot As Integer)
        'dépassement de durée de texte
        TB_depassDuree.Text = ""
        If IsNumeric(TB_duree.Text) Then
            ' Example: 30 characters give 1500; with a duration of 1000 and toleranceDuree 10,
            ' dureeTexte is 1100, giving salmon and "36.36 %".
            Dim tpsTot As Integer = lgTot * 50
            ' The duration is read only once it is a number, so a half-typed one shows nothing.
            Dim dur As Integer = TB_duree.Text
            ' The tolerance part is computed as a Double and rounded back to Integer on
            ' assignment.
            Dim dureeTexte As Integer = dur + (dur * toleranceDuree) / 100

            If tpsTot > dureeTexte Then
                TB_depassDuree.BackColor = Color.LightSalmon
            Else
                TB_depassDuree.BackColor = Color.LightGreen
            End If
            Dim pc As Single = 100 * (tpsTot - dureeTexte) / dureeTexte
            TB_depassDuree.Text = (Math.Round(pc, 2)).ToString & " " & "%"
        End If
    End Sub

    ''' <summary>
    ''' Le bouton Ok de l''édition/fusion sauvegarde le texte dans le DGV principal et dans le tableau en mémoire
    ''' </summary>
    Private Sub BT_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_ok.Click

        ' With no Tag no target row is known, so nothing is written.
        If TB_buffer.Tag IsNot Nothing Then
            Dim nl As Integer = TB_buffer.Tag
            ' Both CRLF and bare LF become pipes, so the stored text keeps the buffer's format.
            Dim strT As String = TB_texte.Text.Replace(vbCrLf, "|").Replace(vbLf, "|")
            If Main.DGV_textes.Rows(nl).Cells(Main.Col_texte.Name).Value <> strT Then
                ' The flag is raised only for the duration of this one cell write.
                Main.inhib_cellValueChange = True
                Main.DGV_textes.Rows(nl).Cells(Main.Col_texte.Name).Value = strT
                Main.inhib_cellValueChange = False

                ' longueur de ligne
                If Main.MN_longueurLigne.Checked Then
                    Main.valoriser_lignes_trop_longues(False)
                    Main.valoriser_lignes_trop_longues(True)
                End If

                ' Undo is recorded after the new value is in the grid, then the views are redrawn.
                Main.memorise_undo()

                Main.dessin_globale()
                Main.DrawAudio()
            End If
        End If
    End Sub

    Private Sub Edition_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Geometry is restored on the timer tick, after the Load event has finished.
        Timer_load.Start()
    End Sub

    Private Sub Edition_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' A minimized window is not saved, so its reduced bounds never overwrite the stored ones.
        If inhibEdition = False AndAlso Me.WindowState <> FormWindowState.Minimized Then
            editionX = Me.Location.X
            editionY = Me.Location.Y
            editionW = Me.Size.Width
            editionH = Me.Size.Height
            Main.sauve_config()
        End If
    End Sub

    Private Sub Timer_load_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_load.Tick
        Timer_load.Stop()
        Me.Location = New Point(editionX, editionY)
        Me.Size = New Size(editionW, editionH)
        Me.TopMost = True
        Me.Activate()
        Me.Focus()
        inhibEdition = False
        ' The handlers are attached only after the restore above, so setting Location and Size
        ' there does not trigger a save.
        AddHandler Me.LocationChanged, AddressOf Edition_SizeChanged
        AddHandler Me.SizeChanged, AddressOf Edition_SizeChanged
    End Sub

    Private Sub Edition_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The menu item is unchecked so that it matches the closed window.
        Main.MN_aff_fen_edition.Checked = False
    End Sub

End Class
