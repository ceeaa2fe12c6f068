Imports MapWinUtility

Partial Class frmKT3D
    Inherits System.Windows.Forms.Form

    Friend WithEvents rb_combinedrifts As System.Windows.Forms.RadioButton
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents mnu_IRRP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_IRRPondDriftData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MathToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalculateCaptFreqAreaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalculateGradientToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CapToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tb_storage As System.Windows.Forms.TextBox
    Friend WithEvents tb_trans As System.Windows.Forms.TextBox
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents Label116 As System.Windows.Forms.Label
    Friend WithEvents Label119 As System.Windows.Forms.Label
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents Label121 As System.Windows.Forms.Label
    Friend WithEvents tb_lY1_E As System.Windows.Forms.TextBox
    Friend WithEvents tb_lX1_e As System.Windows.Forms.TextBox
    Friend WithEvents tb_lY1_S As System.Windows.Forms.TextBox
    Friend WithEvents tb_lX1_S As System.Windows.Forms.TextBox
    Friend WithEvents btn_getline1 As System.Windows.Forms.Button
    Friend WithEvents TheisWellsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResidualsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents cb_addWell As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents tb_lY2_S As System.Windows.Forms.TextBox
    Friend WithEvents btn_getline2 As System.Windows.Forms.Button
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents Label123 As System.Windows.Forms.Label
    Friend WithEvents CB_boundary2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label124 As System.Windows.Forms.Label
    Friend WithEvents tb_lX2_S As System.Windows.Forms.TextBox
    Friend WithEvents tb_lY2_E As System.Windows.Forms.TextBox
    Friend WithEvents tb_lX2_E As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents tsm_Addwells As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BoundaryLinesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddWellsDrowdownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetXYToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cb_clip As System.Windows.Forms.ComboBox
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents btn_resetgrid As System.Windows.Forms.Button
    Friend WithEvents EditCaptureColorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrequencyMapperWellToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tb_Time As System.Windows.Forms.TextBox
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents AveragingGridsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tb_porz As System.Windows.Forms.TextBox
    Friend WithEvents tb_alpt As System.Windows.Forms.TextBox
    Friend WithEvents tb_alpl As System.Windows.Forms.TextBox
    Friend WithEvents Label127 As System.Windows.Forms.Label
    Friend WithEvents cb_clip2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label128 As System.Windows.Forms.Label

End Class
