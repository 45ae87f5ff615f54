<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Configuration
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BT_ok = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MTB_fleches = New System.Windows.Forms.MaskedTextBox()
        Me.MTB_flechesCtrl = New System.Windows.Forms.MaskedTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.MTB_flechesMaj = New System.Windows.Forms.MaskedTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.MTB_reponseDeepL = New System.Windows.Forms.MaskedTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MTB_baseDeepL = New System.Windows.Forms.MaskedTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TB_idDeepL = New System.Windows.Forms.TextBox()
        Me.TB_idGoogle = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TB_idBing = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.MTB_moletteMaj = New System.Windows.Forms.MaskedTextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.MTB_moletteCtrl = New System.Windows.Forms.MaskedTextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.MTB_molette = New System.Windows.Forms.MaskedTextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.MTB_baseGoogle = New System.Windows.Forms.MaskedTextBox()
        Me.MTB_reponseGoogle = New System.Windows.Forms.MaskedTextBox()
        Me.MTB_baseBing = New System.Windows.Forms.MaskedTextBox()
        Me.MTB_reponseBing = New System.Windows.Forms.MaskedTextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.MTB_baseRevCtxt = New System.Windows.Forms.MaskedTextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TB_idReversoT = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.MTB_reponseRevT = New System.Windows.Forms.MaskedTextBox()
        Me.MTB_baseReversoT = New System.Windows.Forms.MaskedTextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TB_idReversoCtxt = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ChB_deplaceGauche = New System.Windows.Forms.CheckBox()
        Me.TB_deplaceGauche = New System.Windows.Forms.TextBox()
        Me.TB_deplaceDroite = New System.Windows.Forms.TextBox()
        Me.ChB_deplaceDroite = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TB_symbole_I = New System.Windows.Forms.TextBox()
        Me.ChB_Symbole_I = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TB_textaTrad = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.NUD_toleranceDuree = New System.Windows.Forms.NumericUpDown()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ChB_ponctuation = New System.Windows.Forms.CheckBox()
        Me.TB_masque = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.MTB_Blancs = New System.Windows.Forms.MaskedTextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        CType(Me.NUD_toleranceDuree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BT_ok
        '
        Me.BT_ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BT_ok.Location = New System.Drawing.Point(7, 77)
        Me.BT_ok.Name = "BT_ok"
        Me.BT_ok.Size = New System.Drawing.Size(75, 23)
        Me.BT_ok.TabIndex = 0
        Me.BT_ok.Text = "OK"
        Me.BT_ok.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(13, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(258, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Déplacement flêches gauche/droite (ms)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MTB_fleches
        '
        Me.MTB_fleches.Location = New System.Drawing.Point(277, 7)
        Me.MTB_fleches.Mask = "######"
        Me.MTB_fleches.Name = "MTB_fleches"
        Me.MTB_fleches.Size = New System.Drawing.Size(44, 20)
        Me.MTB_fleches.TabIndex = 2
        Me.MTB_fleches.Text = "100"
        Me.MTB_fleches.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'MTB_flechesCtrl
        '
        Me.MTB_flechesCtrl.Location = New System.Drawing.Point(277, 30)
        Me.MTB_flechesCtrl.Mask = "999999"
        Me.MTB_flechesCtrl.Name = "MTB_flechesCtrl"
        Me.MTB_flechesCtrl.Size = New System.Drawing.Size(44, 20)
        Me.MTB_flechesCtrl.TabIndex = 4
        Me.MTB_flechesCtrl.Text = "250"
        Me.MTB_flechesCtrl.ValidatingType = GetType(Integer)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(13, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(258, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Déplacement flêches gauche/droite + Ctrl (ms)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MTB_flechesMaj
        '
        Me.MTB_flechesMaj.Location = New System.Drawing.Point(277, 53)
        Me.MTB_flechesMaj.Mask = "999999"
        Me.MTB_flechesMaj.Name = "MTB_flechesMaj"
        Me.MTB_flechesMaj.Size = New System.Drawing.Size(44, 20)
        Me.MTB_flechesMaj.TabIndex = 6
        Me.MTB_flechesMaj.Text = "1000"
        Me.MTB_flechesMaj.ValidatingType = GetType(Integer)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(11, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(260, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Déplacement flêches gauche/droite + Maj (ms)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MTB_reponseDeepL
        '
        Me.MTB_reponseDeepL.Location = New System.Drawing.Point(103, 201)
        Me.MTB_reponseDeepL.Mask = "999999"
        Me.MTB_reponseDeepL.Name = "MTB_reponseDeepL"
        Me.MTB_reponseDeepL.Size = New System.Drawing.Size(44, 20)
        Me.MTB_reponseDeepL.TabIndex = 8
        Me.MTB_reponseDeepL.Text = "1000"
        Me.MTB_reponseDeepL.ValidatingType = GetType(Integer)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(9, 196)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 26)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Attente réponse" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "serveur"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MTB_baseDeepL
        '
        Me.MTB_baseDeepL.Location = New System.Drawing.Point(103, 227)
        Me.MTB_baseDeepL.Mask = "999999"
        Me.MTB_baseDeepL.Name = "MTB_baseDeepL"
        Me.MTB_baseDeepL.Size = New System.Drawing.Size(44, 20)
        Me.MTB_baseDeepL.TabIndex = 10
        Me.MTB_baseDeepL.Text = "30"
        Me.MTB_baseDeepL.ValidatingType = GetType(Integer)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(18, 224)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(73, 26)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Temporisation" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "de base"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(54, 262)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "DeepL"
        '
        'TB_idDeepL
        '
        Me.TB_idDeepL.Location = New System.Drawing.Point(107, 259)
        Me.TB_idDeepL.Name = "TB_idDeepL"
        Me.TB_idDeepL.Size = New System.Drawing.Size(221, 20)
        Me.TB_idDeepL.TabIndex = 13
        '
        'TB_idGoogle
        '
        Me.TB_idGoogle.Location = New System.Drawing.Point(107, 285)
        Me.TB_idGoogle.Name = "TB_idGoogle"
        Me.TB_idGoogle.Size = New System.Drawing.Size(221, 20)
        Me.TB_idGoogle.TabIndex = 15
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(54, 288)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Google"
        '
        'TB_idBing
        '
        Me.TB_idBing.Location = New System.Drawing.Point(107, 311)
        Me.TB_idBing.Name = "TB_idBing"
        Me.TB_idBing.Size = New System.Drawing.Size(221, 20)
        Me.TB_idBing.TabIndex = 17
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(54, 314)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(28, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Bing"
        '
        'MTB_moletteMaj
        '
        Me.MTB_moletteMaj.Location = New System.Drawing.Point(277, 123)
        Me.MTB_moletteMaj.Name = "MTB_moletteMaj"
        Me.MTB_moletteMaj.Size = New System.Drawing.Size(44, 20)
        Me.MTB_moletteMaj.TabIndex = 23
        Me.MTB_moletteMaj.Text = "1"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(103, 126)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(168, 13)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "Déplacement molette + Maj"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MTB_moletteCtrl
        '
        Me.MTB_moletteCtrl.Location = New System.Drawing.Point(277, 100)
        Me.MTB_moletteCtrl.Name = "MTB_moletteCtrl"
        Me.MTB_moletteCtrl.Size = New System.Drawing.Size(44, 20)
        Me.MTB_moletteCtrl.TabIndex = 21
        Me.MTB_moletteCtrl.Text = "100"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(105, 103)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(166, 13)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Déplacement molette + Ctrl"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MTB_molette
        '
        Me.MTB_molette.Location = New System.Drawing.Point(277, 77)
        Me.MTB_molette.Name = "MTB_molette"
        Me.MTB_molette.Size = New System.Drawing.Size(44, 20)
        Me.MTB_molette.TabIndex = 19
        Me.MTB_molette.Text = "10"
        Me.MTB_molette.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(104, 80)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(167, 13)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "Déplacement molette seule"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MTB_baseGoogle
        '
        Me.MTB_baseGoogle.Location = New System.Drawing.Point(157, 227)
        Me.MTB_baseGoogle.Mask = "999999"
        Me.MTB_baseGoogle.Name = "MTB_baseGoogle"
        Me.MTB_baseGoogle.Size = New System.Drawing.Size(44, 20)
        Me.MTB_baseGoogle.TabIndex = 25
        Me.MTB_baseGoogle.Text = "30"
        Me.MTB_baseGoogle.ValidatingType = GetType(Integer)
        '
        'MTB_reponseGoogle
        '
        Me.MTB_reponseGoogle.Location = New System.Drawing.Point(157, 201)
        Me.MTB_reponseGoogle.Mask = "999999"
        Me.MTB_reponseGoogle.Name = "MTB_reponseGoogle"
        Me.MTB_reponseGoogle.Size = New System.Drawing.Size(44, 20)
        Me.MTB_reponseGoogle.TabIndex = 24
        Me.MTB_reponseGoogle.Text = "1000"
        Me.MTB_reponseGoogle.ValidatingType = GetType(Integer)
        '
        'MTB_baseBing
        '
        Me.MTB_baseBing.Location = New System.Drawing.Point(210, 227)
        Me.MTB_baseBing.Mask = "999999"
        Me.MTB_baseBing.Name = "MTB_baseBing"
        Me.MTB_baseBing.Size = New System.Drawing.Size(44, 20)
        Me.MTB_baseBing.TabIndex = 27
        Me.MTB_baseBing.Text = "30"
        Me.MTB_baseBing.ValidatingType = GetType(Integer)
        '
        'MTB_reponseBing
        '
        Me.MTB_reponseBing.Location = New System.Drawing.Point(210, 201)
        Me.MTB_reponseBing.Mask = "999999"
        Me.MTB_reponseBing.Name = "MTB_reponseBing"
        Me.MTB_reponseBing.Size = New System.Drawing.Size(44, 20)
        Me.MTB_reponseBing.TabIndex = 26
        Me.MTB_reponseBing.Text = "1000"
        Me.MTB_reponseBing.ValidatingType = GetType(Integer)
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(98, 180)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(49, 15)
        Me.Label13.TabIndex = 28
        Me.Label13.Text = "DeepL"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(152, 180)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(53, 15)
        Me.Label14.TabIndex = 29
        Me.Label14.Text = "Google"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(210, 180)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(36, 15)
        Me.Label15.TabIndex = 30
        Me.Label15.Text = "Bing"
        '
        'MTB_baseRevCtxt
        '
        Me.MTB_baseRevCtxt.Location = New System.Drawing.Point(317, 227)
        Me.MTB_baseRevCtxt.Mask = "999999"
        Me.MTB_baseRevCtxt.Name = "MTB_baseRevCtxt"
        Me.MTB_baseRevCtxt.Size = New System.Drawing.Size(44, 20)
        Me.MTB_baseRevCtxt.TabIndex = 31
        Me.MTB_baseRevCtxt.Text = "30"
        Me.MTB_baseRevCtxt.ValidatingType = GetType(Integer)
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(253, 180)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 15)
        Me.Label16.TabIndex = 32
        Me.Label16.Text = "Reverso"
        '
        'TB_idReversoT
        '
        Me.TB_idReversoT.Location = New System.Drawing.Point(107, 337)
        Me.TB_idReversoT.Name = "TB_idReversoT"
        Me.TB_idReversoT.Size = New System.Drawing.Size(221, 20)
        Me.TB_idReversoT.TabIndex = 34
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(54, 340)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(47, 13)
        Me.Label17.TabIndex = 33
        Me.Label17.Text = "Reverso"
        '
        'MTB_reponseRevT
        '
        Me.MTB_reponseRevT.Location = New System.Drawing.Point(263, 201)
        Me.MTB_reponseRevT.Mask = "999999"
        Me.MTB_reponseRevT.Name = "MTB_reponseRevT"
        Me.MTB_reponseRevT.Size = New System.Drawing.Size(44, 20)
        Me.MTB_reponseRevT.TabIndex = 35
        Me.MTB_reponseRevT.Text = "1000"
        Me.MTB_reponseRevT.ValidatingType = GetType(Integer)
        '
        'MTB_baseReversoT
        '
        Me.MTB_baseReversoT.Location = New System.Drawing.Point(263, 227)
        Me.MTB_baseReversoT.Mask = "999999"
        Me.MTB_baseReversoT.Name = "MTB_baseReversoT"
        Me.MTB_baseReversoT.Size = New System.Drawing.Size(44, 20)
        Me.MTB_baseReversoT.TabIndex = 36
        Me.MTB_baseReversoT.Text = "30"
        Me.MTB_baseReversoT.ValidatingType = GetType(Integer)
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(316, 180)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(59, 40)
        Me.Label18.TabIndex = 37
        Me.Label18.Text = "Reverso" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Context"
        '
        'TB_idReversoCtxt
        '
        Me.TB_idReversoCtxt.Location = New System.Drawing.Point(107, 363)
        Me.TB_idReversoCtxt.Name = "TB_idReversoCtxt"
        Me.TB_idReversoCtxt.Size = New System.Drawing.Size(221, 20)
        Me.TB_idReversoCtxt.TabIndex = 39
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(18, 367)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(85, 13)
        Me.Label19.TabIndex = 38
        Me.Label19.Text = "Reverso context"
        '
        'ChB_deplaceGauche
        '
        Me.ChB_deplaceGauche.AutoSize = True
        Me.ChB_deplaceGauche.Location = New System.Drawing.Point(12, 420)
        Me.ChB_deplaceGauche.Name = "ChB_deplaceGauche"
        Me.ChB_deplaceGauche.Size = New System.Drawing.Size(15, 14)
        Me.ChB_deplaceGauche.TabIndex = 40
        Me.ChB_deplaceGauche.UseVisualStyleBackColor = True
        '
        'TB_deplaceGauche
        '
        Me.TB_deplaceGauche.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_deplaceGauche.Location = New System.Drawing.Point(30, 417)
        Me.TB_deplaceGauche.Name = "TB_deplaceGauche"
        Me.TB_deplaceGauche.Size = New System.Drawing.Size(99, 20)
        Me.TB_deplaceGauche.TabIndex = 41
        Me.TB_deplaceGauche.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_deplaceDroite
        '
        Me.TB_deplaceDroite.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_deplaceDroite.Location = New System.Drawing.Point(155, 417)
        Me.TB_deplaceDroite.Name = "TB_deplaceDroite"
        Me.TB_deplaceDroite.Size = New System.Drawing.Size(99, 20)
        Me.TB_deplaceDroite.TabIndex = 43
        Me.TB_deplaceDroite.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ChB_deplaceDroite
        '
        Me.ChB_deplaceDroite.AutoSize = True
        Me.ChB_deplaceDroite.Location = New System.Drawing.Point(137, 420)
        Me.ChB_deplaceDroite.Name = "ChB_deplaceDroite"
        Me.ChB_deplaceDroite.Size = New System.Drawing.Size(15, 14)
        Me.ChB_deplaceDroite.TabIndex = 42
        Me.ChB_deplaceDroite.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 393)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(352, 13)
        Me.Label6.TabIndex = 44
        Me.Label6.Text = "Touches servant à se déplacer de mots en mots dans la fenêtre découpe"
        '
        'TB_symbole_I
        '
        Me.TB_symbole_I.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_symbole_I.Location = New System.Drawing.Point(277, 418)
        Me.TB_symbole_I.Name = "TB_symbole_I"
        Me.TB_symbole_I.Size = New System.Drawing.Size(99, 20)
        Me.TB_symbole_I.TabIndex = 46
        Me.TB_symbole_I.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ChB_Symbole_I
        '
        Me.ChB_Symbole_I.AutoSize = True
        Me.ChB_Symbole_I.Location = New System.Drawing.Point(259, 421)
        Me.ChB_Symbole_I.Name = "ChB_Symbole_I"
        Me.ChB_Symbole_I.Size = New System.Drawing.Size(15, 14)
        Me.ChB_Symbole_I.TabIndex = 45
        Me.ChB_Symbole_I.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(48, 439)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(45, 13)
        Me.Label20.TabIndex = 47
        Me.Label20.Text = "Gauche"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(179, 439)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(35, 13)
        Me.Label21.TabIndex = 48
        Me.Label21.Text = "Droite"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(296, 439)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(52, 13)
        Me.Label22.TabIndex = 49
        Me.Label22.Text = "Symbole |"
        '
        'TB_textaTrad
        '
        Me.TB_textaTrad.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TB_textaTrad.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_textaTrad.Location = New System.Drawing.Point(12, 532)
        Me.TB_textaTrad.Multiline = True
        Me.TB_textaTrad.Name = "TB_textaTrad"
        Me.TB_textaTrad.Size = New System.Drawing.Size(360, 36)
        Me.TB_textaTrad.TabIndex = 50
        Me.TB_textaTrad.Text = "Now we live in a world of our own, one grounded in elemental magic and seeped in r" & _
    "ules no one's challenged in centuries, until now."
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(16, 515)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(235, 13)
        Me.Label23.TabIndex = 51
        Me.Label23.Text = "Texte pour le test des séquences de traduction :"
        '
        'Label24
        '
        Me.Label24.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label24.Location = New System.Drawing.Point(21, 454)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(259, 25)
        Me.Label24.TabIndex = 52
        Me.Label24.Text = "Tolérance sur durée sous-titre:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NUD_toleranceDuree
        '
        Me.NUD_toleranceDuree.Location = New System.Drawing.Point(283, 458)
        Me.NUD_toleranceDuree.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NUD_toleranceDuree.Name = "NUD_toleranceDuree"
        Me.NUD_toleranceDuree.Size = New System.Drawing.Size(50, 20)
        Me.NUD_toleranceDuree.TabIndex = 53
        Me.NUD_toleranceDuree.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(337, 461)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(16, 13)
        Me.Label25.TabIndex = 54
        Me.Label25.Text = "%"
        '
        'ChB_ponctuation
        '
        Me.ChB_ponctuation.AutoSize = True
        Me.ChB_ponctuation.Checked = True
        Me.ChB_ponctuation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChB_ponctuation.Location = New System.Drawing.Point(17, 489)
        Me.ChB_ponctuation.Name = "ChB_ponctuation"
        Me.ChB_ponctuation.Size = New System.Drawing.Size(320, 17)
        Me.ChB_ponctuation.TabIndex = 55
        Me.ChB_ponctuation.Text = "Ne pas compter la ponctuation dans la longueur d'un sous-titre"
        Me.ChB_ponctuation.UseVisualStyleBackColor = True
        '
        'TB_masque
        '
        Me.TB_masque.Location = New System.Drawing.Point(7, 125)
        Me.TB_masque.Name = "TB_masque"
        Me.TB_masque.Size = New System.Drawing.Size(100, 20)
        Me.TB_masque.TabIndex = 56
        Me.TB_masque.Text = " (²)"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(4, 107)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(121, 13)
        Me.Label26.TabIndex = 57
        Me.Label26.Text = "Symbole pour traduction"
        '
        'MTB_Blancs
        '
        Me.MTB_Blancs.Location = New System.Drawing.Point(277, 152)
        Me.MTB_Blancs.Mask = "999999"
        Me.MTB_Blancs.Name = "MTB_Blancs"
        Me.MTB_Blancs.Size = New System.Drawing.Size(44, 20)
        Me.MTB_Blancs.TabIndex = 59
        Me.MTB_Blancs.Text = "500"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(68, 155)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(203, 13)
        Me.Label27.TabIndex = 58
        Me.Label27.Text = "Durée minimum d'un silence total (ms)"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Configuration
        '
        Me.AcceptButton = Me.BT_ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 579)
        Me.Controls.Add(Me.MTB_Blancs)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.TB_masque)
        Me.Controls.Add(Me.ChB_ponctuation)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.NUD_toleranceDuree)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.BT_ok)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.TB_textaTrad)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.TB_symbole_I)
        Me.Controls.Add(Me.ChB_Symbole_I)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TB_deplaceDroite)
        Me.Controls.Add(Me.ChB_deplaceDroite)
        Me.Controls.Add(Me.TB_deplaceGauche)
        Me.Controls.Add(Me.ChB_deplaceGauche)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.MTB_baseReversoT)
        Me.Controls.Add(Me.MTB_reponseRevT)
        Me.Controls.Add(Me.TB_idReversoT)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.MTB_baseRevCtxt)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.MTB_baseBing)
        Me.Controls.Add(Me.MTB_reponseBing)
        Me.Controls.Add(Me.MTB_baseGoogle)
        Me.Controls.Add(Me.MTB_reponseGoogle)
        Me.Controls.Add(Me.MTB_moletteMaj)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.MTB_moletteCtrl)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.MTB_molette)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TB_idBing)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TB_idGoogle)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TB_idDeepL)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.MTB_baseDeepL)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.MTB_reponseDeepL)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.MTB_flechesMaj)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.MTB_flechesCtrl)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.MTB_fleches)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TB_idReversoCtxt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Configuration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Préférences"
        Me.TopMost = True
        CType(Me.NUD_toleranceDuree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BT_ok As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MTB_fleches As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MTB_flechesCtrl As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MTB_flechesMaj As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents MTB_reponseDeepL As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MTB_baseDeepL As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TB_idDeepL As System.Windows.Forms.TextBox
    Friend WithEvents TB_idGoogle As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TB_idBing As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents MTB_moletteMaj As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents MTB_moletteCtrl As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents MTB_molette As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents MTB_baseGoogle As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MTB_reponseGoogle As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MTB_baseBing As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MTB_reponseBing As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents MTB_baseRevCtxt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TB_idReversoT As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents MTB_reponseRevT As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MTB_baseReversoT As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TB_idReversoCtxt As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ChB_deplaceGauche As System.Windows.Forms.CheckBox
    Friend WithEvents TB_deplaceGauche As System.Windows.Forms.TextBox
    Friend WithEvents TB_deplaceDroite As System.Windows.Forms.TextBox
    Friend WithEvents ChB_deplaceDroite As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TB_symbole_I As System.Windows.Forms.TextBox
    Friend WithEvents ChB_Symbole_I As System.Windows.Forms.CheckBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TB_textaTrad As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents NUD_toleranceDuree As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ChB_ponctuation As System.Windows.Forms.CheckBox
    Friend WithEvents TB_masque As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents MTB_Blancs As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
End Class
