' Restores and saves the main window's settings as SOAP-serialized two-column string tables, where
' column 0 holds a key and column 1 its value as text. charge_config reads ConfigResynchro.xml
' from the Datas folder under rep_application and routes each row by its key to form fields and
' controls. It then positions the Edition form and logs the restored sizes. sauve_valeurs builds a
' fixed 32-row table of timing, key and text settings and writes it to ValueResynchro.xml in the
' same folder. Both need rep_application set beforehand, and charge_config also needs ecranW and
' ecranH to hold the screen size.
Imports System.IO
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Globalization.CultureInfo

Partial Public Class Main
    Inherits System.Windows.Forms.Form



    '--------------------------------------------------------
    '   chargement du fichier de config pour retrouver les derniers fichier traites
    '--------------------------------------------------------
    Private Sub charge_config()
        ' When the file is absent, every field keeps the value it held before the call, and only
        ' the Edition positioning and logging at the end still run.
        Dim nom_fichier As String = rep_application + "\Datas\ConfigResynchro.xml"
        Dim lecteur As SoapFormatter
        Dim Deserialisation As Stream
        Dim tableau As String(,)
        If System.IO.File.Exists(nom_fichier) Then
            lecteur = New SoapFormatter
            Deserialisation = File.OpenRead(nom_fichier)
            ' The Finally closes the stream whether or not deserialization succeeds, but an
            ' exception from Deserialize still leaves this method, so none of the rows are
            ' applied.
            Try
                ' The returned object is taken as a String(,), so the file must contain a
                ' two-dimensional string array. Rows are matched by key, so their order matters
                ' only where one row reads a value set by another.
                tableau = lecteur.Deserialize(Deserialisation)
            Finally
                Deserialisation.Close()
            End Try
            Deserialisation.Dispose()
            ' GetLength(0) is the row count, so an empty table simply skips the loop.
            For k As Integer = 0 To tableau.GetLength(0) - 1
                ' Keys not listed here fall through and are ignored. A key that appears twice is
                ' applied twice, and the later row wins.
                Select Case (tableau(k, 0))

                    Case ("rep_a_sync")
                        rep_a_sync = tableau(k, 1)
                    Case ("rep_ref")
                        rep_ref = tableau(k, 1)

                    Case ("rep_projet")


                    Case ("rep_sauv")
                        rep_sauv = tableau(k, 1)

                    Case ("rep_video")
                        rep_video = tableau(k, 1)


                    Case ("Me.Location")
                        Try
                            Dim tab As String() = tableau(k, 1).Split(","c)
                            ' Accepts x from 0 to ecranW inclusive, but y only up to ecranH minus
                            ' one. With ecranW=1920 and ecranH=1080, "1920,500" is kept, while
                            ' "100,1080" is dropped and MaLocation stays unchanged. Non-numeric
                            ' parts throw and are caught below.
                            If CInt(tab(0)) <= ecranW And CInt(tab(0)) >= 0 And CInt(tab(1)) < ecranH And CInt(tab(1)) >= 0 Then
                                MaLocation = New Point(CInt(tab(0)), CInt(tab(1)))
                            End If
                        Catch ex As Exception

                        End Try
                        ' This runs even when parsing failed or the point was rejected, so the log
                        ' then shows the previous MaLocation.
                        TB_log.AppendText("Location: " + MaLocation.X.ToString + " , " + MaLocation.Y.ToString + vbCrLf)

                    Case ("Me.Size")
                        Try
                            Dim tab As String() = tableau(k, 1).Split(","c)
                            ' Only upper limits are checked, both strictly below the screen size.
                            ' On a 1920x1080 screen, "800,600" resizes the form, while "1920,600"
                            ' is skipped.
                            If CInt(tab(0)) < ecranW And CInt(tab(1)) < ecranH Then
                                Me.Size = New Size(CInt(tab(0)), CInt(tab(1)))
                            End If
                        Catch ex As Exception

                        End Try

                    Case ("SC2.SplitterDistance")
                        Try
                            ' A non-numeric or out-of-range distance raises an exception that the
                            ' empty Catch swallows, leaving the splitter where it was.
                            SC2.SplitterDistance = CInt(tableau(k, 1))
                        Catch ex As Exception

                        End Try

                    Case ("SC0.SplitterDistance")
                        Try
                            SC0.SplitterDistance = CInt(tableau(k, 1))
                        Catch ex As Exception

                        End Try

                    Case ("SC1.SplitterDistance")
                        Try
                            SC1.SplitterDistance = CInt(tableau(k, 1))
                        Catch ex As Exception

                        End Try


                    Case ("ecartMenuXY")
                        Try
                            ' This value uses a pipe separator, unlike the comma pairs elsewhere,
                            ' so "12|30" gives ecartMenuX 12 and ecartMenuY 30.
                            Dim tab As String() = tableau(k, 1).Split("|"c)
                            ecartMenuX = CInt(tab(0))
                            ecartMenuY = CInt(tab(1))
                        Catch ex As Exception

                        End Try

                    Case ("LargeurVideo")
                        Try
                            ' CType parses the string as an Integer. A failed parse leaves
                            ' LargeurVideo unchanged, which also carries into the Panel_masque
                            ' size below.
                            LargeurVideo = CType(tableau(k, 1), Integer)

                        Catch ex As Exception

                        End Try

                    Case ("HauteurVideo")
                        Try
                            HauteurVideo = CType(tableau(k, 1), Integer)

                        Catch ex As Exception

                        End Try

                    Case ("Panel_masque.Location")
                        Try
                            Dim tab As String() = tableau(k, 1).Split(","c)
                            Panel_masque.Location = New System.Drawing.Point(CInt(tab(0)), CInt(tab(1)))
                            ' Uses LargeurVideo and HauteurVideo as they stand when this row is
                            ' reached. If their rows come later in the file, the panel takes the
                            ' earlier values.
                            Panel_masque.Size = New Size(LargeurVideo, HauteurVideo)
                        Catch ex As Exception

                        End Try

                    Case ("langueInterface")
                        langueInterface = tableau(k, 1)

                    Case ("DecoupeTxtSize")
                        Try
                            Dim tab As String() = tableau(k, 1).Split(","c)
                            txtDecW = CInt(tab(0))
                            txtDecH = CInt(tab(1))

                        Catch ex As Exception

                        End Try

                    Case ("DecoupeTxtLoc")
                        Try
                            Dim tab As String() = tableau(k, 1).Split(","c)
                            txtDecX = CInt(tab(0))
                            txtDecY = CInt(tab(1))

                        Catch ex As Exception

                        End Try


                    Case ("Chb_cycle")
                        Try
                            ' CBool accepts "True" or "False" as written by Boolean.ToString. Any
                            ' other text throws on this first line, so neither cycleAuto nor the
                            ' DecoupeSub checkbox changes.
                            cycleAuto = CBool(tableau(k, 1))
                            DecoupeSub.ChB_cycle.Checked = CBool(tableau(k, 1))
                        Catch ex As Exception

                        End Try

                    Case ("EditionSize")
                        Try
                            Dim tab As String() = tableau(k, 1).Split(","c)
                            editionW = CInt(tab(0))
                            editionH = CInt(tab(1))
                        Catch ex As Exception

                        End Try

                    Case ("EditionLoc")
                        Try
                            Dim tab As String() = tableau(k, 1).Split(","c)
                            editionX = CInt(tab(0))
                            editionY = CInt(tab(1))
                        Catch ex As Exception

                        End Try

                    Case ("VideoFreeX")
                        Try
                            ' Each of the four VideoFree values is parsed in its own Try, so one
                            ' bad entry does not block the others.
                            VideoFreeX = CInt(tableau(k, 1))
                        Catch ex As Exception

                        End Try

                    Case ("VideoFreeY")
                        Try
                            VideoFreeY = CInt(tableau(k, 1))
                        Catch ex As Exception

                        End Try

                    Case ("VideoFreeW")
                        Try
                            VideoFreeW = CInt(tableau(k, 1))
                        Catch ex As Exception

                        End Try

                    Case ("VideoFreeH")
                        Try
                            VideoFreeH = CInt(tableau(k, 1))
                        Catch ex As Exception

                        End Try

                    Case ("FenetreVideoFree")
                        Try
                            ' Only the menu item's check state is restored here. Any effect on the
                            ' video window comes from whatever handles that item.
                            MN_cf_fenetreFree.Checked = CBool(tableau(k, 1))
                        Catch ex As Exception

                        End Try
                    Case ("ChB_MontreOndes")
                        Try
                            ' Only the field is set. Applying montreFO and montreV to the display
                            ' is left to code that reads them later.
                            montreFO = CType(tableau(k, 1), Boolean)
                        Catch ex As Exception

                        End Try
                    Case ("ChB_MontreVideo")
                        Try
                            montreV = CType(tableau(k, 1), Boolean)
                        Catch ex As Exception

                        End Try

                End Select
            Next
        End If

        ' This runs even when no file was read, placing Edition at the current editionX and
        ' editionY. Its size is only logged here, not applied.
        Edition.Location = New Point(editionX, editionY)

        TB_log.AppendText("Taille Form Decoupe ouverture: " + txtDecW.ToString + " x " + txtDecH.ToString + vbCrLf)
        TB_log.AppendText("Location Form Decoupe ouverture: " + txtDecX.ToString + " x " + txtDecY.ToString + vbCrLf)
        TB_log.AppendText("Taille Form edition ouverture: " + editionW.ToString + " x " + editionH.ToString + vbCrLf)
        TB_log.AppendText("Location Form edition ouverture: " + editionX.ToString + " x " + editionY.ToString + vbCrLf)

        If Me.Left >= ecranW Or Me.Right <= 0 Or Me.Top >= ecranH Or Me.Bottom <= 0 Then
        End If

    End Sub

    ' -------------------------------------------------------------
    '   sauvegarde propriété à la fermeture
    ' --------------------------------------------------------------
    Private Sub sauve_valeurs()

        Dim formateur As New SoapFormatter
        Dim Serialisation As Stream

        ' VB array bounds are inclusive, so this allocates 32 rows of 2 columns, indexed 0 to 31.
        ' Adding a setting means raising the first bound and filling the new row.
        Dim parametres(31, 1) As String

        parametres(0, 0) = "tempoClipboardDeepL"
        ' Numeric and boolean settings are stored through ToString, while string settings are
        ' placed in the table as they are.
        parametres(0, 1) = tempoClipboardDeepL.ToString
        parametres(1, 0) = "tempoBaseDeepL"
        parametres(1, 1) = tempoBaseDeepL.ToString
        parametres(2, 0) = "tempoClipboardGoogle"
        parametres(2, 1) = tempoClipboardGoogle.ToString
        parametres(3, 0) = "tempoBaseGoogle"
        parametres(3, 1) = tempoBaseGoogle.ToString
        parametres(4, 0) = "tempoClipboardBing"
        parametres(4, 1) = tempoClipboardBing.ToString
        parametres(5, 0) = "tempoBaseBing"
        parametres(5, 1) = tempoBaseBing.ToString
        parametres(6, 0) = "ecartSimple"
        parametres(6, 1) = ecartSimple.ToString
        parametres(7, 0) = "ecartCtrl"
        parametres(7, 1) = ecartCtrl.ToString
        parametres(8, 0) = "ecartMaj"
        parametres(8, 1) = ecartMaj.ToString
        parametres(9, 0) = "txtDeepL"
        parametres(9, 1) = txtDeepL
        parametres(10, 0) = "txtGoogle"
        parametres(10, 1) = txtGoogle
        parametres(11, 0) = "txtBing"
        parametres(11, 1) = txtBing
        parametres(12, 0) = "wheelOnly"
        parametres(12, 1) = wheelOnly.ToString
        parametres(13, 0) = "wheelCtrl"
        parametres(13, 1) = wheelCtrl.ToString
        parametres(14, 0) = "wheelMaj"
        parametres(14, 1) = wheelMaj.ToString
        parametres(15, 0) = "tempoBaseRevCtxt"
        parametres(15, 1) = tempoBaseRevCtxt.ToString
        parametres(16, 0) = "txtReversoCtxt"
        parametres(16, 1) = txtReversoCtxt
        parametres(17, 0) = "tempoClipboardReverso"
        parametres(17, 1) = tempoClipboardReverso.ToString
        parametres(18, 0) = "tempoBaseRevT"
        parametres(18, 1) = tempoBaseRevT.ToString
        parametres(19, 0) = "txtReversoT"
        parametres(19, 1) = txtReversoT
        parametres(20, 0) = "toucheDeplaGauche"
        parametres(20, 1) = toucheDeplaGauche
        parametres(21, 0) = "toucheDeplaDroite"
        parametres(21, 1) = toucheDeplaDroite
        parametres(22, 0) = "valDeplaGauche"
        parametres(22, 1) = valDeplaGauche
        parametres(23, 0) = "valDeplaDroite"
        parametres(23, 1) = valDeplaDroite
        parametres(24, 0) = "toucheSymboleI"
        parametres(24, 1) = toucheSymboleI
        parametres(25, 0) = "valSymboleI"
        parametres(25, 1) = valSymboleI
        parametres(26, 0) = "TB_textaTrad"
        ' Reads the text box of the Configuration form directly, so that form's controls must
        ' exist when this runs.
        parametres(26, 1) = Configuration.TB_textaTrad.Text
        parametres(27, 0) = "toleranceDuree"
        parametres(27, 1) = toleranceDuree.ToString
        parametres(28, 0) = "Ponctuation"
        parametres(28, 1) = ponctuation.ToString
        parametres(29, 0) = "masque"
        parametres(29, 1) = masque
        parametres(30, 0) = "TypeTraduction"
        parametres(30, 1) = ss_typeTrad.ToString
        parametres(31, 0) = "DureeMinBlanc"
        parametres(31, 1) = DureeMinBlanc.ToString

        ' File.Create replaces any existing file of that name and throws if the Datas folder does
        ' not exist.
        Serialisation = File.Create(rep_application + "\Datas\ValueResynchro.xml")
        ' Writes the whole array in SOAP format, the same format charge_config reads back with
        ' SoapFormatter as a String(,) of key and value rows.
        formateur.Serialize(Serialisation, parametres)
        Serialisation.Close()
        Serialisation.Dispose()

    End Sub


End Class
