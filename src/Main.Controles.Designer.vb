Partial Class Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents PB_Draw As System.Windows.Forms.PictureBox
    Friend WithEvents DGV_textes As System.Windows.Forms.DataGridView
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SFD As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MN_fichiers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_load_txt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_load_ref As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MN_sauve_fichier As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_charge_projet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_sauve_projet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CTM_pb As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CTM_pb_del_comble As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CTM_pb_aligne_ref As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CTM_pb_deux_en_un As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CTM_pb_recopie_hor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_edition As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_undo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_redo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TB_rappel_texte As System.Windows.Forms.TextBox
    Friend WithEvents Trb_pb As System.Windows.Forms.TrackBar
    Friend WithEvents CTM_pb_insert_st_vide As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MN_ajout_duree As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_framerate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_config As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_cf_codage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_codage_ANSI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_codage_UTF8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_codage_unicode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MN_entendants1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_entendants2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Timer_marqueur As System.Windows.Forms.Timer
    Friend WithEvents Timer_load As System.Windows.Forms.Timer
    Friend WithEvents CTM_ondes As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CTM_onde_ajout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CTM_onde_ecoute As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CTM_onde_clear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CTM_onde_zoom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_extract_wav As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MN_new As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As Windows.Forms.ToolStripSeparator
    Friend WithEvents FBD As Windows.Forms.FolderBrowserDialog
End Class
