Partial Class Main
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PB_Draw = New System.Windows.Forms.PictureBox()
        Me.CTM_pb = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CTM_pb_del_comble = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTM_pb_sep01 = New System.Windows.Forms.ToolStripSeparator()
        Me.CTM_pb_aligne_ref = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTM_pb_aligne_sel = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTM_pb_deux_en_un = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTM_pb_recopie_hor = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTM_pb_insert_st_vide = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTM_pb_duplique_st = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTM_pb_sep02 = New System.Windows.Forms.ToolStripSeparator()
        Me.CTM_pb_traduit_st_ref = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTM_pb_insert_st_traduit = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTM_pb_insert_regroup_st = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTM_pb_sep03 = New System.Windows.Forms.ToolStripSeparator()
        Me.CTM_pb_traduit_context = New System.Windows.Forms.ToolStripMenuItem()
        Me.DGV_textes = New System.Windows.Forms.DataGridView()
        Me.col_ligne = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_ligne_ref = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_debut = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_fin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_txt_start = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_txt_stop = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_texte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_ref = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_deb_ref = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_fin_ref = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_ref_start = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_ref_stop = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.SFD = New System.Windows.Forms.SaveFileDialog()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MN_fichiers = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_new = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_load_txt = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_load_ref = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_load_associe = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_extract_wav = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MN_sauve_fichier = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.MN_charge_projet_old = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_charge_projet = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_sauve_projet = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_edition = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_undo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_redo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MN_blancpureSuiv = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_blancpurePrec = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.MN_ajout_duree = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_framerate = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_chevauchement = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MN_entendants1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_entendants1_01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_entendants1_02 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_entendants1_03 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_entendants1_04 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_entendants2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_entendants3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.MN_insertNumLi = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_supprNumLi = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.MN_longueurLigne = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_VousTu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_config = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_cf_langue = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_cf_codage = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_codage_UTF8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_codage_UTF8NoB = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_codage_ANSI = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_codage_unicode = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_codage_utf16BE = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_cf_confVal = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.MN_cf_infos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_cf_editSeq = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.MN_cf_fenetreFree = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_cf_videoSub = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_cf_videoSub_ref = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_cf_videoSub_sync = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.MN_cf_editLangue = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.MN_aff_fen_redecoupe = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_aff_fen_edition = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_traduc = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Navigateur = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Nav_chrome = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Nav_Edge = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Nav_Firefox = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Nav_Opera = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_Fenetre_deepL = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Fenetre_google = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Fenetre_bing = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Fenetre_reversoT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_Fenetre_reversoCtxt = New System.Windows.Forms.ToolStripMenuItem()
        Me.MN_traduction = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TB_rappel_texte = New System.Windows.Forms.TextBox()
        Me.Trb_pb = New System.Windows.Forms.TrackBar()
        Me.CTM_ondes = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CTM_onde_ecoute = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTM_onde_ajout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.CTM_onde_zoom = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTM_onde_clear = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Timer_marqueur = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_load = New System.Windows.Forms.Timer(Me.components)
        Me.FBD = New System.Windows.Forms.FolderBrowserDialog()
        Me.SC1 = New System.Windows.Forms.SplitContainer()
        Me.Panel_masque = New System.Windows.Forms.PictureBox()
        Me.SC0 = New System.Windows.Forms.SplitContainer()
        Me.SC2 = New System.Windows.Forms.SplitContainer()
        Me.BT_clear = New System.Windows.Forms.Button()
        Me.TB_log = New System.Windows.Forms.TextBox()
        Me.TB_raccourcis = New System.Windows.Forms.TextBox()
        Me.Timer_pp = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_TopPlan = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_envoiCode = New System.Windows.Forms.Timer(Me.components)
        Me.CB_zoomH = New System.Windows.Forms.ComboBox()
        Me.NUD_zoom = New System.Windows.Forms.NumericUpDown()
        Me.BT_play = New System.Windows.Forms.Button()
        Me.BT_playVideo = New System.Windows.Forms.Button()
        Me.Label_zoomH = New System.Windows.Forms.Label()
        Me.Label_zoomV = New System.Windows.Forms.Label()
        Me.NUD_Moyenne = New System.Windows.Forms.NumericUpDown()
        Me.Label_DC = New System.Windows.Forms.Label()
        Me.ChB_MontreOndes = New System.Windows.Forms.CheckBox()
        Me.ChB_MontreVideo = New System.Windows.Forms.CheckBox()
        Me.BT_recaller = New System.Windows.Forms.Button()
        Me.TB_posCurs = New System.Windows.Forms.TextBox()
        Me.BT_undo = New System.Windows.Forms.Button()
        Me.BT_redo = New System.Windows.Forms.Button()
        Me.PB_extraction = New System.Windows.Forms.ProgressBar()
        Me.Lab_mode_souris = New System.Windows.Forms.Label()
        Me.Timer_clipboard = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_traduction = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_surveillance = New System.Windows.Forms.Timer(Me.components)
        Me.Label_trad = New System.Windows.Forms.Label()
        Me.CTM_algoTrad = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CTM_algoTrad_LV_seules = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTM_algoTrad_LV_et_symbole = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTM_algoTrad_LV_et_manuel = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTM_algoTrad_Ponctua_et_symboles = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTM_algoTrad_Ponctua_et_manuel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChB_stJoints = New System.Windows.Forms.CheckBox()
        Me.Label_hook = New System.Windows.Forms.Label()
        CType(Me.PB_Draw, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CTM_pb.SuspendLayout()
        CType(Me.DGV_textes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.Trb_pb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CTM_ondes.SuspendLayout()
        CType(Me.SC1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SC1.Panel1.SuspendLayout()
        Me.SC1.Panel2.SuspendLayout()
        Me.SC1.SuspendLayout()
        CType(Me.Panel_masque, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SC0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SC0.Panel1.SuspendLayout()
        Me.SC0.Panel2.SuspendLayout()
        Me.SC0.SuspendLayout()
        CType(Me.SC2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SC2.Panel1.SuspendLayout()
        Me.SC2.Panel2.SuspendLayout()
        Me.SC2.SuspendLayout()
        CType(Me.NUD_zoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Moyenne, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CTM_algoTrad.SuspendLayout()
        Me.SuspendLayout()
        '
        'PB_Draw
        '
        Me.PB_Draw.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_Draw.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.PB_Draw.ContextMenuStrip = Me.CTM_pb
        Me.PB_Draw.Location = New System.Drawing.Point(1, 1)
        Me.PB_Draw.Name = "PB_Draw"
        Me.PB_Draw.Size = New System.Drawing.Size(972, 250)
        Me.PB_Draw.TabIndex = 0
        Me.PB_Draw.TabStop = False
        '
        'CTM_pb
        '
        Me.CTM_pb.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CTM_pb.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CTM_pb_del_comble, Me.CTM_pb_sep01, Me.CTM_pb_aligne_ref, Me.CTM_pb_aligne_sel, Me.CTM_pb_deux_en_un, Me.CTM_pb_recopie_hor, Me.CTM_pb_insert_st_vide, Me.CTM_pb_duplique_st, Me.CTM_pb_sep02, Me.CTM_pb_traduit_st_ref, Me.CTM_pb_insert_st_traduit, Me.CTM_pb_insert_regroup_st, Me.CTM_pb_sep03, Me.CTM_pb_traduit_context})
        Me.CTM_pb.Name = "CTM_pb"
        Me.CTM_pb.Size = New System.Drawing.Size(713, 264)
        '
        'CTM_pb_del_comble
        '
        Me.CTM_pb_del_comble.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CTM_pb_del_comble.Name = "CTM_pb_del_comble"
        Me.CTM_pb_del_comble.ShortcutKeyDisplayString = "Suppr"
        Me.CTM_pb_del_comble.Size = New System.Drawing.Size(712, 22)
        Me.CTM_pb_del_comble.Text = "Supprimer le(s) sous-titre(s)"
        '
        'CTM_pb_sep01
        '
        Me.CTM_pb_sep01.Name = "CTM_pb_sep01"
        Me.CTM_pb_sep01.Size = New System.Drawing.Size(709, 6)
        '
        'CTM_pb_aligne_ref
        '
        Me.CTM_pb_aligne_ref.Name = "CTM_pb_aligne_ref"
        Me.CTM_pb_aligne_ref.ShortcutKeyDisplayString = "Ctrl A"
        Me.CTM_pb_aligne_ref.Size = New System.Drawing.Size(712, 22)
        Me.CTM_pb_aligne_ref.Text = "Dépacer les ST zone Resynchro pour aligner la suite de ST sur le premier sous-tit" &
    "re sélectionné en référence"
        '
        'CTM_pb_aligne_sel
        '
        Me.CTM_pb_aligne_sel.Name = "CTM_pb_aligne_sel"
        Me.CTM_pb_aligne_sel.ShortcutKeyDisplayString = "A"
        Me.CTM_pb_aligne_sel.Size = New System.Drawing.Size(712, 22)
        Me.CTM_pb_aligne_sel.Text = "Aligner les sous-titres sélectionnés en zone resynchro avec ceux sélectionnés en " &
    "zone référence"
        '
        'CTM_pb_deux_en_un
        '
        Me.CTM_pb_deux_en_un.Name = "CTM_pb_deux_en_un"
        Me.CTM_pb_deux_en_un.Size = New System.Drawing.Size(712, 22)
        Me.CTM_pb_deux_en_un.Text = "Réunir deux sous-titres en un seul"
        '
        'CTM_pb_recopie_hor
        '
        Me.CTM_pb_recopie_hor.Name = "CTM_pb_recopie_hor"
        Me.CTM_pb_recopie_hor.ShortcutKeyDisplayString = "R"
        Me.CTM_pb_recopie_hor.Size = New System.Drawing.Size(712, 22)
        Me.CTM_pb_recopie_hor.Text = "Recopier les horaires des ST références sélectionnés sur les ST resynchro sélecti" &
    "onnés"
        '
        'CTM_pb_insert_st_vide
        '
        Me.CTM_pb_insert_st_vide.Name = "CTM_pb_insert_st_vide"
        Me.CTM_pb_insert_st_vide.ShortcutKeyDisplayString = "I"
        Me.CTM_pb_insert_st_vide.Size = New System.Drawing.Size(712, 22)
        Me.CTM_pb_insert_st_vide.Text = "Insérer des sous-titres vides (zone Resynchro) en vis à vis de ceux sélectionnés " &
    "en référence"
        '
        'CTM_pb_duplique_st
        '
        Me.CTM_pb_duplique_st.Name = "CTM_pb_duplique_st"
        Me.CTM_pb_duplique_st.ShortcutKeyDisplayString = "D"
        Me.CTM_pb_duplique_st.Size = New System.Drawing.Size(712, 22)
        Me.CTM_pb_duplique_st.Text = "Dupliquer les sous-titres Référence sélectionnés en Resynchro"
        '
        'CTM_pb_sep02
        '
        Me.CTM_pb_sep02.Name = "CTM_pb_sep02"
        Me.CTM_pb_sep02.Size = New System.Drawing.Size(709, 6)
        '
        'CTM_pb_traduit_st_ref
        '
        Me.CTM_pb_traduit_st_ref.Name = "CTM_pb_traduit_st_ref"
        Me.CTM_pb_traduit_st_ref.ShortcutKeyDisplayString = "G"
        Me.CTM_pb_traduit_st_ref.Size = New System.Drawing.Size(712, 22)
        Me.CTM_pb_traduit_st_ref.Text = "Traduire les sous-titres sélectionnés en zone ""Référence"""
        '
        'CTM_pb_insert_st_traduit
        '
        Me.CTM_pb_insert_st_traduit.Name = "CTM_pb_insert_st_traduit"
        Me.CTM_pb_insert_st_traduit.ShortcutKeyDisplayString = "T"
        Me.CTM_pb_insert_st_traduit.Size = New System.Drawing.Size(712, 22)
        Me.CTM_pb_insert_st_traduit.Text = "Insérer des sous-titres traduits (zone ""Resynchro"") en vis à vis de ceux sélectio" &
    "nnés en référence"
        '
        'CTM_pb_insert_regroup_st
        '
        Me.CTM_pb_insert_regroup_st.Name = "CTM_pb_insert_regroup_st"
        Me.CTM_pb_insert_regroup_st.ShortcutKeyDisplayString = "E"
        Me.CTM_pb_insert_regroup_st.Size = New System.Drawing.Size(712, 22)
        Me.CTM_pb_insert_regroup_st.Text = "Concatèner les sous-titres sélectionnés en Référence et traduire l'ensemble"
        '
        'CTM_pb_sep03
        '
        Me.CTM_pb_sep03.Name = "CTM_pb_sep03"
        Me.CTM_pb_sep03.Size = New System.Drawing.Size(709, 6)
        '
        'CTM_pb_traduit_context
        '
        Me.CTM_pb_traduit_context.Name = "CTM_pb_traduit_context"
        Me.CTM_pb_traduit_context.ShortcutKeyDisplayString = "C"
        Me.CTM_pb_traduit_context.Size = New System.Drawing.Size(712, 22)
        Me.CTM_pb_traduit_context.Text = "Envoyer le sous-titre à context reverso"
        '
        'DGV_textes
        '
        Me.DGV_textes.AllowUserToAddRows = False
        Me.DGV_textes.AllowUserToResizeRows = False
        Me.DGV_textes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_textes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_ligne, Me.Col_ligne_ref, Me.Col_debut, Me.Col_fin, Me.Col_txt_start, Me.Col_txt_stop, Me.Col_texte, Me.Col_ref, Me.col_deb_ref, Me.col_fin_ref, Me.col_ref_start, Me.col_ref_stop})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_textes.DefaultCellStyle = DataGridViewCellStyle1
        Me.DGV_textes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_textes.Location = New System.Drawing.Point(0, 0)
        Me.DGV_textes.Name = "DGV_textes"
        Me.DGV_textes.RowHeadersVisible = False
        Me.DGV_textes.Size = New System.Drawing.Size(1172, 441)
        Me.DGV_textes.TabIndex = 3
        '
        'col_ligne
        '
        Me.col_ligne.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_ligne.DefaultCellStyle = DataGridViewCellStyle2
        Me.col_ligne.HeaderText = "#"
        Me.col_ligne.MinimumWidth = 35
        Me.col_ligne.Name = "col_ligne"
        Me.col_ligne.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_ligne.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.col_ligne.Visible = False
        Me.col_ligne.Width = 35
        '
        'Col_ligne_ref
        '
        Me.Col_ligne_ref.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Col_ligne_ref.DefaultCellStyle = DataGridViewCellStyle3
        Me.Col_ligne_ref.HeaderText = "Num."
        Me.Col_ligne_ref.MinimumWidth = 35
        Me.Col_ligne_ref.Name = "Col_ligne_ref"
        Me.Col_ligne_ref.ReadOnly = True
        Me.Col_ligne_ref.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Col_ligne_ref.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Col_ligne_ref.Width = 35
        '
        'Col_debut
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Col_debut.DefaultCellStyle = DataGridViewCellStyle4
        Me.Col_debut.HeaderText = "start"
        Me.Col_debut.MinimumWidth = 80
        Me.Col_debut.Name = "Col_debut"
        Me.Col_debut.ReadOnly = True
        Me.Col_debut.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Col_debut.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Col_debut.Width = 80
        '
        'Col_fin
        '
        Me.Col_fin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Col_fin.DefaultCellStyle = DataGridViewCellStyle5
        Me.Col_fin.HeaderText = "stop"
        Me.Col_fin.MinimumWidth = 80
        Me.Col_fin.Name = "Col_fin"
        Me.Col_fin.ReadOnly = True
        Me.Col_fin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Col_fin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Col_fin.Width = 80
        '
        'Col_txt_start
        '
        Me.Col_txt_start.HeaderText = "start_t_d"
        Me.Col_txt_start.Name = "Col_txt_start"
        Me.Col_txt_start.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Col_txt_start.Visible = False
        '
        'Col_txt_stop
        '
        Me.Col_txt_stop.HeaderText = "stop_t_d"
        Me.Col_txt_stop.Name = "Col_txt_stop"
        Me.Col_txt_stop.Visible = False
        '
        'Col_texte
        '
        Me.Col_texte.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Col_texte.HeaderText = "Texte à resynchroniser"
        Me.Col_texte.Name = "Col_texte"
        Me.Col_texte.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Col_ref
        '
        Me.Col_ref.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Col_ref.HeaderText = "Texte de référence"
        Me.Col_ref.Name = "Col_ref"
        Me.Col_ref.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_deb_ref
        '
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.col_deb_ref.DefaultCellStyle = DataGridViewCellStyle6
        Me.col_deb_ref.HeaderText = "start ref."
        Me.col_deb_ref.MinimumWidth = 80
        Me.col_deb_ref.Name = "col_deb_ref"
        Me.col_deb_ref.ReadOnly = True
        Me.col_deb_ref.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_deb_ref.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.col_deb_ref.Width = 80
        '
        'col_fin_ref
        '
        Me.col_fin_ref.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.col_fin_ref.DefaultCellStyle = DataGridViewCellStyle7
        Me.col_fin_ref.HeaderText = "Stop ref."
        Me.col_fin_ref.MinimumWidth = 80
        Me.col_fin_ref.Name = "col_fin_ref"
        Me.col_fin_ref.ReadOnly = True
        Me.col_fin_ref.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_fin_ref.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.col_fin_ref.Width = 80
        '
        'col_ref_start
        '
        Me.col_ref_start.HeaderText = "start_r_d"
        Me.col_ref_start.Name = "col_ref_start"
        Me.col_ref_start.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.col_ref_start.Visible = False
        '
        'col_ref_stop
        '
        Me.col_ref_stop.HeaderText = "stop_r_d"
        Me.col_ref_stop.Name = "col_ref_stop"
        Me.col_ref_stop.Visible = False
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MN_fichiers, Me.MN_edition, Me.MN_config, Me.MN_traduc})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1384, 24)
        Me.MenuStrip1.TabIndex = 5
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'MN_fichiers
        '
        Me.MN_fichiers.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MN_new, Me.MN_load_txt, Me.MN_load_ref, Me.MN_load_associe, Me.MN_extract_wav, Me.ToolStripSeparator1, Me.MN_sauve_fichier, Me.ToolStripSeparator6, Me.MN_charge_projet_old, Me.MN_charge_projet, Me.MN_sauve_projet})
        Me.MN_fichiers.Name = "MN_fichiers"
        Me.MN_fichiers.Size = New System.Drawing.Size(54, 20)
        Me.MN_fichiers.Text = "Fichier"
        '
        'MN_new
        '
        Me.MN_new.Name = "MN_new"
        Me.MN_new.Size = New System.Drawing.Size(284, 22)
        Me.MN_new.Text = "Nouveau"
        '
        'MN_load_txt
        '
        Me.MN_load_txt.Name = "MN_load_txt"
        Me.MN_load_txt.Size = New System.Drawing.Size(284, 22)
        Me.MN_load_txt.Text = "Charger un sous-titre à resynchroniser..."
        '
        'MN_load_ref
        '
        Me.MN_load_ref.Name = "MN_load_ref"
        Me.MN_load_ref.Size = New System.Drawing.Size(284, 22)
        Me.MN_load_ref.Text = "Charger un sous-titre de référence..."
        '
        'MN_load_associe
        '
        Me.MN_load_associe.Name = "MN_load_associe"
        Me.MN_load_associe.Size = New System.Drawing.Size(284, 22)
        Me.MN_load_associe.Text = "Associer une vidéo au sous-titre"
        '
        'MN_extract_wav
        '
        Me.MN_extract_wav.Name = "MN_extract_wav"
        Me.MN_extract_wav.Size = New System.Drawing.Size(284, 22)
        Me.MN_extract_wav.Text = "Extraire une forme d'onde de la vidéo"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(281, 6)
        '
        'MN_sauve_fichier
        '
        Me.MN_sauve_fichier.Name = "MN_sauve_fichier"
        Me.MN_sauve_fichier.Size = New System.Drawing.Size(284, 22)
        Me.MN_sauve_fichier.Text = "Sauvegarder le sous-titre ..."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(281, 6)
        '
        'MN_charge_projet_old
        '
        Me.MN_charge_projet_old.Name = "MN_charge_projet_old"
        Me.MN_charge_projet_old.Size = New System.Drawing.Size(284, 22)
        Me.MN_charge_projet_old.Text = "Charger un projet (old)..."
        Me.MN_charge_projet_old.Visible = False
        '
        'MN_charge_projet
        '
        Me.MN_charge_projet.Name = "MN_charge_projet"
        Me.MN_charge_projet.Size = New System.Drawing.Size(284, 22)
        Me.MN_charge_projet.Text = "Charger un projet ..."
        '
        'MN_sauve_projet
        '
        Me.MN_sauve_projet.Name = "MN_sauve_projet"
        Me.MN_sauve_projet.Size = New System.Drawing.Size(284, 22)
        Me.MN_sauve_projet.Text = "Sauvegarder le projet en cours..."
        '
        'MN_edition
        '
        Me.MN_edition.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MN_undo, Me.MN_redo, Me.ToolStripSeparator3, Me.MN_blancpureSuiv, Me.MN_blancpurePrec, Me.ToolStripSeparator13, Me.MN_ajout_duree, Me.MN_framerate, Me.MN_chevauchement, Me.ToolStripSeparator2, Me.MN_entendants1, Me.MN_entendants2, Me.MN_entendants3, Me.ToolStripSeparator11, Me.MN_insertNumLi, Me.MN_supprNumLi, Me.ToolStripSeparator9, Me.MN_longueurLigne, Me.MN_VousTu})
        Me.MN_edition.Name = "MN_edition"
        Me.MN_edition.Size = New System.Drawing.Size(56, 20)
        Me.MN_edition.Text = "Edition"
        '
        'MN_undo
        '
        Me.MN_undo.Name = "MN_undo"
        Me.MN_undo.ShortcutKeyDisplayString = "Ctrl Z"
        Me.MN_undo.Size = New System.Drawing.Size(359, 22)
        Me.MN_undo.Text = "Annuler"
        '
        'MN_redo
        '
        Me.MN_redo.Name = "MN_redo"
        Me.MN_redo.ShortcutKeyDisplayString = "Ctrl Y"
        Me.MN_redo.Size = New System.Drawing.Size(359, 22)
        Me.MN_redo.Text = "Rétablir"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(356, 6)
        '
        'MN_blancpureSuiv
        '
        Me.MN_blancpureSuiv.Name = "MN_blancpureSuiv"
        Me.MN_blancpureSuiv.ShortcutKeyDisplayString = "Ctrl N"
        Me.MN_blancpureSuiv.Size = New System.Drawing.Size(359, 22)
        Me.MN_blancpureSuiv.Text = "Rechercher le prochain silence total"
        '
        'MN_blancpurePrec
        '
        Me.MN_blancpurePrec.Name = "MN_blancpurePrec"
        Me.MN_blancpurePrec.ShortcutKeyDisplayString = "Ctrl P"
        Me.MN_blancpurePrec.Size = New System.Drawing.Size(359, 22)
        Me.MN_blancpurePrec.Text = "Rechercher le silence total précédent"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(356, 6)
        '
        'MN_ajout_duree
        '
        Me.MN_ajout_duree.Name = "MN_ajout_duree"
        Me.MN_ajout_duree.Size = New System.Drawing.Size(359, 22)
        Me.MN_ajout_duree.Text = "Ajouter ou retrancher une durée"
        '
        'MN_framerate
        '
        Me.MN_framerate.Name = "MN_framerate"
        Me.MN_framerate.Size = New System.Drawing.Size(359, 22)
        Me.MN_framerate.Text = "Changement fréquence"
        '
        'MN_chevauchement
        '
        Me.MN_chevauchement.Name = "MN_chevauchement"
        Me.MN_chevauchement.Size = New System.Drawing.Size(359, 22)
        Me.MN_chevauchement.Text = "Supprimer d'éventuels chevauchements de sous-titres"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(356, 6)
        '
        'MN_entendants1
        '
        Me.MN_entendants1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MN_entendants1_01, Me.MN_entendants1_02, Me.MN_entendants1_03, Me.MN_entendants1_04})
        Me.MN_entendants1.Name = "MN_entendants1"
        Me.MN_entendants1.Size = New System.Drawing.Size(359, 22)
        Me.MN_entendants1.Text = "Supprimer les textes entre ..."
        '
        'MN_entendants1_01
        '
        Me.MN_entendants1_01.Name = "MN_entendants1_01"
        Me.MN_entendants1_01.Size = New System.Drawing.Size(93, 22)
        Me.MN_entendants1_01.Text = "[ ]"
        '
        'MN_entendants1_02
        '
        Me.MN_entendants1_02.Name = "MN_entendants1_02"
        Me.MN_entendants1_02.Size = New System.Drawing.Size(93, 22)
        Me.MN_entendants1_02.Text = "( )"
        '
        'MN_entendants1_03
        '
        Me.MN_entendants1_03.Name = "MN_entendants1_03"
        Me.MN_entendants1_03.Size = New System.Drawing.Size(93, 22)
        Me.MN_entendants1_03.Text = "{ }"
        '
        'MN_entendants1_04
        '
        Me.MN_entendants1_04.Name = "MN_entendants1_04"
        Me.MN_entendants1_04.Size = New System.Drawing.Size(93, 22)
        Me.MN_entendants1_04.Text = "< >"
        '
        'MN_entendants2
        '
        Me.MN_entendants2.Name = "MN_entendants2"
        Me.MN_entendants2.Size = New System.Drawing.Size(359, 22)
        Me.MN_entendants2.Text = "Supprimer les textes suivis de "":"""
        '
        'MN_entendants3
        '
        Me.MN_entendants3.Name = "MN_entendants3"
        Me.MN_entendants3.Size = New System.Drawing.Size(359, 22)
        Me.MN_entendants3.Text = "Remplacer les ""--"" par ""..."""
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(356, 6)
        '
        'MN_insertNumLi
        '
        Me.MN_insertNumLi.Name = "MN_insertNumLi"
        Me.MN_insertNumLi.Size = New System.Drawing.Size(359, 22)
        Me.MN_insertNumLi.Text = "Insérer un N° de ligne en début de traduction"
        '
        'MN_supprNumLi
        '
        Me.MN_supprNumLi.Name = "MN_supprNumLi"
        Me.MN_supprNumLi.Size = New System.Drawing.Size(359, 22)
        Me.MN_supprNumLi.Text = "Supprimer tous les N° de ligne insérés"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(356, 6)
        '
        'MN_longueurLigne
        '
        Me.MN_longueurLigne.Name = "MN_longueurLigne"
        Me.MN_longueurLigne.ShortcutKeyDisplayString = "Ctrl L"
        Me.MN_longueurLigne.Size = New System.Drawing.Size(359, 22)
        Me.MN_longueurLigne.Text = "Identifier les lignes trop longues"
        '
        'MN_VousTu
        '
        Me.MN_VousTu.Name = "MN_VousTu"
        Me.MN_VousTu.ShortcutKeyDisplayString = "Ctrl T"
        Me.MN_VousTu.Size = New System.Drawing.Size(359, 22)
        Me.MN_VousTu.Text = "Identifier les lignes contenant ""vous"" et ""tu"""
        '
        'MN_config
        '
        Me.MN_config.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MN_cf_langue, Me.MN_cf_codage, Me.MN_cf_confVal, Me.ToolStripSeparator10, Me.MN_cf_infos, Me.MN_cf_editSeq, Me.ToolStripSeparator12, Me.MN_cf_fenetreFree, Me.MN_cf_videoSub, Me.ToolStripSeparator14, Me.MN_cf_editLangue, Me.ToolStripSeparator15, Me.MN_aff_fen_redecoupe, Me.MN_aff_fen_edition})
        Me.MN_config.Name = "MN_config"
        Me.MN_config.Size = New System.Drawing.Size(93, 20)
        Me.MN_config.Text = "Configuration"
        '
        'MN_cf_langue
        '
        Me.MN_cf_langue.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem1})
        Me.MN_cf_langue.Name = "MN_cf_langue"
        Me.MN_cf_langue.Size = New System.Drawing.Size(290, 22)
        Me.MN_cf_langue.Text = "Langage"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(117, 22)
        Me.ToolStripMenuItem2.Tag = "English"
        Me.ToolStripMenuItem2.Text = "English"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(117, 22)
        Me.ToolStripMenuItem1.Tag = "French"
        Me.ToolStripMenuItem1.Text = "Français"
        '
        'MN_cf_codage
        '
        Me.MN_cf_codage.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MN_codage_UTF8, Me.MN_codage_UTF8NoB, Me.MN_codage_ANSI, Me.MN_codage_unicode, Me.MN_codage_utf16BE})
        Me.MN_cf_codage.Name = "MN_cf_codage"
        Me.MN_cf_codage.Size = New System.Drawing.Size(290, 22)
        Me.MN_cf_codage.Text = "Codage des caratères accentués"
        '
        'MN_codage_UTF8
        '
        Me.MN_codage_UTF8.Checked = True
        Me.MN_codage_UTF8.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MN_codage_UTF8.Name = "MN_codage_UTF8"
        Me.MN_codage_UTF8.Size = New System.Drawing.Size(156, 22)
        Me.MN_codage_UTF8.Text = "UTF8"
        '
        'MN_codage_UTF8NoB
        '
        Me.MN_codage_UTF8NoB.Name = "MN_codage_UTF8NoB"
        Me.MN_codage_UTF8NoB.Size = New System.Drawing.Size(156, 22)
        Me.MN_codage_UTF8NoB.Text = "UTF8 sans BOM"
        '
        'MN_codage_ANSI
        '
        Me.MN_codage_ANSI.Name = "MN_codage_ANSI"
        Me.MN_codage_ANSI.Size = New System.Drawing.Size(156, 22)
        Me.MN_codage_ANSI.Text = "ANSI"
        '
        'MN_codage_unicode
        '
        Me.MN_codage_unicode.Name = "MN_codage_unicode"
        Me.MN_codage_unicode.Size = New System.Drawing.Size(156, 22)
        Me.MN_codage_unicode.Text = "UTF16 LE"
        '
        'MN_codage_utf16BE
        '
        Me.MN_codage_utf16BE.Name = "MN_codage_utf16BE"
        Me.MN_codage_utf16BE.Size = New System.Drawing.Size(156, 22)
        Me.MN_codage_utf16BE.Text = "UTF16 BE"
        '
        'MN_cf_confVal
        '
        Me.MN_cf_confVal.Name = "MN_cf_confVal"
        Me.MN_cf_confVal.Size = New System.Drawing.Size(290, 22)
        Me.MN_cf_confVal.Text = "Préférences..."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(287, 6)
        '
        'MN_cf_infos
        '
        Me.MN_cf_infos.Name = "MN_cf_infos"
        Me.MN_cf_infos.Size = New System.Drawing.Size(290, 22)
        Me.MN_cf_infos.Tag = "0"
        Me.MN_cf_infos.Text = "[SHORTCUT] <-> Log"
        '
        'MN_cf_editSeq
        '
        Me.MN_cf_editSeq.Name = "MN_cf_editSeq"
        Me.MN_cf_editSeq.Size = New System.Drawing.Size(290, 22)
        Me.MN_cf_editSeq.Text = "Edition des séquences de traduction"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(287, 6)
        '
        'MN_cf_fenetreFree
        '
        Me.MN_cf_fenetreFree.Name = "MN_cf_fenetreFree"
        Me.MN_cf_fenetreFree.Size = New System.Drawing.Size(290, 22)
        Me.MN_cf_fenetreFree.Text = "Fenêtre vidéo libre"
        '
        'MN_cf_videoSub
        '
        Me.MN_cf_videoSub.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MN_cf_videoSub_ref, Me.MN_cf_videoSub_sync})
        Me.MN_cf_videoSub.Name = "MN_cf_videoSub"
        Me.MN_cf_videoSub.Size = New System.Drawing.Size(290, 22)
        Me.MN_cf_videoSub.Text = "Sous-titre affiché lors d'une lecture vidéo"
        '
        'MN_cf_videoSub_ref
        '
        Me.MN_cf_videoSub_ref.Name = "MN_cf_videoSub_ref"
        Me.MN_cf_videoSub_ref.Size = New System.Drawing.Size(218, 22)
        Me.MN_cf_videoSub_ref.Text = "Sous-titre ""zone référence"""
        '
        'MN_cf_videoSub_sync
        '
        Me.MN_cf_videoSub_sync.Name = "MN_cf_videoSub_sync"
        Me.MN_cf_videoSub_sync.Size = New System.Drawing.Size(218, 22)
        Me.MN_cf_videoSub_sync.Text = "Sous-titre ""zone resynchro"""
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(287, 6)
        '
        'MN_cf_editLangue
        '
        Me.MN_cf_editLangue.Name = "MN_cf_editLangue"
        Me.MN_cf_editLangue.Size = New System.Drawing.Size(290, 22)
        Me.MN_cf_editLangue.Text = "Edition d'un fichier de langue"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(287, 6)
        '
        'MN_aff_fen_redecoupe
        '
        Me.MN_aff_fen_redecoupe.Name = "MN_aff_fen_redecoupe"
        Me.MN_aff_fen_redecoupe.Size = New System.Drawing.Size(290, 22)
        Me.MN_aff_fen_redecoupe.Text = "Affichage fenêtre redécoupage"
        '
        'MN_aff_fen_edition
        '
        Me.MN_aff_fen_edition.Name = "MN_aff_fen_edition"
        Me.MN_aff_fen_edition.Size = New System.Drawing.Size(290, 22)
        Me.MN_aff_fen_edition.Text = "Affichage fenêtre édition sous-titre"
        '
        'MN_traduc
        '
        Me.MN_traduc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Navigateur, Me.ToolStripSeparator7, Me.TSM_Fenetre_deepL, Me.TSM_Fenetre_google, Me.TSM_Fenetre_bing, Me.TSM_Fenetre_reversoT, Me.ToolStripSeparator8, Me.TSM_Fenetre_reversoCtxt})
        Me.MN_traduc.Name = "MN_traduc"
        Me.MN_traduc.Size = New System.Drawing.Size(75, 20)
        Me.MN_traduc.Text = "Traduction"
        '
        'TSM_Navigateur
        '
        Me.TSM_Navigateur.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Nav_chrome, Me.TSM_Nav_Edge, Me.TSM_Nav_Firefox, Me.TSM_Nav_Opera})
        Me.TSM_Navigateur.Name = "TSM_Navigateur"
        Me.TSM_Navigateur.Size = New System.Drawing.Size(367, 22)
        Me.TSM_Navigateur.Text = "Navigateur"
        '
        'TSM_Nav_chrome
        '
        Me.TSM_Nav_chrome.Name = "TSM_Nav_chrome"
        Me.TSM_Nav_chrome.Size = New System.Drawing.Size(117, 22)
        Me.TSM_Nav_chrome.Text = "Chrome"
        '
        'TSM_Nav_Edge
        '
        Me.TSM_Nav_Edge.Checked = True
        Me.TSM_Nav_Edge.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TSM_Nav_Edge.Name = "TSM_Nav_Edge"
        Me.TSM_Nav_Edge.Size = New System.Drawing.Size(117, 22)
        Me.TSM_Nav_Edge.Text = "Edge"
        '
        'TSM_Nav_Firefox
        '
        Me.TSM_Nav_Firefox.Name = "TSM_Nav_Firefox"
        Me.TSM_Nav_Firefox.Size = New System.Drawing.Size(117, 22)
        Me.TSM_Nav_Firefox.Text = "Firefox"
        '
        'TSM_Nav_Opera
        '
        Me.TSM_Nav_Opera.Name = "TSM_Nav_Opera"
        Me.TSM_Nav_Opera.Size = New System.Drawing.Size(117, 22)
        Me.TSM_Nav_Opera.Text = "Opera"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(364, 6)
        '
        'TSM_Fenetre_deepL
        '
        Me.TSM_Fenetre_deepL.Name = "TSM_Fenetre_deepL"
        Me.TSM_Fenetre_deepL.Size = New System.Drawing.Size(367, 22)
        Me.TSM_Fenetre_deepL.Text = "Utiliser la fenêtre DeepL pour les traductions"
        '
        'TSM_Fenetre_google
        '
        Me.TSM_Fenetre_google.Name = "TSM_Fenetre_google"
        Me.TSM_Fenetre_google.Size = New System.Drawing.Size(367, 22)
        Me.TSM_Fenetre_google.Text = "Utiliser la fenêtre Google pour les traductions"
        '
        'TSM_Fenetre_bing
        '
        Me.TSM_Fenetre_bing.Name = "TSM_Fenetre_bing"
        Me.TSM_Fenetre_bing.Size = New System.Drawing.Size(367, 22)
        Me.TSM_Fenetre_bing.Text = "Utiliser la fenêtre Bing pour les traductions"
        '
        'TSM_Fenetre_reversoT
        '
        Me.TSM_Fenetre_reversoT.Name = "TSM_Fenetre_reversoT"
        Me.TSM_Fenetre_reversoT.Size = New System.Drawing.Size(367, 22)
        Me.TSM_Fenetre_reversoT.Text = "Utiliser la fenêtre Reverso pour les traductions"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(364, 6)
        '
        'TSM_Fenetre_reversoCtxt
        '
        Me.TSM_Fenetre_reversoCtxt.Name = "TSM_Fenetre_reversoCtxt"
        Me.TSM_Fenetre_reversoCtxt.Size = New System.Drawing.Size(367, 22)
        Me.TSM_Fenetre_reversoCtxt.Text = "Ouvrir la fenêtre ""Reverso Context"" pour les expressions"
        '
        'MN_traduction
        '
        Me.MN_traduction.Name = "MN_traduction"
        Me.MN_traduction.Size = New System.Drawing.Size(322, 22)
        Me.MN_traduction.Text = "Ouvrir la fenêtre pour les traductions"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(319, 6)
        '
        'TB_rappel_texte
        '
        Me.TB_rappel_texte.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_rappel_texte.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TB_rappel_texte.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_rappel_texte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_rappel_texte.Location = New System.Drawing.Point(4, 28)
        Me.TB_rappel_texte.Multiline = True
        Me.TB_rappel_texte.Name = "TB_rappel_texte"
        Me.TB_rappel_texte.ReadOnly = True
        Me.TB_rappel_texte.Size = New System.Drawing.Size(1375, 20)
        Me.TB_rappel_texte.TabIndex = 11
        Me.TB_rappel_texte.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Trb_pb
        '
        Me.Trb_pb.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Trb_pb.AutoSize = False
        Me.Trb_pb.LargeChange = 10
        Me.Trb_pb.Location = New System.Drawing.Point(4, 257)
        Me.Trb_pb.Maximum = 999
        Me.Trb_pb.Name = "Trb_pb"
        Me.Trb_pb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Trb_pb.Size = New System.Drawing.Size(969, 25)
        Me.Trb_pb.TabIndex = 13
        Me.Trb_pb.TickFrequency = 1000
        Me.Trb_pb.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'CTM_ondes
        '
        Me.CTM_ondes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CTM_onde_ecoute, Me.CTM_onde_ajout, Me.ToolStripSeparator5, Me.CTM_onde_zoom, Me.CTM_onde_clear})
        Me.CTM_ondes.Name = "CTM_ondes"
        Me.CTM_ondes.Size = New System.Drawing.Size(333, 98)
        '
        'CTM_onde_ecoute
        '
        Me.CTM_onde_ecoute.Name = "CTM_onde_ecoute"
        Me.CTM_onde_ecoute.ShortcutKeyDisplayString = "S"
        Me.CTM_onde_ecoute.Size = New System.Drawing.Size(332, 22)
        Me.CTM_onde_ecoute.Text = "Ecouter la sélection"
        '
        'CTM_onde_ajout
        '
        Me.CTM_onde_ajout.Name = "CTM_onde_ajout"
        Me.CTM_onde_ajout.ShortcutKeyDisplayString = "U"
        Me.CTM_onde_ajout.Size = New System.Drawing.Size(332, 22)
        Me.CTM_onde_ajout.Text = "Ajouter un sous-titre de la taille de la sélection"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(329, 6)
        '
        'CTM_onde_zoom
        '
        Me.CTM_onde_zoom.Name = "CTM_onde_zoom"
        Me.CTM_onde_zoom.Size = New System.Drawing.Size(332, 22)
        Me.CTM_onde_zoom.Text = "Zoomer sur la sélection"
        '
        'CTM_onde_clear
        '
        Me.CTM_onde_clear.Name = "CTM_onde_clear"
        Me.CTM_onde_clear.Size = New System.Drawing.Size(332, 22)
        Me.CTM_onde_clear.Text = "Annuler la sélection"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Timer_marqueur
        '
        Me.Timer_marqueur.Interval = 25
        '
        'Timer_load
        '
        Me.Timer_load.Interval = 500
        '
        'SC1
        '
        Me.SC1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SC1.BackColor = System.Drawing.Color.DarkRed
        Me.SC1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SC1.Location = New System.Drawing.Point(0, 0)
        Me.SC1.Margin = New System.Windows.Forms.Padding(0)
        Me.SC1.Name = "SC1"
        '
        'SC1.Panel1
        '
        Me.SC1.Panel1.BackColor = System.Drawing.Color.Black
        Me.SC1.Panel1.Controls.Add(Me.PB_Draw)
        Me.SC1.Panel1.Controls.Add(Me.Trb_pb)
        '
        'SC1.Panel2
        '
        Me.SC1.Panel2.BackColor = System.Drawing.Color.Black
        Me.SC1.Panel2.Controls.Add(Me.Panel_masque)
        Me.SC1.Panel2MinSize = 0
        Me.SC1.Size = New System.Drawing.Size(1374, 285)
        Me.SC1.SplitterDistance = 976
        Me.SC1.TabIndex = 15
        '
        'Panel_masque
        '
        Me.Panel_masque.Location = New System.Drawing.Point(49, 52)
        Me.Panel_masque.Name = "Panel_masque"
        Me.Panel_masque.Size = New System.Drawing.Size(310, 162)
        Me.Panel_masque.TabIndex = 0
        Me.Panel_masque.TabStop = False
        '
        'SC0
        '
        Me.SC0.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SC0.BackColor = System.Drawing.Color.DarkRed
        Me.SC0.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SC0.ForeColor = System.Drawing.Color.Black
        Me.SC0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.SC0.Location = New System.Drawing.Point(3, 97)
        Me.SC0.Margin = New System.Windows.Forms.Padding(0)
        Me.SC0.Name = "SC0"
        Me.SC0.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SC0.Panel1
        '
        Me.SC0.Panel1.BackColor = System.Drawing.Color.Black
        Me.SC0.Panel1.Controls.Add(Me.SC1)
        '
        'SC0.Panel2
        '
        Me.SC0.Panel2.BackColor = System.Drawing.Color.Black
        Me.SC0.Panel2.Controls.Add(Me.SC2)
        Me.SC0.Size = New System.Drawing.Size(1378, 734)
        Me.SC0.SplitterDistance = 289
        Me.SC0.TabIndex = 16
        '
        'SC2
        '
        Me.SC2.BackColor = System.Drawing.Color.DarkRed
        Me.SC2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SC2.Location = New System.Drawing.Point(0, 0)
        Me.SC2.Name = "SC2"
        '
        'SC2.Panel1
        '
        Me.SC2.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.SC2.Panel1.Controls.Add(Me.BT_clear)
        Me.SC2.Panel1.Controls.Add(Me.TB_log)
        Me.SC2.Panel1.Controls.Add(Me.TB_raccourcis)
        Me.SC2.Panel1MinSize = 10
        '
        'SC2.Panel2
        '
        Me.SC2.Panel2.Controls.Add(Me.DGV_textes)
        Me.SC2.Size = New System.Drawing.Size(1378, 441)
        Me.SC2.SplitterDistance = 202
        Me.SC2.TabIndex = 40
        '
        'BT_clear
        '
        Me.BT_clear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BT_clear.Location = New System.Drawing.Point(4, 414)
        Me.BT_clear.Name = "BT_clear"
        Me.BT_clear.Size = New System.Drawing.Size(75, 23)
        Me.BT_clear.TabIndex = 41
        Me.BT_clear.Text = "Clear"
        Me.BT_clear.UseVisualStyleBackColor = True
        Me.BT_clear.Visible = False
        '
        'TB_log
        '
        Me.TB_log.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_log.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_log.Location = New System.Drawing.Point(0, 0)
        Me.TB_log.Margin = New System.Windows.Forms.Padding(0)
        Me.TB_log.Multiline = True
        Me.TB_log.Name = "TB_log"
        Me.TB_log.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TB_log.Size = New System.Drawing.Size(202, 407)
        Me.TB_log.TabIndex = 40
        Me.TB_log.Visible = False
        '
        'TB_raccourcis
        '
        Me.TB_raccourcis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TB_raccourcis.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_raccourcis.Location = New System.Drawing.Point(0, 0)
        Me.TB_raccourcis.Multiline = True
        Me.TB_raccourcis.Name = "TB_raccourcis"
        Me.TB_raccourcis.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TB_raccourcis.Size = New System.Drawing.Size(202, 441)
        Me.TB_raccourcis.TabIndex = 39
        Me.TB_raccourcis.WordWrap = False
        '
        'CB_zoomH
        '
        Me.CB_zoomH.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_zoomH.FormattingEnabled = True
        Me.CB_zoomH.Items.AddRange(New Object() {"100 ms", "250 ms", "500 ms", "750 ms", "1 s", "3 s", "5 s", "7.5 s", "10 s", "15 s", "20 s", "30 s", "40 s", "50 s", "1 mn", "1 mn 15", "1 mn 30", "1 mn 45", "2 mn", "2 mn 20", "2 mn 40", "3 mn", "3 mn 30", "4 mn", "5 mn", "7 mn", "8 mn 30", "10 mn", "15 mn", "30 mn", "45 mn", "1 H", "1 H 30 mn", "2 H"})
        Me.CB_zoomH.Location = New System.Drawing.Point(7, 65)
        Me.CB_zoomH.Name = "CB_zoomH"
        Me.CB_zoomH.Size = New System.Drawing.Size(116, 28)
        Me.CB_zoomH.TabIndex = 17
        Me.CB_zoomH.Text = "1 mn"
        '
        'NUD_zoom
        '
        Me.NUD_zoom.DecimalPlaces = 1
        Me.NUD_zoom.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NUD_zoom.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_zoom.Location = New System.Drawing.Point(133, 67)
        Me.NUD_zoom.Name = "NUD_zoom"
        Me.NUD_zoom.Size = New System.Drawing.Size(62, 26)
        Me.NUD_zoom.TabIndex = 21
        Me.NUD_zoom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUD_zoom.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'BT_play
        '
        Me.BT_play.Enabled = False
        Me.BT_play.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_play.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BT_play.Location = New System.Drawing.Point(684, 58)
        Me.BT_play.Name = "BT_play"
        Me.BT_play.Size = New System.Drawing.Size(153, 30)
        Me.BT_play.TabIndex = 23
        Me.BT_play.Tag = "Stop"
        Me.BT_play.Text = "Play audio (Space)"
        Me.BT_play.UseVisualStyleBackColor = True
        '
        'BT_playVideo
        '
        Me.BT_playVideo.Enabled = False
        Me.BT_playVideo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_playVideo.Location = New System.Drawing.Point(843, 58)
        Me.BT_playVideo.Name = "BT_playVideo"
        Me.BT_playVideo.Size = New System.Drawing.Size(116, 30)
        Me.BT_playVideo.TabIndex = 33
        Me.BT_playVideo.Tag = "0"
        Me.BT_playVideo.Text = "Play (V)idéo"
        Me.BT_playVideo.UseVisualStyleBackColor = True
        '
        'Label_zoomH
        '
        Me.Label_zoomH.AutoSize = True
        Me.Label_zoomH.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_zoomH.ForeColor = System.Drawing.SystemColors.Info
        Me.Label_zoomH.Location = New System.Drawing.Point(12, 48)
        Me.Label_zoomH.Name = "Label_zoomH"
        Me.Label_zoomH.Size = New System.Drawing.Size(68, 16)
        Me.Label_zoomH.TabIndex = 34
        Me.Label_zoomH.Text = "Horizontal"
        '
        'Label_zoomV
        '
        Me.Label_zoomV.AutoSize = True
        Me.Label_zoomV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_zoomV.ForeColor = System.Drawing.SystemColors.Info
        Me.Label_zoomV.Location = New System.Drawing.Point(85, 49)
        Me.Label_zoomV.Name = "Label_zoomV"
        Me.Label_zoomV.Size = New System.Drawing.Size(103, 16)
        Me.Label_zoomV.TabIndex = 35
        Me.Label_zoomV.Text = "Zoom     Vertical"
        Me.Label_zoomV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NUD_Moyenne
        '
        Me.NUD_Moyenne.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NUD_Moyenne.Location = New System.Drawing.Point(207, 67)
        Me.NUD_Moyenne.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NUD_Moyenne.Name = "NUD_Moyenne"
        Me.NUD_Moyenne.Size = New System.Drawing.Size(62, 26)
        Me.NUD_Moyenne.TabIndex = 36
        Me.NUD_Moyenne.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label_DC
        '
        Me.Label_DC.AutoSize = True
        Me.Label_DC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_DC.ForeColor = System.Drawing.SystemColors.Info
        Me.Label_DC.Location = New System.Drawing.Point(204, 48)
        Me.Label_DC.Name = "Label_DC"
        Me.Label_DC.Size = New System.Drawing.Size(71, 15)
        Me.Label_DC.TabIndex = 34
        Me.Label_DC.Text = "Tension DC"
        Me.Label_DC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChB_MontreOndes
        '
        Me.ChB_MontreOndes.AutoSize = True
        Me.ChB_MontreOndes.ForeColor = System.Drawing.SystemColors.Info
        Me.ChB_MontreOndes.Location = New System.Drawing.Point(291, 53)
        Me.ChB_MontreOndes.Name = "ChB_MontreOndes"
        Me.ChB_MontreOndes.Size = New System.Drawing.Size(97, 17)
        Me.ChB_MontreOndes.TabIndex = 40
        Me.ChB_MontreOndes.Text = "formes d'ondes"
        Me.ChB_MontreOndes.UseVisualStyleBackColor = True
        '
        'ChB_MontreVideo
        '
        Me.ChB_MontreVideo.AutoSize = True
        Me.ChB_MontreVideo.ForeColor = System.Drawing.SystemColors.Info
        Me.ChB_MontreVideo.Location = New System.Drawing.Point(291, 73)
        Me.ChB_MontreVideo.Name = "ChB_MontreVideo"
        Me.ChB_MontreVideo.Size = New System.Drawing.Size(88, 17)
        Me.ChB_MontreVideo.TabIndex = 38
        Me.ChB_MontreVideo.Text = "fenêtre vidéo"
        Me.ChB_MontreVideo.UseVisualStyleBackColor = True
        '
        'BT_recaller
        '
        Me.BT_recaller.Enabled = False
        Me.BT_recaller.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_recaller.Location = New System.Drawing.Point(965, 59)
        Me.BT_recaller.Name = "BT_recaller"
        Me.BT_recaller.Size = New System.Drawing.Size(91, 30)
        Me.BT_recaller.TabIndex = 30
        Me.BT_recaller.Tag = "0"
        Me.BT_recaller.Text = "(R)ecaller"
        Me.BT_recaller.UseVisualStyleBackColor = True
        '
        'TB_posCurs
        '
        Me.TB_posCurs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_posCurs.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_posCurs.Location = New System.Drawing.Point(1062, 61)
        Me.TB_posCurs.Name = "TB_posCurs"
        Me.TB_posCurs.ReadOnly = True
        Me.TB_posCurs.Size = New System.Drawing.Size(177, 26)
        Me.TB_posCurs.TabIndex = 41
        Me.TB_posCurs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BT_undo
        '
        Me.BT_undo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BT_undo.Font = New System.Drawing.Font("Wingdings", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BT_undo.ForeColor = System.Drawing.SystemColors.Info
        Me.BT_undo.Location = New System.Drawing.Point(588, 52)
        Me.BT_undo.Name = "BT_undo"
        Me.BT_undo.Size = New System.Drawing.Size(42, 42)
        Me.BT_undo.TabIndex = 42
        Me.BT_undo.Text = "Å"
        Me.BT_undo.UseVisualStyleBackColor = True
        '
        'BT_redo
        '
        Me.BT_redo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BT_redo.Font = New System.Drawing.Font("Wingdings", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BT_redo.ForeColor = System.Drawing.SystemColors.Info
        Me.BT_redo.Location = New System.Drawing.Point(636, 53)
        Me.BT_redo.Name = "BT_redo"
        Me.BT_redo.Size = New System.Drawing.Size(42, 42)
        Me.BT_redo.TabIndex = 43
        Me.BT_redo.Text = "Æ"
        Me.BT_redo.UseVisualStyleBackColor = True
        '
        'PB_extraction
        '
        Me.PB_extraction.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_extraction.Location = New System.Drawing.Point(10, 31)
        Me.PB_extraction.Margin = New System.Windows.Forms.Padding(0)
        Me.PB_extraction.Name = "PB_extraction"
        Me.PB_extraction.Size = New System.Drawing.Size(1280, 14)
        Me.PB_extraction.TabIndex = 44
        Me.PB_extraction.Visible = False
        '
        'Lab_mode_souris
        '
        Me.Lab_mode_souris.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Lab_mode_souris.BackColor = System.Drawing.Color.White
        Me.Lab_mode_souris.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_mode_souris.Location = New System.Drawing.Point(1250, 2)
        Me.Lab_mode_souris.Name = "Lab_mode_souris"
        Me.Lab_mode_souris.Size = New System.Drawing.Size(129, 20)
        Me.Lab_mode_souris.TabIndex = 46
        Me.Lab_mode_souris.Tag = "0"
        Me.Lab_mode_souris.Text = "[DEFILEMENT] -  Zoom"
        Me.Lab_mode_souris.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_trad
        '
        Me.Label_trad.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_trad.ContextMenuStrip = Me.CTM_algoTrad
        Me.Label_trad.ForeColor = System.Drawing.SystemColors.Window
        Me.Label_trad.Location = New System.Drawing.Point(495, 56)
        Me.Label_trad.Name = "Label_trad"
        Me.Label_trad.Size = New System.Drawing.Size(80, 33)
        Me.Label_trad.TabIndex = 51
        Me.Label_trad.Text = "Algo Trad:"
        Me.Label_trad.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CTM_algoTrad
        '
        Me.CTM_algoTrad.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CTM_algoTrad_LV_seules, Me.CTM_algoTrad_LV_et_symbole, Me.CTM_algoTrad_LV_et_manuel, Me.CTM_algoTrad_Ponctua_et_symboles, Me.CTM_algoTrad_Ponctua_et_manuel})
        Me.CTM_algoTrad.Name = "CTM_algoTrad"
        Me.CTM_algoTrad.Size = New System.Drawing.Size(750, 114)
        '
        'CTM_algoTrad_LV_seules
        '
        Me.CTM_algoTrad_LV_seules.Name = "CTM_algoTrad_LV_seules"
        Me.CTM_algoTrad_LV_seules.Size = New System.Drawing.Size(749, 22)
        Me.CTM_algoTrad_LV_seules.Text = "Ajout systématique d'une ligne vide après chaque sous-titre."
        '
        'CTM_algoTrad_LV_et_symbole
        '
        Me.CTM_algoTrad_LV_et_symbole.Name = "CTM_algoTrad_LV_et_symbole"
        Me.CTM_algoTrad_LV_et_symbole.Size = New System.Drawing.Size(749, 22)
        Me.CTM_algoTrad_LV_et_symbole.Text = "Ajout ligne vide après chaque sous-titre terminé par une ponctuation + Symboles à" &
    " la fin des sous-titres sans ponctuation finale."
        '
        'CTM_algoTrad_LV_et_manuel
        '
        Me.CTM_algoTrad_LV_et_manuel.Name = "CTM_algoTrad_LV_et_manuel"
        Me.CTM_algoTrad_LV_et_manuel.Size = New System.Drawing.Size(749, 22)
        Me.CTM_algoTrad_LV_et_manuel.Text = "Ajout ligne vide après chaque sous-titre terminé par une ponctuation (le redécoup" &
    "age des autres sous-titres sera manuel)"
        '
        'CTM_algoTrad_Ponctua_et_symboles
        '
        Me.CTM_algoTrad_Ponctua_et_symboles.Name = "CTM_algoTrad_Ponctua_et_symboles"
        Me.CTM_algoTrad_Ponctua_et_symboles.Size = New System.Drawing.Size(749, 22)
        Me.CTM_algoTrad_Ponctua_et_symboles.Text = "Redécoupage sur ponctuation existante + Symbole sur les sous-titres sans ponctuatio" &
    "n finale."
        '
        'CTM_algoTrad_Ponctua_et_manuel
        '
        Me.CTM_algoTrad_Ponctua_et_manuel.Name = "CTM_algoTrad_Ponctua_et_manuel"
        Me.CTM_algoTrad_Ponctua_et_manuel.Size = New System.Drawing.Size(749, 22)
        Me.CTM_algoTrad_Ponctua_et_manuel.Text = "Redécoupage sur ponctuation existante,  le redécoupage des sous-titres sans ponctu" &
    "ation finale sera manuel."
        '
        'ChB_stJoints
        '
        Me.ChB_stJoints.ForeColor = System.Drawing.SystemColors.Info
        Me.ChB_stJoints.Location = New System.Drawing.Point(403, 56)
        Me.ChB_stJoints.Name = "ChB_stJoints"
        Me.ChB_stJoints.Size = New System.Drawing.Size(86, 34)
        Me.ChB_stJoints.TabIndex = 52
        Me.ChB_stJoints.Text = "ST jointifs"
        Me.ChB_stJoints.UseVisualStyleBackColor = True
        '
        'Label_hook
        '
        Me.Label_hook.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_hook.AutoSize = True
        Me.Label_hook.BackColor = System.Drawing.SystemColors.Control
        Me.Label_hook.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label_hook.Location = New System.Drawing.Point(1177, 6)
        Me.Label_hook.Name = "Label_hook"
        Me.Label_hook.Size = New System.Drawing.Size(67, 13)
        Me.Label_hook.TabIndex = 53
        Me.Label_hook.Text = "Hook clavier"
        Me.Label_hook.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(1384, 835)
        Me.Controls.Add(Me.Label_hook)
        Me.Controls.Add(Me.ChB_stJoints)
        Me.Controls.Add(Me.Label_trad)
        Me.Controls.Add(Me.Lab_mode_souris)
        Me.Controls.Add(Me.PB_extraction)
        Me.Controls.Add(Me.NUD_Moyenne)
        Me.Controls.Add(Me.BT_redo)
        Me.Controls.Add(Me.BT_undo)
        Me.Controls.Add(Me.TB_posCurs)
        Me.Controls.Add(Me.BT_recaller)
        Me.Controls.Add(Me.ChB_MontreVideo)
        Me.Controls.Add(Me.ChB_MontreOndes)
        Me.Controls.Add(Me.Label_DC)
        Me.Controls.Add(Me.Label_zoomV)
        Me.Controls.Add(Me.Label_zoomH)
        Me.Controls.Add(Me.BT_playVideo)
        Me.Controls.Add(Me.BT_play)
        Me.Controls.Add(Me.NUD_zoom)
        Me.Controls.Add(Me.CB_zoomH)
        Me.Controls.Add(Me.SC0)
        Me.Controls.Add(Me.TB_rappel_texte)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Resynchronisation"
        Me.TransparencyKey = System.Drawing.Color.Navy
        CType(Me.PB_Draw, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CTM_pb.ResumeLayout(False)
        CType(Me.DGV_textes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.Trb_pb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CTM_ondes.ResumeLayout(False)
        Me.SC1.Panel1.ResumeLayout(False)
        Me.SC1.Panel2.ResumeLayout(False)
        CType(Me.SC1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SC1.ResumeLayout(False)
        CType(Me.Panel_masque, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SC0.Panel1.ResumeLayout(False)
        Me.SC0.Panel2.ResumeLayout(False)
        CType(Me.SC0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SC0.ResumeLayout(False)
        Me.SC2.Panel1.ResumeLayout(False)
        Me.SC2.Panel1.PerformLayout()
        Me.SC2.Panel2.ResumeLayout(False)
        CType(Me.SC2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SC2.ResumeLayout(False)
        CType(Me.NUD_zoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Moyenne, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CTM_algoTrad.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
