''' <summary>
''' Splits one translated text (txtDecoupe) into pieces, one per original subtitle line listed in
''' lignesTrad, either automatically or by hand, and then asks Main to build the subtitles.
''' BT_decoupeAuto_Click writes its split into TB_decoupeTexte, where the arrow keys and the '|' key
''' let the user adjust it before validating. The form shares its window geometry, inhibDecoupe and
''' cycleAuto with the rest of the program through Main.sauve_config. On opening, Load starts
''' Timer_load, whose tick restores the saved geometry before any move or resize is saved.
''' </summary>
Public Class DecoupeSub

    Private Sub BT_decoupeAnnule_Click(sender As System.Object, e As System.EventArgs) Handles BT_decoupeAnnule.Click
        ' Puts back the whole unsplit translation, discarding the automatic split and any manual
        ' edits.
        TB_decoupeTexte.Text = txtDecoupe
    End Sub

    Private Sub BT_decoupeValider_Click(sender As System.Object, e As System.EventArgs) Handles BT_decoupeValider.Click
        ' Also called directly with Nothing arguments at the end of the automatic split when
        ' cycleAuto is on.
        Main.cree_sstitres_après_decoupe()
    End Sub

    Private Sub BT_decoupeFermer_Click(sender As System.Object, e As System.EventArgs) Handles BT_decoupeFermer.Click
        TB_decoupeTexte.Text = ""
        TB_decoupeInfo.Text = ""
        Me.Close()
    End Sub

    Private Sub DecoupeSub_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Logs the stored geometry; it is applied only later, on the first tick of Timer_load.
        Main.TB_log.AppendText("Taille Form Decoupe: " & txtDecW.ToString & " x " & txtDecH.ToString & vbCrLf)
        Main.TB_log.AppendText("Location Form Decoupe: " & txtDecX.ToString & " x " & txtDecY.ToString & vbCrLf)
        Timer_load.Start()
    End Sub
    ''' <summary>
    ''' This handles both LocationChanged and SizeChanged, and saves config on every event while
    ''' inhibDecoupe is False and the window is not minimized.
    ''' </summary>
    Private Sub DecoupeSub_LocationChanged(sender As Object, e As EventArgs)
        If inhibDecoupe = False AndAlso Me.WindowState <> FormWindowState.Minimized Then
            ' These four values are what Timer_load_Tick restores the next time the form opens.
            txtDecX = Me.Location.X
            txtDecY = Me.Location.Y
            txtDecW = Me.Size.Width
            txtDecH = Me.Size.Height
            Main.sauve_config()
        End If
    End Sub

    Private Sub Timer_load_Tick(sender As System.Object, e As System.EventArgs) Handles Timer_load.Tick
        ' Stopped at once so the tick runs only once per opening.
        Timer_load.Stop()
        Me.Location = New Drawing.Point(txtDecX, txtDecY)
        Me.Size = New Drawing.Size(txtDecW, txtDecH)
        Me.TopMost = True
        Me.Activate()
        Me.Focus()
        TB_decoupeTexte.SelectionStart = 0
        TB_decoupeTexte.SelectionLength = 0
        ' The save handlers are attached only after the stored location and size are applied, so
        ' restoring them does not trigger a save.
        inhibDecoupe = False
        AddHandler Me.LocationChanged, AddressOf Me.DecoupeSub_LocationChanged
        AddHandler Me.SizeChanged, AddressOf Me.DecoupeSub_LocationChanged
        ' When the value differs, this raises ChB_cycle_CheckedChanged, which saves the config.
        ChB_cycle.Checked = cycleAuto
    End Sub

    ''' <summary>
    ''' Walks the original lines in order, appending each to txtMulti, and cuts the remaining
    ''' translation (txtDupDecoupe) once the collected original text ends in punctuation. Lines that
    ''' end without punctuation are joined with the next one, counted in nbss.
    ''' </summary>
    Public Sub BT_decoupeAuto_Click(sender As System.Object, e As System.EventArgs) Handles BT_decoupeAuto.Click
        Dim txtDupDecoupe As String = txtDecoupe
        Dim txtTradDecoupe As String = ""
        Dim posO As Integer = 0
        Dim txtMulti As String = ""
        Dim nbwords_multi As List(Of Integer) = New Generic.List(Of Integer)
        Dim nbss As Integer = 1
        ' A mask that ends in a space is also searched with a comma in place of that space, for
        ' type 3 splits.
        Dim masqueWork As String = masque
        If masque.Substring(masque.Length - 1, 1) = " " Then
            masqueWork = masque.Substring(0, masque.Length - 1) & ","
        End If

        While posO < lignesTrad.Count
            ' Pipes become spaces, and a period before a closing quote is moved after it, so
            ' 'go."' ends in '".' and its last character is the period.
            Dim ligneTrad As String = Main.DGV_textes.Rows(lignesTrad(posO)).Cells(Main.Col_ref.Name).Value.ToString.Replace("|", " ").Replace(".""", """.").Replace(". """, """.").TrimStart(vbCr)      ' 23.04.09 ajout del "." avant les gillemets

            Dim wordsTrad = ligneTrad.TrimEnd(" "c).Split(" "c)
            nbwords_multi.Add(wordsTrad.Count())
            txtMulti &= ligneTrad
            ' An empty original line has no last character and is joined like one without
            ' punctuation.
            Dim last As String = Strings.Right(txtMulti, 1)
            Select Case last
                Case ".", ",", "?", "!", ";", """", ":"
                    Dim nbSymb As Integer = 0
                    ' Counts how often the final symbol occurs in the collected original text,
                    ' e.g. "Yes, sir." ending in "." gives 1, so the cut falls after the first "."
                    ' of the remaining translation.
                    For i As Integer = 0 To txtMulti.Length - 1
                        If txtMulti.Substring(i, 1) = last Then
                            nbSymb += 1
                        End If
                    Next
                    ' Finds the same occurrence of that symbol in the remaining translation. If it
                    ' is never found, the loop ends with p1 = Length - 1, so the cut takes all the
                    ' remaining text. The last original line takes it all too, and a used-up
                    ' translation gives an empty piece.
                    Dim p1 As Integer = 0
                    For p1 = 0 To txtDupDecoupe.Length - 2
                        If txtDupDecoupe.Substring(p1, 1) = last Then
                            nbSymb -= 1
                            If nbSymb = 0 Then
                                Exit For
                            End If
                        End If
                    Next
                    If posO = lignesTrad.Count - 1 OrElse txtDupDecoupe = "" Then p1 = txtDupDecoupe.Length - 1
                    If nbss = 1 Then
                        ' pas de concaténation avec sous-titre précédent
                        Try
                            ' Trailing asterisks are removed from the piece, and a failing
                            ' Substring is ignored, leaving posO to advance anyway.
                            txtTradDecoupe &= txtDupDecoupe.Substring(0, p1 + 1).TrimEnd("*"c) & vbCrLf
                            txtDupDecoupe = txtDupDecoupe.Substring(p1 + 1).TrimStart(" "c)
                        Catch ex As Exception
                        End Try
                        posO += 1
                        txtMulti = ""
                        nbwords_multi.Clear()
                        Main.TB_log.AppendText("posO: " & posO & " - un ST" & vbCrLf)
                    ElseIf nbss > 1 Then
                        ' concaténation avec sous-titre(s) précédent(s)
                        Try
                            ' The piece for several joined original lines is cut the same way,
                            ' then split according to Main.ss_typeTrad.
                            Dim txtMulti_Trad As String = txtDupDecoupe.Substring(0, p1 + 1)
                            Main.TB_log.AppendText("txtMulti: " & txtMulti_Trad & vbCrLf)
                            txtDupDecoupe = txtDupDecoupe.Substring(p1 + 1).TrimStart(" "c)
                            Main.TB_log.AppendText(vbCrLf & vbCrLf & "txtTrad: " & txtDupDecoupe & vbCrLf)

                            ' Type 3 splits the piece on the mask, one output line per part; type
                            ' 4 keeps it as one line; any other value appends nothing for this
                            ' piece.
                            If Main.ss_typeTrad = 3 Then
                                txtMulti_Trad = txtMulti_Trad.Replace(masqueWork, masque)

                                Dim ss_Parts() As String = Split(txtMulti_Trad, masque)
                                For j = 0 To ss_Parts.Length - 1
                                    txtTradDecoupe = txtTradDecoupe & ss_Parts(j).Trim() & vbCrLf
                                Next
                            ElseIf Main.ss_typeTrad = 4 Then
                                txtTradDecoupe &= txtMulti_Trad.Trim & vbCrLf
                            End If
                        Catch ex As Exception
                        End Try
                        posO += 1
                        Main.TB_log.AppendText("posO: " & posO & " - découpe" & vbCrLf)
                        txtMulti = ""
                        nbss = 1
                        nbwords_multi.Clear()
                    End If
                Case Else
                    ' With no closing punctuation, the last original line receives all the
                    ' remaining translation; otherwise a space is added and the next line is
                    ' joined to this one.
                    If posO = lignesTrad.Count - 1 Then
                        txtTradDecoupe &= txtDupDecoupe & vbCrLf
                        Exit While
                    Else
                        txtMulti &= " "
                        nbss += 1
                    End If
                    posO += 1
                    Main.TB_log.AppendText("Nb ss titres originaux concaténés: " & nbss.ToString & vbCrLf)
            End Select
        End While
        ' Drops the line break that ends the last piece, and only that one.
        txtTradDecoupe = txtTradDecoupe.TrimEnd(vbLf).TrimEnd(vbCr)        '01.10.15
        Dim txtArray() As String = Split(txtTradDecoupe, vbCrLf)
        ' Keeps at most one piece per original line, e.g. with 3 lines and 4 pieces, the fourth
        ' piece is dropped.
        If txtArray.GetLength(0) > lignesTrad.Count Then
            txtTradDecoupe = txtArray(0)
            For i As Integer = 1 To lignesTrad.Count - 1
                txtTradDecoupe &= vbCrLf & txtArray(i)
            Next
        End If

        TB_decoupeTexte.Text = txtTradDecoupe

        ' With automatic cycling on, the split is validated at once without waiting for the user.
        If cycleAuto = True Then
            BT_decoupeValider_Click(Nothing, Nothing)
        End If

    End Sub


    Private Sub DecoupeSub_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Keys are compared with the configurable codes valDeplaGauche, valDeplaDroite and
        ' valSymboleI, and SuppressKeyPress stops the text box from also acting on them.
        Select Case e.KeyValue
            Case valDeplaGauche       ' flèche gauche                           ' 23.04.06 = modif en 37 pour "shift gauche"
                e.SuppressKeyPress = True
                Dim pos1 As Integer = TB_decoupeTexte.SelectionStart
                Do
                    pos1 -= 1
                    If pos1 <= 0 Then
                        pos1 = 0
                        TB_decoupeTexte.SelectionStart = pos1
                        TB_decoupeTexte.SelectionLength = 0
                        Exit Select
                    End If
                Loop While TB_decoupeTexte.Text.Substring(pos1 - 1, 1) <> " "
                TB_decoupeTexte.SelectionStart = pos1 - 1
                TB_decoupeTexte.SelectionLength = 1
                Exit Select
            Case valDeplaDroite       ' flèche droite                         ' 23.04.06 = modif en 39 pour "shift droit"
                e.SuppressKeyPress = True
                Dim pos1 As Integer = TB_decoupeTexte.SelectionStart
                Do
                    pos1 += 1
                    If pos1 > TB_decoupeTexte.Text.Length - 1 Then
                        pos1 = Math.Max(TB_decoupeTexte.Text.Length - 1, 0)
                        TB_decoupeTexte.SelectionStart = pos1
                        TB_decoupeTexte.SelectionLength = 0
                        Exit Select
                    End If
                Loop While TB_decoupeTexte.Text.Substring(pos1, 1) <> " "
                TB_decoupeTexte.SelectionStart = pos1
                TB_decoupeTexte.SelectionLength = 1
                Exit Select
            Case valSymboleI       ' symbole '|' (i)
                e.SuppressKeyPress = True
                Dim pos1 As Integer = TB_decoupeTexte.SelectionStart
                ' A single selected character, such as a space chosen with the arrow keys, is
                ' replaced by the '|'; otherwise the '|' is inserted at the caret.
                If TB_decoupeTexte.SelectionLength = 1 Then
                    TB_decoupeTexte.Text = TB_decoupeTexte.Text.Remove(pos1, 1)
                End If
                TB_decoupeTexte.Text = TB_decoupeTexte.Text.Insert(pos1, "|")
                ' Setting Text resets the caret, so it is put back just before the inserted '|'.
                TB_decoupeTexte.SelectionStart = pos1
        End Select
    End Sub

    Private Sub DecoupeSub_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
    End Sub

    Private Sub ChB_wordwrap_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChB_wordwrap.CheckedChanged
        TB_decoupeTexte.WordWrap = ChB_wordwrap.Checked
    End Sub

    Private Sub ChB_cycle_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChB_cycle.CheckedChanged
        ' Saved at once so the choice holds for later openings, where Timer_load_Tick reads it
        ' back.
        cycleAuto = ChB_cycle.Checked
        Main.sauve_config()
    End Sub

    Private Sub DecoupeSub_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Keeps Main's menu check mark in step with the window being closed.
        Main.MN_aff_fen_redecoupe.Checked = False
    End Sub

End Class
