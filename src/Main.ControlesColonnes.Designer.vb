Partial Class Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TB_log As System.Windows.Forms.TextBox
    Friend WithEvents BT_clear As System.Windows.Forms.Button
    Friend WithEvents MN_cf_langue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_Fenetre_reversoT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CTM_pb_insert_regroup_st As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_charge_projet_old As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MN_insertNumLi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_supprNumLi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer_surveillance As System.Windows.Forms.Timer
    Friend WithEvents MN_cf_editSeq As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CTM_pb_duplique_st As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MN_longueurLigne As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MN_cf_fenetreFree As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label_trad As System.Windows.Forms.Label
    Friend WithEvents CTM_algoTrad As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CTM_algoTrad_LV_seules As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CTM_algoTrad_LV_et_symbole As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CTM_algoTrad_LV_et_manuel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CTM_algoTrad_Ponctua_et_symboles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CTM_algoTrad_Ponctua_et_manuel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_cf_videoSub As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_cf_videoSub_ref As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_cf_videoSub_sync As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents col_ligne As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_ligne_ref As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_debut As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_fin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_txt_start As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_txt_stop As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_texte As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_ref As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_deb_ref As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_fin_ref As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_ref_start As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_ref_stop As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MN_blancpureSuiv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_blancpurePrec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MN_cf_editLangue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChB_stJoints As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MN_aff_fen_redecoupe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_aff_fen_edition As System.Windows.Forms.ToolStripMenuItem

End Class
