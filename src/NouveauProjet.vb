' Lets the user pick a video whose file name, minus its extension, becomes the project name, then
' closes the form from either button.
Imports System.IO

Public Class NouveauProjet

    Private Sub BT_nom_Click(sender As Object, e As EventArgs) Handles BT_nom.Click

        With Me.OFD
            .Title = "Sélectionner la vidéo donnant son nom au projet"
            .FileName = ""
            .Filter = "Video | *.mkv;*.mp4; | Tous fichiers |*.*;"
            ' Starts in the main form's video folder, or in the application folder when that is
            ' empty.
            If My.Forms.Main.rep_video <> "" Then
                .InitialDirectory = My.Forms.Main.rep_video
            Else
                .InitialDirectory = Module1.rep_application
            End If

        End With

        If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            If IO.File.Exists(OFD.FileName) Then
                Me.TB_nom.Text = Path.GetFileNameWithoutExtension(OFD.FileName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' OK and cancel share this handler, so both only close the form.
    ''' </summary>
    Private Sub BT_ok_Click(sender As Object, e As EventArgs) Handles BT_ok.Click, BT_annule.Click
        Me.Close()
    End Sub
End Class
