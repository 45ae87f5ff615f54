Imports System.Reflection

Public Class ClavierTests

    ''' <summary>
    ''' A key pressed and released on the grid, or on its cell's editor while a cell is open, its
    ''' messages handed on as the message loop hands them: to the message filter, then to the
    ''' control (the window has no X focus here, so SendKeys would not reach it). With ctrl, Ctrl is
    ''' held as Mono's X keyboard sees it.
    ''' </summary>
    Private Shared Sub Touche(touche As Keys, Optional caractere As Char = Nothing, Optional ctrl As Boolean = False)
        Programme.Ui(Sub()
                         Dim grille As Control = If(F.DGV_textes.IsCurrentCellInEditMode, F.DGV_textes.EditingControl, F.DGV_textes)
                         Dim clavier As Object = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("Keyboard", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
                         Dim etats As Byte() = clavier.GetType().GetField("key_state_table", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(clavier)
                         etats(Keys.ControlKey) = If(ctrl, &H80, 0)
                         For Each m As Message In {Message.Create(grille.Handle, &H100, New IntPtr(touche), IntPtr.Zero),
                                                   Message.Create(grille.Handle, &H102, New IntPtr(AscW(caractere)), IntPtr.Zero),
                                                   Message.Create(grille.Handle, &H101, New IntPtr(touche), IntPtr.Zero)}
                             If m.Msg = &H102 AndAlso caractere = Nothing Then Continue For
                             If CType(F, IMessageFilter).PreFilterMessage(m) Then Continue For
                             If grille.PreProcessControlMessage(m) <> PreProcessControlState.MessageProcessed Then
                                 GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grille, {m})
                             End If
                         Next
                         etats(Keys.ControlKey) = 0
                     End Sub)
    End Sub

    <Fact>
    Public Sub Deux_raccourcis_de_suite_agissent_sans_ouvrir_la_cellule()
        Charge(Srt("1000 --> 2000|Un", "3000 --> 4000|Deux", "5000 --> 6000|Trois"), Srt("1000 --> 2000|One", "3500 --> 4500|Two"))
        Programme.Ui(Sub() F.DGV_textes.CurrentCell = F.DGV_textes.Rows(1).Cells(TEXTE))
        Selectionne(New Point(TEXTE, 1), New Point(REF, 1))
        ' A (align the selection) then Suppr (delete the subtitle): both act, and neither opens the
        ' cell.
        Touche(Keys.A, "a"c)
        Assert.Equal("3500", Cellule(1, START))
        Assert.False(Programme.Ui(Function() F.DGV_textes.IsCurrentCellInEditMode))
        Touche(Keys.Delete)
        Assert.Equal("Trois", Cellule(1, TEXTE))
        Assert.False(Programme.Ui(Function() F.DGV_textes.IsCurrentCellInEditMode))
    End Sub

    <Fact>
    Public Sub Apres_une_touche_retenue_une_cellule_ouverte_recoit_sa_saisie_et_Ctrl_pave_8_y_met_la_balise()
        Charge(Srt("1000 --> 2000|Un", "3000 --> 4000|Deux"))
        Programme.Ui(Sub() F.DGV_textes.CurrentCell = F.DGV_textes.Rows(1).Cells(TEXTE))
        ' Q is held back: it opens no cell and types nothing.
        Touche(Keys.Q, "q"c)
        Assert.Equal({"False", "Deux"}, {Programme.Ui(Function() F.DGV_textes.IsCurrentCellInEditMode).ToString, Cellule(1, TEXTE)})
        ' The cell is opened as a double-click opens it, and the caret put at its start.
        Programme.Ui(Sub()
                         F.DGV_textes.BeginEdit(False)
                         CType(F.DGV_textes.EditingControl, TextBox).SelectionStart = 0
                     End Sub)
        Touche(Keys.NumPad8, ctrl:=True)
        Touche(Keys.H, "H"c)
        Touche(Keys.O, "o"c)
        Touche(Keys.P, "p"c)
        Touche(Keys.Space, " "c)
        Programme.Ui(Sub() F.DGV_textes.EndEdit())
        Assert.Equal("{\an8}Hop Deux", Cellule(1, TEXTE))
    End Sub

End Class
