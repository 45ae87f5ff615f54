Imports System.Reflection

Public Class ClavierTests

    ''' <summary>
    ''' A key pressed and released on the grid, its messages handed to the grid as the message loop
    ''' hands them (the window has no X focus here, so SendKeys would not reach it).
    ''' </summary>
    Private Shared Sub Touche(touche As Keys, Optional caractere As Char = Nothing)
        Programme.Ui(Sub()
                         Dim grille As DataGridView = F.DGV_textes
                         For Each m As Message In {Message.Create(grille.Handle, &H100, New IntPtr(touche), IntPtr.Zero),
                                                   Message.Create(grille.Handle, &H102, New IntPtr(AscW(caractere)), IntPtr.Zero),
                                                   Message.Create(grille.Handle, &H101, New IntPtr(touche), IntPtr.Zero)}
                             If m.Msg = &H102 AndAlso caractere = Nothing Then Continue For
                             If grille.PreProcessControlMessage(m) <> PreProcessControlState.MessageProcessed Then
                                 GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grille, {m})
                             End If
                         Next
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

End Class
