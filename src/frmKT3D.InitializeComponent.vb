<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKT3D
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.lbl_kt3d = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_New = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Open = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_Save = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.NewDataSetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_append = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_NewVariableData = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_NewWellDriftData = New System.Windows.Forms.ToolStripMenuItem
        Me.XMLDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Export = New System.Windows.Forms.ToolStripMenuItem
        Me.BinaryFileTSM = New System.Windows.Forms.ToolStripMenuItem
        Me.SurferGridToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ASCIISurferGridToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_2wd = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_2dl = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_2dp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_IRRP = New System.Windows.Forms.ToolStripMenuItem
        Me.TheisWellsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_Options = New System.Windows.Forms.ToolStripMenuItem
        Me.TSM_Plot = New System.Windows.Forms.ToolStripMenuItem
        Me.TSM_DataPoints = New System.Windows.Forms.ToolStripMenuItem
        Me.TSM_WellDrif = New System.Windows.Forms.ToolStripMenuItem
        Me.TSM_LineDriftData = New System.Windows.Forms.ToolStripMenuItem
        Me.TSM_PondDriftData = New System.Windows.Forms.ToolStripMenuItem
        Me.TSM_IRRPondDriftData = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_Addwells = New System.Windows.Forms.ToolStripMenuItem
        Me.BoundaryLinesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.TSM_GridMesh = New System.Windows.Forms.ToolStripMenuItem
        Me.TSM_KrigedNod = New System.Windows.Forms.ToolStripMenuItem
        Me.TSM_ColorFlood = New System.Windows.Forms.ToolStripMenuItem
        Me.TSM_Contours = New System.Windows.Forms.ToolStripMenuItem
        Me.ResidualsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TSM_FreqMap = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_CaptureZones = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_CompositeTZ = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_contour = New System.Windows.Forms.ToolStripMenuItem
        Me.CalculateGradientToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MathToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AveragingGridsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CombineBinaryFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CapToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CalculateCaptFreqAreaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FrequencyMapperWellToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditCaptureColorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AddWellsDrowdownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GetXYToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_Excel2Shape = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UsersManualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.KrigingSuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.contextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.toolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ShowHideDataSheetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.btn_open = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_krig = New System.Windows.Forms.ToolStripButton
        Me.btn_track = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ColorPickerButton1 = New KT3D_H2O.ColorPickerButton
        Me.ColorPickerButton2 = New KT3D_H2O.ColorPickerButton
        Me.LineStyleButton1 = New KT3D_H2O.LineStyleButton
        Me.LineWidthButton1 = New KT3D_H2O.LineWidthButton
        Me.PointStyleButton1 = New KT3D_H2O.PointStyleButton
        Me.MenuStrip2 = New System.Windows.Forms.MenuStrip
        Me.tsm_grid = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_var = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_sett = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_drift = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_pt = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_st = New System.Windows.Forms.ToolStripMenuItem
        Me.stsbar = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.TSPBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.Label90 = New System.Windows.Forms.Label
        Me.PM_Tabs = New PanelManager.Controls.PanelManager
        Me.Label91 = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.rb_header = New System.Windows.Forms.RadioButton
        Me.rb_noheader = New System.Windows.Forms.RadioButton
        Me.tb_infile = New System.Windows.Forms.TextBox
        Me.PM1 = New PanelManager.Controls.PanelManager
        Me.pnl_kt3D_data = New PanelManager.Controls.ManagedPanel
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer
        Me.DGV_excel = New System.Windows.Forms.DataGridView
        Me.pnl_PT = New PanelManager.Controls.ManagedPanel
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer
        Me.DGV_excel_PT = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.pnl_grid = New PanelManager.Controls.ManagedPanel
        Me.pnl_Var = New PanelManager.Controls.ManagedPanel
        Me.pnl_drift = New PanelManager.Controls.ManagedPanel
        Me.pnl_opt = New PanelManager.Controls.ManagedPanel
        Me.pnl_partrack = New PanelManager.Controls.ManagedPanel
        Me.pnl_st = New PanelManager.Controls.ManagedPanel
        Me.pnl_info = New PanelManager.Controls.ManagedPanel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.datafl_box = New System.Windows.Forms.TextBox
        Me.btn_datafl = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.cb_ixl = New System.Windows.Forms.ComboBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.cb_iyl = New System.Windows.Forms.ComboBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.cb_wname = New System.Windows.Forms.ComboBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.cb_ivrl = New System.Windows.Forms.ComboBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.cb_iextv = New System.Windows.Forms.ComboBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.outfl_box = New System.Windows.Forms.TextBox
        Me.outfl_but = New System.Windows.Forms.Button
        Me.Label29 = New System.Windows.Forms.Label
        Me.dbgfl_box = New System.Windows.Forms.TextBox
        Me.dbgfl_but = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.dbg_lvl_comb = New System.Windows.Forms.ComboBox
        Me.idbg_box = New System.Windows.Forms.TextBox
        Me.Grid_def_group = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.tb_xmn = New System.Windows.Forms.TextBox
        Me.tb_xmx = New System.Windows.Forms.TextBox
        Me.tb_xsiz = New System.Windows.Forms.TextBox
        Me.nx_box = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.tb_ymn = New System.Windows.Forms.TextBox
        Me.tb_ymx = New System.Windows.Forms.TextBox
        Me.tb_ysiz = New System.Windows.Forms.TextBox
        Me.ny_box = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.zmn_box = New System.Windows.Forms.TextBox
        Me.zmx_box = New System.Windows.Forms.TextBox
        Me.zsiz_box = New System.Windows.Forms.TextBox
        Me.nz_box = New System.Windows.Forms.TextBox
        Me.Label86 = New System.Windows.Forms.Label
        Me.tb_minv = New System.Windows.Forms.TextBox
        Me.Label87 = New System.Windows.Forms.Label
        Me.tb_maxv = New System.Windows.Forms.TextBox
        Me.btn_updgrd = New System.Windows.Forms.Button
        Me.btn_gridExt = New System.Windows.Forms.Button
        Me.Label128 = New System.Windows.Forms.Label
        Me.cb_clip2 = New System.Windows.Forms.ComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.cb_koption = New System.Windows.Forms.ComboBox
        Me.koption_box = New System.Windows.Forms.TextBox
        Me.Label58 = New System.Windows.Forms.Label
        Me.cb_ktype = New System.Windows.Forms.ComboBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.skmean_box = New System.Windows.Forms.TextBox
        Me.Label71 = New System.Windows.Forms.Label
        Me.cb_itrend = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.tmin_box = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.tmax_box = New System.Windows.Forms.TextBox
        Me.chkVar = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.ndmin_box = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.ndmax_box = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.noct_box = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.radius_box = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.radius1_box = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.radius2_box = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.sang1_box = New System.Windows.Forms.TextBox
        Me.sang2_box = New System.Windows.Forms.TextBox
        Me.sang3_box = New System.Windows.Forms.TextBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.nxdis_box = New System.Windows.Forms.TextBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.nydis_box = New System.Windows.Forms.TextBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.nzdis_box = New System.Windows.Forms.TextBox
        Me.JackGroup = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.jackfl_box = New System.Windows.Forms.TextBox
        Me.jackfl_but = New System.Windows.Forms.Button
        Me.Label19 = New System.Windows.Forms.Label
        Me.ixlj_box = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.iylj_box = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.izlj_box = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.ivrlj_box = New System.Windows.Forms.TextBox
        Me.Label56 = New System.Windows.Forms.Label
        Me.iextvj_box = New System.Windows.Forms.TextBox
        Me.SplitContainer6 = New System.Windows.Forms.SplitContainer
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label73 = New System.Windows.Forms.Label
        Me.it_combo = New System.Windows.Forms.ComboBox
        Me.it_box = New System.Windows.Forms.TextBox
        Me.Label74 = New System.Windows.Forms.Label
        Me.tb_cc = New System.Windows.Forms.TextBox
        Me.Label72 = New System.Windows.Forms.Label
        Me.tb_c0 = New System.Windows.Forms.TextBox
        Me.Label78 = New System.Windows.Forms.Label
        Me.tb_aa = New System.Windows.Forms.TextBox
        Me.Label79 = New System.Windows.Forms.Label
        Me.tb_aa1 = New System.Windows.Forms.TextBox
        Me.Label80 = New System.Windows.Forms.Label
        Me.tb_aa2 = New System.Windows.Forms.TextBox
        Me.Label103 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.tb_ang1 = New System.Windows.Forms.NumericUpDown
        Me.Label42 = New System.Windows.Forms.Label
        Me.tb_ang2 = New System.Windows.Forms.NumericUpDown
        Me.Label43 = New System.Windows.Forms.Label
        Me.tb_ang3 = New System.Windows.Forms.NumericUpDown
        Me.Label38 = New System.Windows.Forms.Label
        Me.nst_box = New System.Windows.Forms.TextBox
        Me.Label52 = New System.Windows.Forms.Label
        Me.Nnst_box = New System.Windows.Forms.TextBox
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar
        Me.btn_EditVar = New System.Windows.Forms.Button
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.SplitContainer7 = New System.Windows.Forms.SplitContainer
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.piccanvas = New System.Windows.Forms.Panel
        Me.Label104 = New System.Windows.Forms.Label
        Me.nUD_HA = New System.Windows.Forms.NumericUpDown
        Me.Button4 = New System.Windows.Forms.Button
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.ListViewDrift = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.Label68 = New System.Windows.Forms.Label
        Me.q2dfile_box = New System.Windows.Forms.TextBox
        Me.q2dfile_but = New System.Windows.Forms.Button
        Me.cb_q2d = New System.Windows.Forms.CheckBox
        Me.Label69 = New System.Windows.Forms.Label
        Me.ls2dfile_box = New System.Windows.Forms.TextBox
        Me.ls2dfile_but = New System.Windows.Forms.Button
        Me.cb_ls2d = New System.Windows.Forms.CheckBox
        Me.Label70 = New System.Windows.Forms.Label
        Me.p2dfile_box = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.q3dfile_box = New System.Windows.Forms.TextBox
        Me.q3dfile_but = New System.Windows.Forms.Button
        Me.cb_q3d = New System.Windows.Forms.CheckBox
        Me.Label54 = New System.Windows.Forms.Label
        Me.extfl_box = New System.Windows.Forms.TextBox
        Me.extfl_but = New System.Windows.Forms.Button
        Me.Label21 = New System.Windows.Forms.Label
        Me.iextve_Box = New System.Windows.Forms.TextBox
        Me.idrif1_box = New System.Windows.Forms.TextBox
        Me.idrif2_box = New System.Windows.Forms.TextBox
        Me.idrif3_box = New System.Windows.Forms.TextBox
        Me.idrif4_box = New System.Windows.Forms.TextBox
        Me.idrif5_box = New System.Windows.Forms.TextBox
        Me.idrif6_box = New System.Windows.Forms.TextBox
        Me.idrif7_box = New System.Windows.Forms.TextBox
        Me.idrif8_box = New System.Windows.Forms.TextBox
        Me.idrif9_box = New System.Windows.Forms.TextBox
        Me.idrif10_box = New System.Windows.Forms.TextBox
        Me.idrif11_box = New System.Windows.Forms.TextBox
        Me.idrif12_box = New System.Windows.Forms.TextBox
        Me.idrif13_box = New System.Windows.Forms.TextBox
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.cb_addWell = New System.Windows.Forms.CheckBox
        Me.Label115 = New System.Windows.Forms.Label
        Me.tb_trans = New System.Windows.Forms.TextBox
        Me.Label116 = New System.Windows.Forms.Label
        Me.tb_storage = New System.Windows.Forms.TextBox
        Me.Label126 = New System.Windows.Forms.Label
        Me.tb_Time = New System.Windows.Forms.TextBox
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.Label119 = New System.Windows.Forms.Label
        Me.CB_boundary1 = New System.Windows.Forms.ComboBox
        Me.Label120 = New System.Windows.Forms.Label
        Me.tb_lX1_S = New System.Windows.Forms.TextBox
        Me.tb_lY1_S = New System.Windows.Forms.TextBox
        Me.Label121 = New System.Windows.Forms.Label
        Me.tb_lX1_e = New System.Windows.Forms.TextBox
        Me.tb_lY1_E = New System.Windows.Forms.TextBox
        Me.btn_getline1 = New System.Windows.Forms.Button
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.Label123 = New System.Windows.Forms.Label
        Me.CB_boundary2 = New System.Windows.Forms.ComboBox
        Me.Label114 = New System.Windows.Forms.Label
        Me.tb_lX2_S = New System.Windows.Forms.TextBox
        Me.tb_lY2_S = New System.Windows.Forms.TextBox
        Me.Label117 = New System.Windows.Forms.Label
        Me.tb_lX2_E = New System.Windows.Forms.TextBox
        Me.tb_lY2_E = New System.Windows.Forms.TextBox
        Me.btn_getline2 = New System.Windows.Forms.Button
        Me.cb_add2Map = New System.Windows.Forms.CheckBox
        Me.cb_overwrite = New System.Windows.Forms.CheckBox
        Me.cb_createXML = New System.Windows.Forms.CheckBox
        Me.cb_refresh = New System.Windows.Forms.CheckBox
        Me.cb_srf = New System.Windows.Forms.CheckBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label94 = New System.Windows.Forms.Label
        Me.cb_partloc_type = New System.Windows.Forms.ComboBox
        Me.Label81 = New System.Windows.Forms.Label
        Me.track_type = New System.Windows.Forms.ComboBox
        Me.iback_box = New System.Windows.Forms.TextBox
        Me.Label84 = New System.Windows.Forms.Label
        Me.cb_shapetype = New System.Windows.Forms.ComboBox
        Me.PM_PT_opt = New PanelManager.Controls.PanelManager
        Me.ManagedPanel1 = New PanelManager.Controls.ManagedPanel
        Me.ManagedPanel2 = New PanelManager.Controls.ManagedPanel
        Me.cb_generateshapes = New System.Windows.Forms.CheckBox
        Me.Label82 = New System.Windows.Forms.Label
        Me.startlocfl_box = New System.Windows.Forms.ComboBox
        Me.btn_startlocfl = New System.Windows.Forms.Button
        Me.Label88 = New System.Windows.Forms.Label
        Me.cb_xloc = New System.Windows.Forms.ComboBox
        Me.Label89 = New System.Windows.Forms.Label
        Me.cb_yloc = New System.Windows.Forms.ComboBox
        Me.PM_customP = New PanelManager.Controls.PanelManager
        Me.pnl_customgrid = New PanelManager.Controls.ManagedPanel
        Me.pnl_customWells = New PanelManager.Controls.ManagedPanel
        Me.Label95 = New System.Windows.Forms.Label
        Me.tb_rxmn = New System.Windows.Forms.TextBox
        Me.Label96 = New System.Windows.Forms.Label
        Me.tb_rxmx = New System.Windows.Forms.TextBox
        Me.Label97 = New System.Windows.Forms.Label
        Me.tb_rymn = New System.Windows.Forms.TextBox
        Me.Label98 = New System.Windows.Forms.Label
        Me.tb_rymx = New System.Windows.Forms.TextBox
        Me.Label99 = New System.Windows.Forms.Label
        Me.tb_dr = New System.Windows.Forms.TextBox
        Me.Label100 = New System.Windows.Forms.Label
        Me.tb_totPart = New System.Windows.Forms.TextBox
        Me.btn_resetgrid = New System.Windows.Forms.Button
        Me.Label125 = New System.Windows.Forms.Label
        Me.cb_clip = New System.Windows.Forms.ComboBox
        Me.Label92 = New System.Windows.Forms.Label
        Me.tb_nparticles = New System.Windows.Forms.TextBox
        Me.Label93 = New System.Windows.Forms.Label
        Me.tb_xprad = New System.Windows.Forms.TextBox
        Me.Label60 = New System.Windows.Forms.Label
        Me.tb_nrads = New System.Windows.Forms.TextBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.ptrack_out_box = New System.Windows.Forms.TextBox
        Me.ptrack_out_but = New System.Windows.Forms.Button
        Me.Label26 = New System.Windows.Forms.Label
        Me.nout_box = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.stepsize_box = New System.Windows.Forms.TextBox
        Me.Label64 = New System.Windows.Forms.Label
        Me.nptp_box = New System.Windows.Forms.TextBox
        Me.Label65 = New System.Windows.Forms.Label
        Me.transmis_box = New System.Windows.Forms.TextBox
        Me.Label66 = New System.Windows.Forms.Label
        Me.porosity_box = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.Roerr_box = New System.Windows.Forms.TextBox
        Me.Label59 = New System.Windows.Forms.Label
        Me.Tiny_box = New System.Windows.Forms.TextBox
        Me.Label61 = New System.Windows.Forms.Label
        Me.Safety_box = New System.Windows.Forms.TextBox
        Me.Label63 = New System.Windows.Forms.Label
        Me.eps_box = New System.Windows.Forms.TextBox
        Me.Label77 = New System.Windows.Forms.Label
        Me.vsmall_box = New System.Windows.Forms.TextBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label102 = New System.Windows.Forms.Label
        Me.cb_PTType = New System.Windows.Forms.ComboBox
        Me.Label83 = New System.Windows.Forms.Label
        Me.tb_maxtime = New System.Windows.Forms.TextBox
        Me.Label85 = New System.Windows.Forms.Label
        Me.tb_courant = New System.Windows.Forms.TextBox
        Me.Label101 = New System.Windows.Forms.Label
        Me.tb_SinkS = New System.Windows.Forms.TextBox
        Me.Label127 = New System.Windows.Forms.Label
        Me.tb_porz = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.tb_alpl = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.tb_alpt = New System.Windows.Forms.TextBox
        Me.Btn_append = New System.Windows.Forms.Button
        Me.Label107 = New System.Windows.Forms.Label
        Me.tb_project = New System.Windows.Forms.TextBox
        Me.Label110 = New System.Windows.Forms.Label
        Me.tb_author = New System.Windows.Forms.TextBox
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.Label111 = New System.Windows.Forms.Label
        Me.cb_lu = New System.Windows.Forms.ComboBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.cb_tu = New System.Windows.Forms.ComboBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.cb_vu = New System.Windows.Forms.ComboBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.tb_pru = New System.Windows.Forms.TextBox
        Me.Label57 = New System.Windows.Forms.Label
        Me.RTB_Notes = New System.Windows.Forms.RichTextBox
        Me.Label113 = New System.Windows.Forms.Label
        Me.btn_savelog = New System.Windows.Forms.Button
        Me.RTB_summry = New System.Windows.Forms.RichTextBox
        Me.savedlg = New System.Windows.Forms.SaveFileDialog
        Me.opendlg = New System.Windows.Forms.OpenFileDialog
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.BackW = New System.ComponentModel.BackgroundWorker
        Me.cb_var_opt = New System.Windows.Forms.CheckBox
        Me.rb_combinedrifts = New System.Windows.Forms.RadioButton
        Me.Button6 = New System.Windows.Forms.Button
        Me.Label122 = New System.Windows.Forms.Label
        Me.Label124 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label67 = New System.Windows.Forms.Label
        Me.Label76 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.contextMenuStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.MenuStrip2.SuspendLayout()
        Me.stsbar.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.PM_Tabs.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.PM1.SuspendLayout()
        Me.pnl_kt3D_data.SuspendLayout()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.pnl_PT.SuspendLayout()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        Me.pnl_grid.SuspendLayout()
        Me.pnl_Var.SuspendLayout()
        Me.pnl_drift.SuspendLayout()
        Me.pnl_opt.SuspendLayout()
        Me.pnl_partrack.SuspendLayout()
        Me.pnl_st.SuspendLayout()
        Me.pnl_info.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Grid_def_group.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.JackGroup.SuspendLayout()
        Me.SplitContainer6.Panel1.SuspendLayout()
        Me.SplitContainer6.Panel2.SuspendLayout()
        Me.SplitContainer6.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.SplitContainer7.Panel1.SuspendLayout()
        Me.SplitContainer7.Panel2.SuspendLayout()
        Me.SplitContainer7.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.PM_PT_opt.SuspendLayout()
        Me.ManagedPanel1.SuspendLayout()
        Me.ManagedPanel2.SuspendLayout()
        Me.PM_customP.SuspendLayout()
        Me.pnl_customgrid.SuspendLayout()
        Me.pnl_customWells.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        CType(Me.DGV_excel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_excel_PT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tb_ang1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tb_ang2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tb_ang3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nUD_HA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.MenuStrip1)
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainer1.Size = New System.Drawing.Size(392, 52)
        Me.SplitContainer1.SplitterDistance = 26
        Me.SplitContainer1.SplitterWidth = 2
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.lbl_kt3d)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Size = New System.Drawing.Size(392, 26)
        Me.SplitContainer2.SplitterDistance = 300
        Me.SplitContainer2.SplitterWidth = 8
        Me.SplitContainer2.TabIndex = 0
        '
        'lbl_kt3d
        '
        Me.lbl_kt3d.AutoSize = True
        Me.lbl_kt3d.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl_kt3d.Location = New System.Drawing.Point(4, 6)
        Me.lbl_kt3d.Name = "lbl_kt3d"
        Me.lbl_kt3d.TabIndex = 0
        Me.lbl_kt3d.Text = "KT3D_H2O"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button5)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(84, 26)
        Me.Panel1.TabIndex = 0
        '
        'Button5
        '
        Me.Button5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Location = New System.Drawing.Point(0, 0)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(26, 26)
        Me.Button5.TabIndex = 0
        Me.Button5.Text = "▲"
        '
        'Button3
        '
        Me.Button3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Location = New System.Drawing.Point(0, 0)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(26, 26)
        Me.Button3.TabIndex = 1
        Me.Button3.Text = "_"
        '
        'Button2
        '
        Me.Button2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Location = New System.Drawing.Point(0, 0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(26, 26)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "X"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.TSM_Plot, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(392, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_New, Me.mnu_Open, Me.toolStripSeparator, Me.mnu_Save, Me.toolStripSeparator2, Me.NewDataSetToolStripMenuItem, Me.tsm_append, Me.XMLDataToolStripMenuItem, Me.mnu_Export, Me.PrintToolStripMenuItem, Me.toolStripSeparator3, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'mnu_New
        '
        Me.mnu_New.Name = "mnu_New"
        Me.mnu_New.Text = "&New Project..."
        '
        'mnu_Open
        '
        Me.mnu_Open.Name = "mnu_Open"
        Me.mnu_Open.Text = "&Open Project..."
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        '
        'mnu_Save
        '
        Me.mnu_Save.Name = "mnu_Save"
        Me.mnu_Save.Text = "&Save Project As..."
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        '
        'NewDataSetToolStripMenuItem
        '
        Me.NewDataSetToolStripMenuItem.Name = "NewDataSetToolStripMenuItem"
        Me.NewDataSetToolStripMenuItem.Text = "Load &Data Set..."
        '
        'tsm_append
        '
        Me.tsm_append.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_NewVariableData, Me.tsm_NewWellDriftData})
        Me.tsm_append.Name = "tsm_append"
        Me.tsm_append.Text = "&Append"
        '
        'tsm_NewVariableData
        '
        Me.tsm_NewVariableData.Name = "tsm_NewVariableData"
        Me.tsm_NewVariableData.Text = "Variable Data (events)..."
        '
        'tsm_NewWellDriftData
        '
        Me.tsm_NewWellDriftData.Name = "tsm_NewWellDriftData"
        Me.tsm_NewWellDriftData.Text = "Well Drift Data..."
        '
        'XMLDataToolStripMenuItem
        '
        Me.XMLDataToolStripMenuItem.Name = "XMLDataToolStripMenuItem"
        Me.XMLDataToolStripMenuItem.Text = "Import Settings from XML (.xasc/.xshp)..."
        '
        'mnu_Export
        '
        Me.mnu_Export.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BinaryFileTSM, Me.SurferGridToolStripMenuItem, Me.ASCIISurferGridToolStripMenuItem})
        Me.mnu_Export.Name = "mnu_Export"
        Me.mnu_Export.Text = "&Export"
        '
        'BinaryFileTSM
        '
        Me.BinaryFileTSM.Name = "BinaryFileTSM"
        Me.BinaryFileTSM.Text = "Kriged Grid to File..."
        '
        'SurferGridToolStripMenuItem
        '
        Me.SurferGridToolStripMenuItem.Name = "SurferGridToolStripMenuItem"
        Me.SurferGridToolStripMenuItem.Text = "Surfer Grid to ASCII Grid..."
        '
        'ASCIISurferGridToolStripMenuItem
        '
        Me.ASCIISurferGridToolStripMenuItem.Name = "ASCIISurferGridToolStripMenuItem"
        Me.ASCIISurferGridToolStripMenuItem.Text = "ASCII Grid to Surfer Grid..."
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.Text = "Refresh Plot Menu"
        '
        'toolStripSeparator3
        '
        Me.toolStripSeparator3.Name = "toolStripSeparator3"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_2wd, Me.mnu_2dl, Me.mnu_2dp, Me.mnu_IRRP, Me.TheisWellsToolStripMenuItem, Me.ToolStripSeparator8, Me.tsm_Options})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'mnu_2wd
        '
        Me.mnu_2wd.Name = "mnu_2wd"
        Me.mnu_2wd.Text = "Well Drift Data..."
        '
        'mnu_2dl
        '
        Me.mnu_2dl.Name = "mnu_2dl"
        Me.mnu_2dl.Text = "Line Drift Data..."
        '
        'mnu_2dp
        '
        Me.mnu_2dp.Name = "mnu_2dp"
        Me.mnu_2dp.Text = "Pond Drift Data..."
        '
        'mnu_IRRP
        '
        Me.mnu_IRRP.Name = "mnu_IRRP"
        Me.mnu_IRRP.Text = "Irregular Pond Drift Data..."
        '
        'TheisWellsToolStripMenuItem
        '
        Me.TheisWellsToolStripMenuItem.Name = "TheisWellsToolStripMenuItem"
        Me.TheisWellsToolStripMenuItem.Text = "Theis (ADD) Wells..."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        '
        'tsm_Options
        '
        Me.tsm_Options.Name = "tsm_Options"
        Me.tsm_Options.Text = "&Options"
        '
        'TSM_Plot
        '
        Me.TSM_Plot.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_DataPoints, Me.TSM_WellDrif, Me.TSM_LineDriftData, Me.TSM_PondDriftData, Me.TSM_IRRPondDriftData, Me.tsm_Addwells, Me.BoundaryLinesToolStripMenuItem, Me.ToolStripSeparator9, Me.TSM_GridMesh, Me.TSM_KrigedNod, Me.TSM_ColorFlood, Me.TSM_Contours, Me.ResidualsToolStripMenuItem, Me.TSM_FreqMap, Me.tsm_CaptureZones, Me.tsm_CompositeTZ})
        Me.TSM_Plot.Name = "TSM_Plot"
        Me.TSM_Plot.Text = "&Plot"
        '
        'TSM_DataPoints
        '
        Me.TSM_DataPoints.Name = "TSM_DataPoints"
        Me.TSM_DataPoints.Text = "Data Points"
        '
        'TSM_WellDrif
        '
        Me.TSM_WellDrif.Name = "TSM_WellDrif"
        Me.TSM_WellDrif.Text = "Well Drift"
        '
        'TSM_LineDriftData
        '
        Me.TSM_LineDriftData.Name = "TSM_LineDriftData"
        Me.TSM_LineDriftData.Text = "Line Drift"
        '
        'TSM_PondDriftData
        '
        Me.TSM_PondDriftData.Name = "TSM_PondDriftData"
        Me.TSM_PondDriftData.Text = "Pond Drift"
        '
        'TSM_IRRPondDriftData
        '
        Me.TSM_IRRPondDriftData.Name = "TSM_IRRPondDriftData"
        Me.TSM_IRRPondDriftData.Text = "Irregular Pond Drift"
        '
        'tsm_Addwells
        '
        Me.tsm_Addwells.Name = "tsm_Addwells"
        Me.tsm_Addwells.Text = "ADD Wells"
        '
        'BoundaryLinesToolStripMenuItem
        '
        Me.BoundaryLinesToolStripMenuItem.Name = "BoundaryLinesToolStripMenuItem"
        Me.BoundaryLinesToolStripMenuItem.Text = "Boundary Lines"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        '
        'TSM_GridMesh
        '
        Me.TSM_GridMesh.Name = "TSM_GridMesh"
        Me.TSM_GridMesh.Text = "Grid Mesh"
        '
        'TSM_KrigedNod
        '
        Me.TSM_KrigedNod.Name = "TSM_KrigedNod"
        Me.TSM_KrigedNod.Text = "Kriged Nodes"
        '
        'TSM_ColorFlood
        '
        Me.TSM_ColorFlood.Name = "TSM_ColorFlood"
        Me.TSM_ColorFlood.Text = "Color Flood"
        '
        'TSM_Contours
        '
        Me.TSM_Contours.Name = "TSM_Contours"
        Me.TSM_Contours.Text = "Contours"
        '
        'ResidualsToolStripMenuItem
        '
        Me.ResidualsToolStripMenuItem.Name = "ResidualsToolStripMenuItem"
        Me.ResidualsToolStripMenuItem.Text = "Residuals"
        '
        'TSM_FreqMap
        '
        Me.TSM_FreqMap.Name = "TSM_FreqMap"
        Me.TSM_FreqMap.Text = "Frequency Map"
        '
        'tsm_CaptureZones
        '
        Me.tsm_CaptureZones.Name = "tsm_CaptureZones"
        Me.tsm_CaptureZones.Text = "Capture Zones"
        '
        'tsm_CompositeTZ
        '
        Me.tsm_CompositeTZ.Name = "tsm_CompositeTZ"
        Me.tsm_CompositeTZ.Text = "Composite Target Zones"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_contour, Me.CalculateGradientToolStripMenuItem, Me.MathToolStripMenuItem, Me.AveragingGridsToolStripMenuItem, Me.CombineBinaryFilesToolStripMenuItem, Me.CapToolStripMenuItem, Me.CalculateCaptFreqAreaToolStripMenuItem, Me.FrequencyMapperWellToolStripMenuItem, Me.EditCaptureColorsToolStripMenuItem, Me.AddWellsDrowdownToolStripMenuItem, Me.GetXYToolStripMenuItem, Me.tsm_Excel2Shape})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Text = "&Tools"
        '
        'tsm_contour
        '
        Me.tsm_contour.Name = "tsm_contour"
        Me.tsm_contour.Text = "Contour Selected Grid..."
        '
        'CalculateGradientToolStripMenuItem
        '
        Me.CalculateGradientToolStripMenuItem.Name = "CalculateGradientToolStripMenuItem"
        Me.CalculateGradientToolStripMenuItem.Text = "Calculate Gradient..."
        '
        'MathToolStripMenuItem
        '
        Me.MathToolStripMenuItem.Name = "MathToolStripMenuItem"
        Me.MathToolStripMenuItem.Text = "Grid Math..."
        '
        'AveragingGridsToolStripMenuItem
        '
        Me.AveragingGridsToolStripMenuItem.Name = "AveragingGridsToolStripMenuItem"
        Me.AveragingGridsToolStripMenuItem.Text = "Average Grids..."
        '
        'CombineBinaryFilesToolStripMenuItem
        '
        Me.CombineBinaryFilesToolStripMenuItem.Name = "CombineBinaryFilesToolStripMenuItem"
        Me.CombineBinaryFilesToolStripMenuItem.Text = "Combine Binary Files..."
        '
        'CapToolStripMenuItem
        '
        Me.CapToolStripMenuItem.Name = "CapToolStripMenuItem"
        Me.CapToolStripMenuItem.Text = "Capture Zone Area..."
        '
        'CalculateCaptFreqAreaToolStripMenuItem
        '
        Me.CalculateCaptFreqAreaToolStripMenuItem.Name = "CalculateCaptFreqAreaToolStripMenuItem"
        Me.CalculateCaptFreqAreaToolStripMenuItem.Text = "Capture Frequency Area..."
        '
        'FrequencyMapperWellToolStripMenuItem
        '
        Me.FrequencyMapperWellToolStripMenuItem.Name = "FrequencyMapperWellToolStripMenuItem"
        Me.FrequencyMapperWellToolStripMenuItem.Text = "Frequency Map per Well"
        '
        'EditCaptureColorsToolStripMenuItem
        '
        Me.EditCaptureColorsToolStripMenuItem.Name = "EditCaptureColorsToolStripMenuItem"
        Me.EditCaptureColorsToolStripMenuItem.Text = "Edit Capture Colors..."
        '
        'AddWellsDrowdownToolStripMenuItem
        '
        Me.AddWellsDrowdownToolStripMenuItem.Name = "AddWellsDrowdownToolStripMenuItem"
        Me.AddWellsDrowdownToolStripMenuItem.Text = "ADD Wells Drawdown"
        '
        'GetXYToolStripMenuItem
        '
        Me.GetXYToolStripMenuItem.Name = "GetXYToolStripMenuItem"
        Me.GetXYToolStripMenuItem.Text = "Get X,Y from Map..."
        '
        'tsm_Excel2Shape
        '
        Me.tsm_Excel2Shape.Name = "tsm_Excel2Shape"
        Me.tsm_Excel2Shape.Text = "Excel to Shapefile..."
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UsersManualToolStripMenuItem, Me.KrigingSuToolStripMenuItem, Me.toolStripSeparator6, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'UsersManualToolStripMenuItem
        '
        Me.UsersManualToolStripMenuItem.Name = "UsersManualToolStripMenuItem"
        Me.UsersManualToolStripMenuItem.Text = "User's Manual"
        '
        'KrigingSuToolStripMenuItem
        '
        Me.KrigingSuToolStripMenuItem.Name = "KrigingSuToolStripMenuItem"
        Me.KrigingSuToolStripMenuItem.Text = "Run Summary"
        '
        'toolStripSeparator6
        '
        Me.toolStripSeparator6.Name = "toolStripSeparator6"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Text = "&About..."
        '
        'contextMenuStrip1
        '
        Me.contextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolStripMenuItem1, Me.toolStripMenuItem2, Me.toolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripSeparator7, Me.ToolStripMenuItem7, Me.ToolStripSeparator4, Me.ShowHideDataSheetToolStripMenuItem})
        Me.contextMenuStrip1.Name = "contextMenuStrip1"
        Me.contextMenuStrip1.Size = New System.Drawing.Size(181, 164)
        '
        'toolStripMenuItem1
        '
        Me.toolStripMenuItem1.Name = "toolStripMenuItem1"
        Me.toolStripMenuItem1.Text = "Grid"
        '
        'toolStripMenuItem2
        '
        Me.toolStripMenuItem2.Name = "toolStripMenuItem2"
        Me.toolStripMenuItem2.Text = "Variogram"
        '
        'toolStripMenuItem3
        '
        Me.toolStripMenuItem3.Name = "toolStripMenuItem3"
        Me.toolStripMenuItem3.Text = "Settings"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Text = "Drift"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Text = "Particle Tracking"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Text = "Stochastic"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Text = "Options"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        '
        'ShowHideDataSheetToolStripMenuItem
        '
        Me.ShowHideDataSheetToolStripMenuItem.Name = "ShowHideDataSheetToolStripMenuItem"
        Me.ShowHideDataSheetToolStripMenuItem.Text = "Show/Hide Data Sheet"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_open, Me.ToolStripSeparator5, Me.btn_krig, Me.btn_track, Me.ToolStripSeparator1, Me.ColorPickerButton1, Me.ColorPickerButton2, Me.LineStyleButton1, Me.LineWidthButton1, Me.PointStyleButton1})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 52)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(392, 25)
        '
        'btn_open
        '
        Me.btn_open.Name = "btn_open"
        Me.btn_open.Text = "Open"
        Me.btn_open.ToolTipText = "Open project"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        '
        'btn_krig
        '
        Me.btn_krig.Name = "btn_krig"
        Me.btn_krig.Text = "Krige"
        Me.btn_krig.ToolTipText = "Run kriging"
        '
        'btn_track
        '
        Me.btn_track.Name = "btn_track"
        Me.btn_track.Text = "Track"
        Me.btn_track.ToolTipText = "Run particle tracking"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'ColorPickerButton1
        '
        Me.ColorPickerButton1.Name = "ColorPickerButton1"
        Me.ColorPickerButton1.Text = "Line"
        Me.ColorPickerButton1.ToolTipText = "Line color"
        '
        'ColorPickerButton2
        '
        Me.ColorPickerButton2.Name = "ColorPickerButton2"
        Me.ColorPickerButton2.Text = "Fill"
        Me.ColorPickerButton2.ToolTipText = "Fill color"
        '
        'LineStyleButton1
        '
        Me.LineStyleButton1.Name = "LineStyleButton1"
        Me.LineStyleButton1.Text = "Style"
        Me.LineStyleButton1.ToolTipText = "Line style"
        '
        'LineWidthButton1
        '
        Me.LineWidthButton1.Name = "LineWidthButton1"
        Me.LineWidthButton1.ToolTipText = "Line width"
        '
        'PointStyleButton1
        '
        Me.PointStyleButton1.Name = "PointStyleButton1"
        Me.PointStyleButton1.ToolTipText = "Point style"
        '
        'MenuStrip2
        '
        Me.MenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_grid, Me.tsm_var, Me.tsm_sett, Me.tsm_drift, Me.tsm_pt, Me.tsm_st})
        Me.MenuStrip2.Location = New System.Drawing.Point(0, 77)
        Me.MenuStrip2.Name = "MenuStrip2"
        Me.MenuStrip2.Size = New System.Drawing.Size(392, 24)
        '
        'tsm_grid
        '
        Me.tsm_grid.Checked = True
        Me.tsm_grid.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsm_grid.Name = "tsm_grid"
        Me.tsm_grid.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.tsm_grid.Text = "Grid"
        '
        'tsm_var
        '
        Me.tsm_var.Name = "tsm_var"
        Me.tsm_var.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.tsm_var.Text = "Variogram"
        '
        'tsm_sett
        '
        Me.tsm_sett.Name = "tsm_sett"
        Me.tsm_sett.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.tsm_sett.Text = "Settings"
        '
        'tsm_drift
        '
        Me.tsm_drift.Name = "tsm_drift"
        Me.tsm_drift.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.tsm_drift.Text = "Drift"
        '
        'tsm_pt
        '
        Me.tsm_pt.Name = "tsm_pt"
        Me.tsm_pt.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.tsm_pt.Text = "Tracking"
        '
        'tsm_st
        '
        Me.tsm_st.Name = "tsm_st"
        Me.tsm_st.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.tsm_st.Text = "ST"
        '
        'stsbar
        '
        Me.stsbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.TSPBar1})
        Me.stsbar.Location = New System.Drawing.Point(0, 483)
        Me.stsbar.Name = "stsbar"
        Me.stsbar.Size = New System.Drawing.Size(392, 22)
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(20, 17)
        Me.ToolStripStatusLabel1.Text = "X:"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(20, 17)
        Me.ToolStripStatusLabel2.Text = "Y:"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(39, 17)
        Me.ToolStripStatusLabel3.Text = "Ready"
        '
        'TSPBar1
        '
        Me.TSPBar1.Name = "TSPBar1"
        Me.TSPBar1.Size = New System.Drawing.Size(100, 16)
        Me.TSPBar1.Visible = False
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.Label90)
        Me.SplitContainer3.Panel1.Controls.Add(Me.PM_Tabs)
        Me.SplitContainer3.Panel2.Controls.Add(Me.Label91)
        Me.SplitContainer3.Panel2.Controls.Add(Me.GroupBox7)
        Me.SplitContainer3.Panel2.Controls.Add(Me.PM1)
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 101)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Panel2MinSize = 0
        Me.SplitContainer3.Size = New System.Drawing.Size(392, 382)
        Me.SplitContainer3.SplitterDistance = 390
        '
        'Label90
        '
        Me.Label90.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label90.Location = New System.Drawing.Point(372, 0)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(18, 390)
        Me.Label90.TabIndex = 0
        Me.Label90.Text = ">>"
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PM_Tabs
        '
        Me.PM_Tabs.Controls.Add(Me.pnl_grid)
        Me.PM_Tabs.Controls.Add(Me.pnl_Var)
        Me.PM_Tabs.Controls.Add(Me.pnl_drift)
        Me.PM_Tabs.Controls.Add(Me.pnl_opt)
        Me.PM_Tabs.Controls.Add(Me.pnl_partrack)
        Me.PM_Tabs.Controls.Add(Me.pnl_st)
        Me.PM_Tabs.Controls.Add(Me.pnl_info)
        Me.PM_Tabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PM_Tabs.Location = New System.Drawing.Point(0, 0)
        Me.PM_Tabs.Name = "PM_Tabs"
        Me.PM_Tabs.Size = New System.Drawing.Size(372, 390)
        Me.PM_Tabs.TabIndex = 1
        '
        'Label91
        '
        Me.Label91.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label91.Location = New System.Drawing.Point(0, 0)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(18, 390)
        Me.Label91.TabIndex = 0
        Me.Label91.Text = "<<"
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.rb_header)
        Me.GroupBox7.Controls.Add(Me.rb_noheader)
        Me.GroupBox7.Controls.Add(Me.tb_infile)
        Me.GroupBox7.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox7.Location = New System.Drawing.Point(14, 0)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(300, 44)
        Me.GroupBox7.TabIndex = 1
        Me.GroupBox7.Text = "Data sheet"
        '
        'rb_header
        '
        Me.rb_header.AutoSize = True
        Me.rb_header.Checked = True
        Me.rb_header.Location = New System.Drawing.Point(6, 17)
        Me.rb_header.Name = "rb_header"
        Me.rb_header.Size = New System.Drawing.Size(62, 17)
        Me.rb_header.TabIndex = 0
        Me.rb_header.TabStop = True
        Me.rb_header.Text = "Header"
        '
        'rb_noheader
        '
        Me.rb_noheader.AutoSize = True
        Me.rb_noheader.Location = New System.Drawing.Point(74, 17)
        Me.rb_noheader.Name = "rb_noheader"
        Me.rb_noheader.Size = New System.Drawing.Size(78, 17)
        Me.rb_noheader.TabIndex = 1
        Me.rb_noheader.Text = "No header"
        '
        'tb_infile
        '
        Me.tb_infile.Location = New System.Drawing.Point(158, 16)
        Me.tb_infile.Name = "tb_infile"
        Me.tb_infile.ReadOnly = True
        Me.tb_infile.Size = New System.Drawing.Size(130, 20)
        Me.tb_infile.TabIndex = 2
        '
        'PM1
        '
        Me.PM1.Controls.Add(Me.pnl_kt3D_data)
        Me.PM1.Controls.Add(Me.pnl_PT)
        Me.PM1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PM1.Location = New System.Drawing.Point(14, 44)
        Me.PM1.Name = "PM1"
        Me.PM1.Size = New System.Drawing.Size(300, 346)
        Me.PM1.TabIndex = 2
        '
        'pnl_kt3D_data
        '
        Me.pnl_kt3D_data.Controls.Add(Me.SplitContainer4)
        Me.pnl_kt3D_data.Location = New System.Drawing.Point(0, 0)
        Me.pnl_kt3D_data.Name = "pnl_kt3D_data"
        Me.pnl_kt3D_data.Size = New System.Drawing.Size(300, 346)
        Me.pnl_kt3D_data.TabIndex = 0
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.DGV_excel)
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Panel2Collapsed = True
        Me.SplitContainer4.Size = New System.Drawing.Size(300, 346)
        Me.SplitContainer4.TabIndex = 0
        '
        'DGV_excel
        '
        Me.DGV_excel.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6})
        Me.DGV_excel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_excel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_excel.Location = New System.Drawing.Point(0, 0)
        Me.DGV_excel.Name = "DGV_excel"
        Me.DGV_excel.Size = New System.Drawing.Size(300, 346)
        Me.DGV_excel.TabIndex = 0
        '
        'pnl_PT
        '
        Me.pnl_PT.Controls.Add(Me.SplitContainer5)
        Me.pnl_PT.Location = New System.Drawing.Point(0, 0)
        Me.pnl_PT.Name = "pnl_PT"
        Me.pnl_PT.Size = New System.Drawing.Size(300, 346)
        Me.pnl_PT.TabIndex = 1
        '
        'SplitContainer5
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.DGV_excel_PT)
        Me.SplitContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer5.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer5.Name = "SplitContainer5"
        Me.SplitContainer5.Panel2Collapsed = True
        Me.SplitContainer5.Size = New System.Drawing.Size(300, 346)
        Me.SplitContainer5.TabIndex = 0
        '
        'DGV_excel_PT
        '
        Me.DGV_excel_PT.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn1, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10})
        Me.DGV_excel_PT.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_excel_PT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_excel_PT.Location = New System.Drawing.Point(0, 0)
        Me.DGV_excel_PT.Name = "DGV_excel_PT"
        Me.DGV_excel_PT.Size = New System.Drawing.Size(300, 346)
        Me.DGV_excel_PT.TabIndex = 0
        '
        'Column1
        '
        Me.Column1.HeaderText = "Use"
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.HeaderText = "X"
        Me.Column2.Name = "Column2"
        '
        'Column3
        '
        Me.Column3.HeaderText = "Y"
        Me.Column3.Name = "Column3"
        '
        'Column4
        '
        Me.Column4.HeaderText = "Value"
        Me.Column4.Name = "Column4"
        '
        'Column5
        '
        Me.Column5.HeaderText = "Name"
        Me.Column5.Name = "Column5"
        '
        'Column6
        '
        Me.Column6.HeaderText = "Event"
        Me.Column6.Name = "Column6"
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Use"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "X"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Y"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Value"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.HeaderText = "Event"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'pnl_grid
        '
        Me.pnl_grid.Controls.Add(Me.GroupBox1)
        Me.pnl_grid.Controls.Add(Me.Grid_def_group)
        Me.pnl_grid.Controls.Add(Me.GroupBox2)
        Me.pnl_grid.Controls.Add(Me.GroupBox3)
        Me.pnl_grid.Controls.Add(Me.JackGroup)
        Me.pnl_grid.AutoScroll = True
        Me.pnl_grid.Location = New System.Drawing.Point(0, 0)
        Me.pnl_grid.Name = "pnl_grid"
        Me.pnl_grid.Size = New System.Drawing.Size(376, 390)
        Me.pnl_grid.TabIndex = 0
        '
        'pnl_Var
        '
        Me.pnl_Var.Controls.Add(Me.SplitContainer6)
        Me.pnl_Var.AutoScroll = True
        Me.pnl_Var.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Var.Name = "pnl_Var"
        Me.pnl_Var.Size = New System.Drawing.Size(376, 390)
        Me.pnl_Var.TabIndex = 1
        '
        'pnl_drift
        '
        Me.pnl_drift.Controls.Add(Me.GroupBox5)
        Me.pnl_drift.Controls.Add(Me.GroupBox10)
        Me.pnl_drift.Controls.Add(Me.GroupBox11)
        Me.pnl_drift.Controls.Add(Me.GroupBox12)
        Me.pnl_drift.AutoScroll = True
        Me.pnl_drift.Location = New System.Drawing.Point(0, 0)
        Me.pnl_drift.Name = "pnl_drift"
        Me.pnl_drift.Size = New System.Drawing.Size(376, 390)
        Me.pnl_drift.TabIndex = 2
        '
        'pnl_opt
        '
        Me.pnl_opt.Controls.Add(Me.cb_add2Map)
        Me.pnl_opt.Controls.Add(Me.cb_overwrite)
        Me.pnl_opt.Controls.Add(Me.cb_createXML)
        Me.pnl_opt.Controls.Add(Me.cb_refresh)
        Me.pnl_opt.Controls.Add(Me.cb_srf)
        Me.pnl_opt.AutoScroll = True
        Me.pnl_opt.Location = New System.Drawing.Point(0, 0)
        Me.pnl_opt.Name = "pnl_opt"
        Me.pnl_opt.Size = New System.Drawing.Size(376, 390)
        Me.pnl_opt.TabIndex = 3
        '
        'pnl_partrack
        '
        Me.pnl_partrack.Controls.Add(Me.GroupBox6)
        Me.pnl_partrack.AutoScroll = True
        Me.pnl_partrack.Location = New System.Drawing.Point(0, 0)
        Me.pnl_partrack.Name = "pnl_partrack"
        Me.pnl_partrack.Size = New System.Drawing.Size(376, 390)
        Me.pnl_partrack.TabIndex = 4
        '
        'pnl_st
        '
        Me.pnl_st.Controls.Add(Me.Panel4)
        Me.pnl_st.AutoScroll = True
        Me.pnl_st.Location = New System.Drawing.Point(0, 0)
        Me.pnl_st.Name = "pnl_st"
        Me.pnl_st.Size = New System.Drawing.Size(376, 390)
        Me.pnl_st.TabIndex = 5
        '
        'pnl_info
        '
        Me.pnl_info.Controls.Add(Me.Label107)
        Me.pnl_info.Controls.Add(Me.tb_project)
        Me.pnl_info.Controls.Add(Me.Label110)
        Me.pnl_info.Controls.Add(Me.tb_author)
        Me.pnl_info.Controls.Add(Me.GroupBox9)
        Me.pnl_info.Controls.Add(Me.Label57)
        Me.pnl_info.Controls.Add(Me.RTB_Notes)
        Me.pnl_info.Controls.Add(Me.Label113)
        Me.pnl_info.Controls.Add(Me.btn_savelog)
        Me.pnl_info.Controls.Add(Me.RTB_summry)
        Me.pnl_info.AutoScroll = True
        Me.pnl_info.Location = New System.Drawing.Point(0, 0)
        Me.pnl_info.Name = "pnl_info"
        Me.pnl_info.Size = New System.Drawing.Size(376, 390)
        Me.pnl_info.TabIndex = 6
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.datafl_box)
        Me.GroupBox1.Controls.Add(Me.btn_datafl)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cb_ixl)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.cb_iyl)
        Me.GroupBox1.Controls.Add(Me.Label44)
        Me.GroupBox1.Controls.Add(Me.cb_wname)
        Me.GroupBox1.Controls.Add(Me.Label45)
        Me.GroupBox1.Controls.Add(Me.cb_ivrl)
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Controls.Add(Me.cb_iextv)
        Me.GroupBox1.Controls.Add(Me.Label41)
        Me.GroupBox1.Controls.Add(Me.outfl_box)
        Me.GroupBox1.Controls.Add(Me.outfl_but)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.dbgfl_box)
        Me.GroupBox1.Controls.Add(Me.dbgfl_but)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.dbg_lvl_comb)
        Me.GroupBox1.Controls.Add(Me.idbg_box)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(301, 236)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.Text = "Data and Files"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Data file"
        '
        'datafl_box
        '
        Me.datafl_box.Location = New System.Drawing.Point(95, 18)
        Me.datafl_box.Name = "datafl_box"
        Me.datafl_box.ReadOnly = True
        Me.datafl_box.Size = New System.Drawing.Size(172, 20)
        Me.datafl_box.TabIndex = 1
        '
        'btn_datafl
        '
        Me.btn_datafl.Location = New System.Drawing.Point(270, 17)
        Me.btn_datafl.Name = "btn_datafl"
        Me.btn_datafl.Size = New System.Drawing.Size(28, 22)
        Me.btn_datafl.TabIndex = 2
        Me.btn_datafl.Text = "..."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "X column"
        '
        'cb_ixl
        '
        Me.cb_ixl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_ixl.FormattingEnabled = True
        Me.cb_ixl.Location = New System.Drawing.Point(95, 42)
        Me.cb_ixl.Name = "cb_ixl"
        Me.cb_ixl.Size = New System.Drawing.Size(172, 21)
        Me.cb_ixl.TabIndex = 4
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(5, 69)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(51, 13)
        Me.Label35.TabIndex = 5
        Me.Label35.Text = "Y column"
        '
        'cb_iyl
        '
        Me.cb_iyl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_iyl.FormattingEnabled = True
        Me.cb_iyl.Location = New System.Drawing.Point(95, 66)
        Me.cb_iyl.Name = "cb_iyl"
        Me.cb_iyl.Size = New System.Drawing.Size(172, 21)
        Me.cb_iyl.TabIndex = 6
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(5, 93)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(87, 13)
        Me.Label44.TabIndex = 7
        Me.Label44.Text = "Well name column"
        '
        'cb_wname
        '
        Me.cb_wname.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_wname.FormattingEnabled = True
        Me.cb_wname.Location = New System.Drawing.Point(95, 90)
        Me.cb_wname.Name = "cb_wname"
        Me.cb_wname.Size = New System.Drawing.Size(172, 21)
        Me.cb_wname.TabIndex = 8
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(5, 117)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(82, 13)
        Me.Label45.TabIndex = 9
        Me.Label45.Text = "Variable column"
        '
        'cb_ivrl
        '
        Me.cb_ivrl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_ivrl.FormattingEnabled = True
        Me.cb_ivrl.Location = New System.Drawing.Point(95, 114)
        Me.cb_ivrl.Name = "cb_ivrl"
        Me.cb_ivrl.Size = New System.Drawing.Size(172, 21)
        Me.cb_ivrl.TabIndex = 10
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(5, 141)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(97, 13)
        Me.Label33.TabIndex = 11
        Me.Label33.Text = "Extern. Drift Var."
        '
        'cb_iextv
        '
        Me.cb_iextv.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_iextv.FormattingEnabled = True
        Me.cb_iextv.Location = New System.Drawing.Point(95, 138)
        Me.cb_iextv.Name = "cb_iextv"
        Me.cb_iextv.Size = New System.Drawing.Size(172, 21)
        Me.cb_iextv.TabIndex = 12
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(5, 165)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(60, 13)
        Me.Label41.TabIndex = 13
        Me.Label41.Text = "Output file"
        '
        'outfl_box
        '
        Me.outfl_box.Location = New System.Drawing.Point(95, 162)
        Me.outfl_box.Name = "outfl_box"
        Me.outfl_box.Size = New System.Drawing.Size(172, 20)
        Me.outfl_box.TabIndex = 14
        '
        'outfl_but
        '
        Me.outfl_but.Location = New System.Drawing.Point(270, 161)
        Me.outfl_but.Name = "outfl_but"
        Me.outfl_but.Size = New System.Drawing.Size(28, 22)
        Me.outfl_but.TabIndex = 15
        Me.outfl_but.Text = "..."
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(5, 189)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(55, 13)
        Me.Label29.TabIndex = 16
        Me.Label29.Text = "Debug file"
        '
        'dbgfl_box
        '
        Me.dbgfl_box.Location = New System.Drawing.Point(95, 186)
        Me.dbgfl_box.Name = "dbgfl_box"
        Me.dbgfl_box.Size = New System.Drawing.Size(172, 20)
        Me.dbgfl_box.TabIndex = 17
        '
        'dbgfl_but
        '
        Me.dbgfl_but.Location = New System.Drawing.Point(270, 185)
        Me.dbgfl_but.Name = "dbgfl_but"
        Me.dbgfl_but.Size = New System.Drawing.Size(28, 22)
        Me.dbgfl_but.TabIndex = 18
        Me.dbgfl_but.Text = "..."
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(5, 213)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 13)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Debug level"
        '
        'dbg_lvl_comb
        '
        Me.dbg_lvl_comb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dbg_lvl_comb.FormattingEnabled = True
        Me.dbg_lvl_comb.Items.AddRange(New Object() {"0", "1", "2", "3"})
        Me.dbg_lvl_comb.Location = New System.Drawing.Point(95, 210)
        Me.dbg_lvl_comb.Name = "dbg_lvl_comb"
        Me.dbg_lvl_comb.Size = New System.Drawing.Size(60, 21)
        Me.dbg_lvl_comb.TabIndex = 20
        '
        'idbg_box
        '
        Me.idbg_box.Location = New System.Drawing.Point(0, 0)
        Me.idbg_box.Name = "idbg_box"
        Me.idbg_box.Size = New System.Drawing.Size(20, 20)
        Me.idbg_box.TabIndex = 21
        Me.idbg_box.Visible = False
        '
        'Grid_def_group
        '
        Me.Grid_def_group.Controls.Add(Me.Label8)
        Me.Grid_def_group.Controls.Add(Me.Label11)
        Me.Grid_def_group.Controls.Add(Me.Label12)
        Me.Grid_def_group.Controls.Add(Me.Label13)
        Me.Grid_def_group.Controls.Add(Me.Label5)
        Me.Grid_def_group.Controls.Add(Me.tb_xmn)
        Me.Grid_def_group.Controls.Add(Me.tb_xmx)
        Me.Grid_def_group.Controls.Add(Me.tb_xsiz)
        Me.Grid_def_group.Controls.Add(Me.nx_box)
        Me.Grid_def_group.Controls.Add(Me.Label6)
        Me.Grid_def_group.Controls.Add(Me.tb_ymn)
        Me.Grid_def_group.Controls.Add(Me.tb_ymx)
        Me.Grid_def_group.Controls.Add(Me.tb_ysiz)
        Me.Grid_def_group.Controls.Add(Me.ny_box)
        Me.Grid_def_group.Controls.Add(Me.Label7)
        Me.Grid_def_group.Controls.Add(Me.zmn_box)
        Me.Grid_def_group.Controls.Add(Me.zmx_box)
        Me.Grid_def_group.Controls.Add(Me.zsiz_box)
        Me.Grid_def_group.Controls.Add(Me.nz_box)
        Me.Grid_def_group.Controls.Add(Me.Label86)
        Me.Grid_def_group.Controls.Add(Me.tb_minv)
        Me.Grid_def_group.Controls.Add(Me.Label87)
        Me.Grid_def_group.Controls.Add(Me.tb_maxv)
        Me.Grid_def_group.Controls.Add(Me.btn_updgrd)
        Me.Grid_def_group.Controls.Add(Me.btn_gridExt)
        Me.Grid_def_group.Controls.Add(Me.Label128)
        Me.Grid_def_group.Controls.Add(Me.cb_clip2)
        Me.Grid_def_group.Location = New System.Drawing.Point(3, 243)
        Me.Grid_def_group.Name = "Grid_def_group"
        Me.Grid_def_group.Size = New System.Drawing.Size(301, 160)
        Me.Grid_def_group.TabIndex = 1
        Me.Grid_def_group.Text = "Grid Definition"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(34, 17)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(20, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Min"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(101, 17)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(20, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Max"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(169, 17)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(57, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Cell size"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(236, 17)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(33, 13)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Nodes"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(12, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "X"
        '
        'tb_xmn
        '
        Me.tb_xmn.Location = New System.Drawing.Point(34, 32)
        Me.tb_xmn.Name = "tb_xmn"
        Me.tb_xmn.Size = New System.Drawing.Size(64, 20)
        Me.tb_xmn.TabIndex = 5
        '
        'tb_xmx
        '
        Me.tb_xmx.Location = New System.Drawing.Point(101, 32)
        Me.tb_xmx.Name = "tb_xmx"
        Me.tb_xmx.Size = New System.Drawing.Size(64, 20)
        Me.tb_xmx.TabIndex = 6
        '
        'tb_xsiz
        '
        Me.tb_xsiz.Location = New System.Drawing.Point(169, 32)
        Me.tb_xsiz.Name = "tb_xsiz"
        Me.tb_xsiz.Size = New System.Drawing.Size(64, 20)
        Me.tb_xsiz.TabIndex = 7
        '
        'nx_box
        '
        Me.nx_box.Location = New System.Drawing.Point(236, 32)
        Me.nx_box.Name = "nx_box"
        Me.nx_box.Size = New System.Drawing.Size(50, 20)
        Me.nx_box.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 59)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(12, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Y"
        '
        'tb_ymn
        '
        Me.tb_ymn.Location = New System.Drawing.Point(34, 56)
        Me.tb_ymn.Name = "tb_ymn"
        Me.tb_ymn.Size = New System.Drawing.Size(64, 20)
        Me.tb_ymn.TabIndex = 10
        '
        'tb_ymx
        '
        Me.tb_ymx.Location = New System.Drawing.Point(101, 56)
        Me.tb_ymx.Name = "tb_ymx"
        Me.tb_ymx.Size = New System.Drawing.Size(64, 20)
        Me.tb_ymx.TabIndex = 11
        '
        'tb_ysiz
        '
        Me.tb_ysiz.Location = New System.Drawing.Point(169, 56)
        Me.tb_ysiz.Name = "tb_ysiz"
        Me.tb_ysiz.Size = New System.Drawing.Size(64, 20)
        Me.tb_ysiz.TabIndex = 12
        '
        'ny_box
        '
        Me.ny_box.Location = New System.Drawing.Point(236, 56)
        Me.ny_box.Name = "ny_box"
        Me.ny_box.Size = New System.Drawing.Size(50, 20)
        Me.ny_box.TabIndex = 13
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 83)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(12, 13)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Z"
        '
        'zmn_box
        '
        Me.zmn_box.Location = New System.Drawing.Point(34, 80)
        Me.zmn_box.Name = "zmn_box"
        Me.zmn_box.Size = New System.Drawing.Size(64, 20)
        Me.zmn_box.TabIndex = 15
        '
        'zmx_box
        '
        Me.zmx_box.Location = New System.Drawing.Point(101, 80)
        Me.zmx_box.Name = "zmx_box"
        Me.zmx_box.Size = New System.Drawing.Size(64, 20)
        Me.zmx_box.TabIndex = 16
        '
        'zsiz_box
        '
        Me.zsiz_box.Location = New System.Drawing.Point(169, 80)
        Me.zsiz_box.Name = "zsiz_box"
        Me.zsiz_box.Size = New System.Drawing.Size(64, 20)
        Me.zsiz_box.TabIndex = 17
        '
        'nz_box
        '
        Me.nz_box.Location = New System.Drawing.Point(236, 80)
        Me.nz_box.Name = "nz_box"
        Me.nz_box.Size = New System.Drawing.Size(50, 20)
        Me.nz_box.TabIndex = 18
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(5, 110)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(65, 13)
        Me.Label86.TabIndex = 19
        Me.Label86.Text = "Variable min"
        '
        'tb_minv
        '
        Me.tb_minv.Location = New System.Drawing.Point(69, 104)
        Me.tb_minv.Name = "tb_minv"
        Me.tb_minv.ReadOnly = True
        Me.tb_minv.Size = New System.Drawing.Size(64, 20)
        Me.tb_minv.TabIndex = 20
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(139, 110)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(20, 13)
        Me.Label87.TabIndex = 21
        Me.Label87.Text = "max"
        '
        'tb_maxv
        '
        Me.tb_maxv.Location = New System.Drawing.Point(169, 104)
        Me.tb_maxv.Name = "tb_maxv"
        Me.tb_maxv.ReadOnly = True
        Me.tb_maxv.Size = New System.Drawing.Size(64, 20)
        Me.tb_maxv.TabIndex = 22
        '
        'btn_updgrd
        '
        Me.btn_updgrd.Location = New System.Drawing.Point(237, 103)
        Me.btn_updgrd.Name = "btn_updgrd"
        Me.btn_updgrd.Size = New System.Drawing.Size(58, 23)
        Me.btn_updgrd.TabIndex = 23
        Me.btn_updgrd.Text = "Update"
        '
        'btn_gridExt
        '
        Me.btn_gridExt.Location = New System.Drawing.Point(5, 128)
        Me.btn_gridExt.Name = "btn_gridExt"
        Me.btn_gridExt.Size = New System.Drawing.Size(112, 23)
        Me.btn_gridExt.TabIndex = 24
        Me.btn_gridExt.Text = "Grid extent on map..."
        '
        'Label128
        '
        Me.Label128.AutoSize = True
        Me.Label128.Location = New System.Drawing.Point(122, 133)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(26, 13)
        Me.Label128.TabIndex = 25
        Me.Label128.Text = "Clip"
        '
        'cb_clip2
        '
        Me.cb_clip2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_clip2.FormattingEnabled = True
        Me.cb_clip2.Items.AddRange(New Object() {"None"})
        Me.cb_clip2.Location = New System.Drawing.Point(148, 129)
        Me.cb_clip2.Name = "cb_clip2"
        Me.cb_clip2.Size = New System.Drawing.Size(148, 21)
        Me.cb_clip2.TabIndex = 26
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label53)
        Me.GroupBox2.Controls.Add(Me.cb_koption)
        Me.GroupBox2.Controls.Add(Me.koption_box)
        Me.GroupBox2.Controls.Add(Me.Label58)
        Me.GroupBox2.Controls.Add(Me.cb_ktype)
        Me.GroupBox2.Controls.Add(Me.Label55)
        Me.GroupBox2.Controls.Add(Me.skmean_box)
        Me.GroupBox2.Controls.Add(Me.Label71)
        Me.GroupBox2.Controls.Add(Me.cb_itrend)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.tmin_box)
        Me.GroupBox2.Controls.Add(Me.Label34)
        Me.GroupBox2.Controls.Add(Me.tmax_box)
        Me.GroupBox2.Controls.Add(Me.chkVar)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 407)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(301, 160)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.Text = "Kriging"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(5, 19)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(76, 13)
        Me.Label53.TabIndex = 0
        Me.Label53.Text = "Kriging option"
        '
        'cb_koption
        '
        Me.cb_koption.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_koption.FormattingEnabled = True
        Me.cb_koption.Items.AddRange(New Object() {"Grid of Points", "Cross Validation", "Jackknife", "Calculate Residuals"})
        Me.cb_koption.Location = New System.Drawing.Point(95, 16)
        Me.cb_koption.Name = "cb_koption"
        Me.cb_koption.Size = New System.Drawing.Size(172, 21)
        Me.cb_koption.TabIndex = 1
        '
        'koption_box
        '
        Me.koption_box.Location = New System.Drawing.Point(0, 0)
        Me.koption_box.Name = "koption_box"
        Me.koption_box.Size = New System.Drawing.Size(20, 20)
        Me.koption_box.TabIndex = 2
        Me.koption_box.Visible = False
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(5, 43)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(65, 13)
        Me.Label58.TabIndex = 3
        Me.Label58.Text = "Kriging type"
        '
        'cb_ktype
        '
        Me.cb_ktype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_ktype.FormattingEnabled = True
        Me.cb_ktype.Items.AddRange(New Object() {"Stationary Simple Kriging", "Ordinary Kriging", "Non-Stationary Simple Kriging", "Kriging with External Drift", "Ordinary Kriging with External Drift", "Indicator Kriging"})
        Me.cb_ktype.Location = New System.Drawing.Point(95, 40)
        Me.cb_ktype.Name = "cb_ktype"
        Me.cb_ktype.Size = New System.Drawing.Size(201, 21)
        Me.cb_ktype.TabIndex = 4
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(5, 67)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(102, 13)
        Me.Label55.TabIndex = 5
        Me.Label55.Text = "Simple Kriging Mean"
        '
        'skmean_box
        '
        Me.skmean_box.Location = New System.Drawing.Point(112, 64)
        Me.skmean_box.Name = "skmean_box"
        Me.skmean_box.Size = New System.Drawing.Size(60, 20)
        Me.skmean_box.TabIndex = 6
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(5, 91)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(51, 13)
        Me.Label71.TabIndex = 7
        Me.Label71.Text = "Estimate"
        '
        'cb_itrend
        '
        Me.cb_itrend.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_itrend.FormattingEnabled = True
        Me.cb_itrend.Items.AddRange(New Object() {"Estimate Variable", "Estimate Trend"})
        Me.cb_itrend.Location = New System.Drawing.Point(95, 88)
        Me.cb_itrend.Name = "cb_itrend"
        Me.cb_itrend.Size = New System.Drawing.Size(172, 21)
        Me.cb_itrend.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 118)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Trimming min"
        '
        'tmin_box
        '
        Me.tmin_box.Location = New System.Drawing.Point(77, 112)
        Me.tmin_box.Name = "tmin_box"
        Me.tmin_box.Size = New System.Drawing.Size(64, 20)
        Me.tmin_box.TabIndex = 10
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(148, 118)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(20, 13)
        Me.Label34.TabIndex = 11
        Me.Label34.Text = "max"
        '
        'tmax_box
        '
        Me.tmax_box.Location = New System.Drawing.Point(177, 112)
        Me.tmax_box.Name = "tmax_box"
        Me.tmax_box.Size = New System.Drawing.Size(64, 20)
        Me.tmax_box.TabIndex = 12
        '
        'chkVar
        '
        Me.chkVar.AutoSize = True
        Me.chkVar.Location = New System.Drawing.Point(5, 134)
        Me.chkVar.Name = "chkVar"
        Me.chkVar.Size = New System.Drawing.Size(132, 17)
        Me.chkVar.TabIndex = 13
        Me.chkVar.Text = "Post-defined variance"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.ndmin_box)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.ndmax_box)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.noct_box)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.radius_box)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.radius1_box)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.radius2_box)
        Me.GroupBox3.Controls.Add(Me.Label27)
        Me.GroupBox3.Controls.Add(Me.sang1_box)
        Me.GroupBox3.Controls.Add(Me.sang2_box)
        Me.GroupBox3.Controls.Add(Me.sang3_box)
        Me.GroupBox3.Controls.Add(Me.Label46)
        Me.GroupBox3.Controls.Add(Me.Label47)
        Me.GroupBox3.Controls.Add(Me.nxdis_box)
        Me.GroupBox3.Controls.Add(Me.Label48)
        Me.GroupBox3.Controls.Add(Me.nydis_box)
        Me.GroupBox3.Controls.Add(Me.Label49)
        Me.GroupBox3.Controls.Add(Me.nzdis_box)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 571)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(301, 180)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.Text = "Search"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(5, 21)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(51, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Min data"
        '
        'ndmin_box
        '
        Me.ndmin_box.Location = New System.Drawing.Point(77, 15)
        Me.ndmin_box.Name = "ndmin_box"
        Me.ndmin_box.Size = New System.Drawing.Size(60, 20)
        Me.ndmin_box.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(148, 21)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(51, 13)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "Max data"
        '
        'ndmax_box
        '
        Me.ndmax_box.Location = New System.Drawing.Point(224, 15)
        Me.ndmax_box.Name = "ndmax_box"
        Me.ndmax_box.Size = New System.Drawing.Size(60, 20)
        Me.ndmax_box.TabIndex = 3
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(5, 45)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(76, 13)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "Max per octant"
        '
        'noct_box
        '
        Me.noct_box.Location = New System.Drawing.Point(77, 39)
        Me.noct_box.Name = "noct_box"
        Me.noct_box.Size = New System.Drawing.Size(60, 20)
        Me.noct_box.TabIndex = 5
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(5, 69)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(82, 13)
        Me.Label17.TabIndex = 6
        Me.Label17.Text = "Radius max hor."
        '
        'radius_box
        '
        Me.radius_box.Location = New System.Drawing.Point(95, 63)
        Me.radius_box.Name = "radius_box"
        Me.radius_box.Size = New System.Drawing.Size(60, 20)
        Me.radius_box.TabIndex = 7
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(163, 69)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(51, 13)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = "min hor."
        '
        'radius1_box
        '
        Me.radius1_box.Location = New System.Drawing.Point(224, 63)
        Me.radius1_box.Name = "radius1_box"
        Me.radius1_box.Size = New System.Drawing.Size(60, 20)
        Me.radius1_box.TabIndex = 9
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(5, 93)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(82, 13)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = "Radius vertical"
        '
        'radius2_box
        '
        Me.radius2_box.Location = New System.Drawing.Point(95, 87)
        Me.radius2_box.Name = "radius2_box"
        Me.radius2_box.Size = New System.Drawing.Size(60, 20)
        Me.radius2_box.TabIndex = 11
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(5, 117)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(71, 13)
        Me.Label27.TabIndex = 12
        Me.Label27.Text = "Search angles"
        '
        'sang1_box
        '
        Me.sang1_box.Location = New System.Drawing.Point(95, 111)
        Me.sang1_box.Name = "sang1_box"
        Me.sang1_box.Size = New System.Drawing.Size(60, 20)
        Me.sang1_box.TabIndex = 13
        '
        'sang2_box
        '
        Me.sang2_box.Location = New System.Drawing.Point(155, 111)
        Me.sang2_box.Name = "sang2_box"
        Me.sang2_box.Size = New System.Drawing.Size(60, 20)
        Me.sang2_box.TabIndex = 14
        '
        'sang3_box
        '
        Me.sang3_box.Location = New System.Drawing.Point(215, 111)
        Me.sang3_box.Name = "sang3_box"
        Me.sang3_box.Size = New System.Drawing.Size(60, 20)
        Me.sang3_box.TabIndex = 15
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(5, 150)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(108, 13)
        Me.Label46.TabIndex = 16
        Me.Label46.Text = "Block discretization"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(103, 150)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(12, 13)
        Me.Label47.TabIndex = 17
        Me.Label47.Text = "x"
        '
        'nxdis_box
        '
        Me.nxdis_box.Location = New System.Drawing.Point(114, 144)
        Me.nxdis_box.Name = "nxdis_box"
        Me.nxdis_box.Size = New System.Drawing.Size(40, 20)
        Me.nxdis_box.TabIndex = 18
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(163, 150)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(12, 13)
        Me.Label48.TabIndex = 19
        Me.Label48.Text = "y"
        '
        'nydis_box
        '
        Me.nydis_box.Location = New System.Drawing.Point(174, 144)
        Me.nydis_box.Name = "nydis_box"
        Me.nydis_box.Size = New System.Drawing.Size(40, 20)
        Me.nydis_box.TabIndex = 20
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(224, 150)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(12, 13)
        Me.Label49.TabIndex = 21
        Me.Label49.Text = "z"
        '
        'nzdis_box
        '
        Me.nzdis_box.Location = New System.Drawing.Point(234, 144)
        Me.nzdis_box.Name = "nzdis_box"
        Me.nzdis_box.Size = New System.Drawing.Size(40, 20)
        Me.nzdis_box.TabIndex = 22
        '
        'JackGroup
        '
        Me.JackGroup.Controls.Add(Me.Label3)
        Me.JackGroup.Controls.Add(Me.jackfl_box)
        Me.JackGroup.Controls.Add(Me.jackfl_but)
        Me.JackGroup.Controls.Add(Me.Label19)
        Me.JackGroup.Controls.Add(Me.ixlj_box)
        Me.JackGroup.Controls.Add(Me.Label22)
        Me.JackGroup.Controls.Add(Me.iylj_box)
        Me.JackGroup.Controls.Add(Me.Label36)
        Me.JackGroup.Controls.Add(Me.izlj_box)
        Me.JackGroup.Controls.Add(Me.Label37)
        Me.JackGroup.Controls.Add(Me.ivrlj_box)
        Me.JackGroup.Controls.Add(Me.Label56)
        Me.JackGroup.Controls.Add(Me.iextvj_box)
        Me.JackGroup.Location = New System.Drawing.Point(3, 755)
        Me.JackGroup.Name = "JackGroup"
        Me.JackGroup.Size = New System.Drawing.Size(301, 100)
        Me.JackGroup.TabIndex = 4
        Me.JackGroup.Text = "Jackknife"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Jackknife file"
        '
        'jackfl_box
        '
        Me.jackfl_box.Location = New System.Drawing.Point(77, 15)
        Me.jackfl_box.Name = "jackfl_box"
        Me.jackfl_box.Size = New System.Drawing.Size(189, 20)
        Me.jackfl_box.TabIndex = 1
        '
        'jackfl_but
        '
        Me.jackfl_but.Location = New System.Drawing.Point(270, 14)
        Me.jackfl_but.Name = "jackfl_but"
        Me.jackfl_but.Size = New System.Drawing.Size(28, 22)
        Me.jackfl_but.TabIndex = 2
        Me.jackfl_but.Text = "..."
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(5, 47)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(33, 13)
        Me.Label19.TabIndex = 3
        Me.Label19.Text = "X col"
        '
        'ixlj_box
        '
        Me.ixlj_box.Location = New System.Drawing.Point(50, 44)
        Me.ixlj_box.Name = "ixlj_box"
        Me.ixlj_box.Size = New System.Drawing.Size(50, 20)
        Me.ixlj_box.TabIndex = 4
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(103, 47)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(33, 13)
        Me.Label22.TabIndex = 5
        Me.Label22.Text = "Y col"
        '
        'iylj_box
        '
        Me.iylj_box.Location = New System.Drawing.Point(148, 44)
        Me.iylj_box.Name = "iylj_box"
        Me.iylj_box.Size = New System.Drawing.Size(50, 20)
        Me.iylj_box.TabIndex = 6
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(201, 47)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(33, 13)
        Me.Label36.TabIndex = 7
        Me.Label36.Text = "Z col"
        '
        'izlj_box
        '
        Me.izlj_box.Location = New System.Drawing.Point(246, 44)
        Me.izlj_box.Name = "izlj_box"
        Me.izlj_box.Size = New System.Drawing.Size(50, 20)
        Me.izlj_box.TabIndex = 8
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(5, 73)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(51, 13)
        Me.Label37.TabIndex = 9
        Me.Label37.Text = "Var. col"
        '
        'ivrlj_box
        '
        Me.ivrlj_box.Location = New System.Drawing.Point(50, 70)
        Me.ivrlj_box.Name = "ivrlj_box"
        Me.ivrlj_box.Size = New System.Drawing.Size(50, 20)
        Me.ivrlj_box.TabIndex = 10
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(103, 73)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(51, 13)
        Me.Label56.TabIndex = 11
        Me.Label56.Text = "Ext. col"
        '
        'iextvj_box
        '
        Me.iextvj_box.Location = New System.Drawing.Point(148, 70)
        Me.iextvj_box.Name = "iextvj_box"
        Me.iextvj_box.Size = New System.Drawing.Size(50, 20)
        Me.iextvj_box.TabIndex = 12
        '
        'SplitContainer6
        '
        Me.SplitContainer6.Panel1.Controls.Add(Me.GroupBox4)
        Me.SplitContainer6.Panel2.Controls.Add(Me.GroupBox8)
        Me.SplitContainer6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer6.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer6.Name = "SplitContainer6"
        Me.SplitContainer6.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainer6.Size = New System.Drawing.Size(376, 390)
        Me.SplitContainer6.SplitterDistance = 262
        Me.SplitContainer6.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label73)
        Me.GroupBox4.Controls.Add(Me.it_combo)
        Me.GroupBox4.Controls.Add(Me.it_box)
        Me.GroupBox4.Controls.Add(Me.Label74)
        Me.GroupBox4.Controls.Add(Me.tb_cc)
        Me.GroupBox4.Controls.Add(Me.Label72)
        Me.GroupBox4.Controls.Add(Me.tb_c0)
        Me.GroupBox4.Controls.Add(Me.Label78)
        Me.GroupBox4.Controls.Add(Me.tb_aa)
        Me.GroupBox4.Controls.Add(Me.Label79)
        Me.GroupBox4.Controls.Add(Me.tb_aa1)
        Me.GroupBox4.Controls.Add(Me.Label80)
        Me.GroupBox4.Controls.Add(Me.tb_aa2)
        Me.GroupBox4.Controls.Add(Me.Label103)
        Me.GroupBox4.Controls.Add(Me.Label75)
        Me.GroupBox4.Controls.Add(Me.tb_ang1)
        Me.GroupBox4.Controls.Add(Me.Label42)
        Me.GroupBox4.Controls.Add(Me.tb_ang2)
        Me.GroupBox4.Controls.Add(Me.Label43)
        Me.GroupBox4.Controls.Add(Me.tb_ang3)
        Me.GroupBox4.Controls.Add(Me.Label38)
        Me.GroupBox4.Controls.Add(Me.nst_box)
        Me.GroupBox4.Controls.Add(Me.Label52)
        Me.GroupBox4.Controls.Add(Me.Nnst_box)
        Me.GroupBox4.Controls.Add(Me.HScrollBar1)
        Me.GroupBox4.Controls.Add(Me.btn_EditVar)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(376, 262)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.Text = "Variogram Model"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(6, 19)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(169, 13)
        Me.Label73.TabIndex = 0
        Me.Label73.Text = "Type of Semivar. Model (it)"
        '
        'it_combo
        '
        Me.it_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.it_combo.FormattingEnabled = True
        Me.it_combo.Items.AddRange(New Object() {"Spherical", "Exponential", "Gaussian", "Power", "Hole Effect"})
        Me.it_combo.Location = New System.Drawing.Point(215, 16)
        Me.it_combo.Name = "it_combo"
        Me.it_combo.Size = New System.Drawing.Size(120, 21)
        Me.it_combo.TabIndex = 1
        '
        'it_box
        '
        Me.it_box.Location = New System.Drawing.Point(0, 0)
        Me.it_box.Name = "it_box"
        Me.it_box.Size = New System.Drawing.Size(20, 20)
        Me.it_box.TabIndex = 2
        Me.it_box.Visible = False
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(6, 43)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(157, 13)
        Me.Label74.TabIndex = 3
        Me.Label74.Text = "Variance Contribution (c)"
        '
        'tb_cc
        '
        Me.tb_cc.Location = New System.Drawing.Point(215, 40)
        Me.tb_cc.Name = "tb_cc"
        Me.tb_cc.Size = New System.Drawing.Size(70, 20)
        Me.tb_cc.TabIndex = 4
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(6, 67)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(126, 13)
        Me.Label72.TabIndex = 5
        Me.Label72.Text = "Nugget Constant (c0)"
        '
        'tb_c0
        '
        Me.tb_c0.Location = New System.Drawing.Point(215, 64)
        Me.tb_c0.Name = "tb_c0"
        Me.tb_c0.Size = New System.Drawing.Size(70, 20)
        Me.tb_c0.TabIndex = 6
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(6, 91)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(181, 13)
        Me.Label78.TabIndex = 7
        Me.Label78.Text = "Max.Horizontal(Range(a_hmax))"
        '
        'tb_aa
        '
        Me.tb_aa.Location = New System.Drawing.Point(215, 88)
        Me.tb_aa.Name = "tb_aa"
        Me.tb_aa.Size = New System.Drawing.Size(70, 20)
        Me.tb_aa.TabIndex = 8
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(6, 115)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(188, 13)
        Me.Label79.TabIndex = 9
        Me.Label79.Text = "Min. Horizontal Range (a_hmin)"
        '
        'tb_aa1
        '
        Me.tb_aa1.Location = New System.Drawing.Point(215, 112)
        Me.tb_aa1.Name = "tb_aa1"
        Me.tb_aa1.Size = New System.Drawing.Size(70, 20)
        Me.tb_aa1.TabIndex = 10
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(6, 139)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(144, 13)
        Me.Label80.TabIndex = 11
        Me.Label80.Text = "Vertical Range (a_vert)"
        '
        'tb_aa2
        '
        Me.tb_aa2.Location = New System.Drawing.Point(215, 136)
        Me.tb_aa2.Name = "tb_aa2"
        Me.tb_aa2.Size = New System.Drawing.Size(70, 20)
        Me.tb_aa2.TabIndex = 12
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(6, 166)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(39, 13)
        Me.Label103.TabIndex = 13
        Me.Label103.Text = "Angles"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(56, 166)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(45, 13)
        Me.Label75.TabIndex = 14
        Me.Label75.Text = "Azimuth"
        '
        'tb_ang1
        '
        Me.tb_ang1.DecimalPlaces = 1
        Me.tb_ang1.Location = New System.Drawing.Point(110, 160)
        Me.tb_ang1.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.tb_ang1.Minimum = New Decimal(New Integer() {360, 0, 0, -2147483648})
        Me.tb_ang1.Name = "tb_ang1"
        Me.tb_ang1.Size = New System.Drawing.Size(56, 20)
        Me.tb_ang1.TabIndex = 15
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(172, 166)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(20, 13)
        Me.Label42.TabIndex = 16
        Me.Label42.Text = "Dip"
        '
        'tb_ang2
        '
        Me.tb_ang2.DecimalPlaces = 1
        Me.tb_ang2.Location = New System.Drawing.Point(200, 160)
        Me.tb_ang2.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.tb_ang2.Minimum = New Decimal(New Integer() {360, 0, 0, -2147483648})
        Me.tb_ang2.Name = "tb_ang2"
        Me.tb_ang2.Size = New System.Drawing.Size(56, 20)
        Me.tb_ang2.TabIndex = 17
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(262, 166)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(39, 13)
        Me.Label43.TabIndex = 18
        Me.Label43.Text = "Plunge"
        '
        'tb_ang3
        '
        Me.tb_ang3.DecimalPlaces = 1
        Me.tb_ang3.Location = New System.Drawing.Point(310, 160)
        Me.tb_ang3.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.tb_ang3.Minimum = New Decimal(New Integer() {360, 0, 0, -2147483648})
        Me.tb_ang3.Name = "tb_ang3"
        Me.tb_ang3.Size = New System.Drawing.Size(56, 20)
        Me.tb_ang3.TabIndex = 19
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(6, 193)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(107, 13)
        Me.Label38.TabIndex = 20
        Me.Label38.Text = "Nested structures"
        '
        'nst_box
        '
        Me.nst_box.Location = New System.Drawing.Point(130, 187)
        Me.nst_box.Name = "nst_box"
        Me.nst_box.Size = New System.Drawing.Size(30, 20)
        Me.nst_box.TabIndex = 21
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(172, 193)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(57, 13)
        Me.Label52.TabIndex = 22
        Me.Label52.Text = "Structure"
        '
        'Nnst_box
        '
        Me.Nnst_box.Location = New System.Drawing.Point(240, 187)
        Me.Nnst_box.Name = "Nnst_box"
        Me.Nnst_box.ReadOnly = True
        Me.Nnst_box.Size = New System.Drawing.Size(30, 20)
        Me.Nnst_box.TabIndex = 23
        '
        'HScrollBar1
        '
        Me.HScrollBar1.LargeChange = 1
        Me.HScrollBar1.Location = New System.Drawing.Point(274, 189)
        Me.HScrollBar1.Maximum = 1
        Me.HScrollBar1.Minimum = 1
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(80, 17)
        Me.HScrollBar1.TabIndex = 24
        Me.HScrollBar1.Value = 1
        '
        'btn_EditVar
        '
        Me.btn_EditVar.Location = New System.Drawing.Point(6, 220)
        Me.btn_EditVar.Name = "btn_EditVar"
        Me.btn_EditVar.Size = New System.Drawing.Size(160, 23)
        Me.btn_EditVar.TabIndex = 25
        Me.btn_EditVar.Text = "Variogram Analysis..."
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.SplitContainer7)
        Me.GroupBox8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox8.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(376, 150)
        Me.GroupBox8.TabIndex = 0
        Me.GroupBox8.Text = "Anisotropy"
        '
        'SplitContainer7
        '
        Me.SplitContainer7.Panel1.Controls.Add(Me.Panel5)
        Me.SplitContainer7.Panel2.Controls.Add(Me.Label104)
        Me.SplitContainer7.Panel2.Controls.Add(Me.nUD_HA)
        Me.SplitContainer7.Panel2.Controls.Add(Me.Button4)
        Me.SplitContainer7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer7.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer7.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer7.Name = "SplitContainer7"
        Me.SplitContainer7.Size = New System.Drawing.Size(370, 131)
        Me.SplitContainer7.SplitterDistance = 200
        Me.SplitContainer7.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.piccanvas)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(200, 131)
        Me.Panel5.TabIndex = 0
        '
        'piccanvas
        '
        Me.piccanvas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.piccanvas.Location = New System.Drawing.Point(0, 0)
        Me.piccanvas.Name = "piccanvas"
        Me.piccanvas.Size = New System.Drawing.Size(200, 131)
        Me.piccanvas.TabIndex = 0
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(4, 7)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(132, 13)
        Me.Label104.TabIndex = 0
        Me.Label104.Text = "Horizontal anisotropy"
        '
        'nUD_HA
        '
        Me.nUD_HA.DecimalPlaces = 2
        Me.nUD_HA.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nUD_HA.Location = New System.Drawing.Point(6, 26)
        Me.nUD_HA.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nUD_HA.Minimum = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nUD_HA.Name = "nUD_HA"
        Me.nUD_HA.Size = New System.Drawing.Size(70, 20)
        Me.nUD_HA.TabIndex = 1
        Me.nUD_HA.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(6, 56)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(90, 23)
        Me.Button4.TabIndex = 2
        Me.Button4.Text = "Reset Axis"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.ListViewDrift)
        Me.GroupBox5.Controls.Add(Me.Label68)
        Me.GroupBox5.Controls.Add(Me.q2dfile_box)
        Me.GroupBox5.Controls.Add(Me.q2dfile_but)
        Me.GroupBox5.Controls.Add(Me.cb_q2d)
        Me.GroupBox5.Controls.Add(Me.Label69)
        Me.GroupBox5.Controls.Add(Me.ls2dfile_box)
        Me.GroupBox5.Controls.Add(Me.ls2dfile_but)
        Me.GroupBox5.Controls.Add(Me.cb_ls2d)
        Me.GroupBox5.Controls.Add(Me.Label70)
        Me.GroupBox5.Controls.Add(Me.p2dfile_box)
        Me.GroupBox5.Controls.Add(Me.Label10)
        Me.GroupBox5.Controls.Add(Me.q3dfile_box)
        Me.GroupBox5.Controls.Add(Me.q3dfile_but)
        Me.GroupBox5.Controls.Add(Me.cb_q3d)
        Me.GroupBox5.Controls.Add(Me.Label54)
        Me.GroupBox5.Controls.Add(Me.extfl_box)
        Me.GroupBox5.Controls.Add(Me.extfl_but)
        Me.GroupBox5.Controls.Add(Me.Label21)
        Me.GroupBox5.Controls.Add(Me.iextve_Box)
        Me.GroupBox5.Controls.Add(Me.idrif1_box)
        Me.GroupBox5.Controls.Add(Me.idrif2_box)
        Me.GroupBox5.Controls.Add(Me.idrif3_box)
        Me.GroupBox5.Controls.Add(Me.idrif4_box)
        Me.GroupBox5.Controls.Add(Me.idrif5_box)
        Me.GroupBox5.Controls.Add(Me.idrif6_box)
        Me.GroupBox5.Controls.Add(Me.idrif7_box)
        Me.GroupBox5.Controls.Add(Me.idrif8_box)
        Me.GroupBox5.Controls.Add(Me.idrif9_box)
        Me.GroupBox5.Controls.Add(Me.idrif10_box)
        Me.GroupBox5.Controls.Add(Me.idrif11_box)
        Me.GroupBox5.Controls.Add(Me.idrif12_box)
        Me.GroupBox5.Controls.Add(Me.idrif13_box)
        Me.GroupBox5.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(301, 420)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.Text = "Drift"
        '
        'ListViewDrift
        '
        Me.ListViewDrift.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.ListViewDrift.CheckBoxes = True
        Me.ListViewDrift.HideSelection = False
        Me.ListViewDrift.Location = New System.Drawing.Point(5, 18)
        Me.ListViewDrift.Name = "ListViewDrift"
        Me.ListViewDrift.Size = New System.Drawing.Size(151, 252)
        Me.ListViewDrift.TabIndex = 0
        Me.ListViewDrift.UseCompatibleStateImageBehavior = False
        Me.ListViewDrift.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Name = "ColumnHeader1"
        Me.ColumnHeader1.Text = "Drift Selection"
        Me.ColumnHeader1.Width = 169
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(186, 21)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(95, 13)
        Me.Label68.TabIndex = 1
        Me.Label68.Text = "Well drift file"
        '
        'q2dfile_box
        '
        Me.q2dfile_box.Location = New System.Drawing.Point(186, 36)
        Me.q2dfile_box.Name = "q2dfile_box"
        Me.q2dfile_box.Size = New System.Drawing.Size(86, 20)
        Me.q2dfile_box.TabIndex = 2
        '
        'q2dfile_but
        '
        Me.q2dfile_but.Location = New System.Drawing.Point(274, 35)
        Me.q2dfile_but.Name = "q2dfile_but"
        Me.q2dfile_but.Size = New System.Drawing.Size(28, 22)
        Me.q2dfile_but.TabIndex = 3
        Me.q2dfile_but.Text = "..."
        '
        'cb_q2d
        '
        Me.cb_q2d.AutoSize = True
        Me.cb_q2d.Location = New System.Drawing.Point(186, 60)
        Me.cb_q2d.Name = "cb_q2d"
        Me.cb_q2d.Size = New System.Drawing.Size(73, 17)
        Me.cb_q2d.TabIndex = 4
        Me.cb_q2d.Text = "Q2D (-1)"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(186, 83)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(95, 13)
        Me.Label69.TabIndex = 5
        Me.Label69.Text = "Line drift file"
        '
        'ls2dfile_box
        '
        Me.ls2dfile_box.Location = New System.Drawing.Point(186, 98)
        Me.ls2dfile_box.Name = "ls2dfile_box"
        Me.ls2dfile_box.Size = New System.Drawing.Size(86, 20)
        Me.ls2dfile_box.TabIndex = 6
        '
        'ls2dfile_but
        '
        Me.ls2dfile_but.Location = New System.Drawing.Point(274, 97)
        Me.ls2dfile_but.Name = "ls2dfile_but"
        Me.ls2dfile_but.Size = New System.Drawing.Size(28, 22)
        Me.ls2dfile_but.TabIndex = 7
        Me.ls2dfile_but.Text = "..."
        '
        'cb_ls2d
        '
        Me.cb_ls2d.AutoSize = True
        Me.cb_ls2d.Location = New System.Drawing.Point(186, 122)
        Me.cb_ls2d.Name = "cb_ls2d"
        Me.cb_ls2d.Size = New System.Drawing.Size(79, 17)
        Me.cb_ls2d.TabIndex = 8
        Me.cb_ls2d.Text = "LS2D (-1)"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(186, 145)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(95, 13)
        Me.Label70.TabIndex = 9
        Me.Label70.Text = "Pond drift file"
        '
        'p2dfile_box
        '
        Me.p2dfile_box.Location = New System.Drawing.Point(186, 160)
        Me.p2dfile_box.Name = "p2dfile_box"
        Me.p2dfile_box.Size = New System.Drawing.Size(112, 20)
        Me.p2dfile_box.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(186, 187)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(119, 13)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Irregular pond file"
        '
        'q3dfile_box
        '
        Me.q3dfile_box.Location = New System.Drawing.Point(186, 202)
        Me.q3dfile_box.Name = "q3dfile_box"
        Me.q3dfile_box.Size = New System.Drawing.Size(86, 20)
        Me.q3dfile_box.TabIndex = 12
        '
        'q3dfile_but
        '
        Me.q3dfile_but.Location = New System.Drawing.Point(274, 201)
        Me.q3dfile_but.Name = "q3dfile_but"
        Me.q3dfile_but.Size = New System.Drawing.Size(28, 22)
        Me.q3dfile_but.TabIndex = 13
        Me.q3dfile_but.Text = "..."
        '
        'cb_q3d
        '
        Me.cb_q3d.AutoSize = True
        Me.cb_q3d.Location = New System.Drawing.Point(186, 226)
        Me.cb_q3d.Name = "cb_q3d"
        Me.cb_q3d.Size = New System.Drawing.Size(48, 17)
        Me.cb_q3d.TabIndex = 14
        Me.cb_q3d.Text = "(-1)"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(5, 279)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(102, 13)
        Me.Label54.TabIndex = 15
        Me.Label54.Text = "External drift file"
        '
        'extfl_box
        '
        Me.extfl_box.Location = New System.Drawing.Point(95, 273)
        Me.extfl_box.Name = "extfl_box"
        Me.extfl_box.Size = New System.Drawing.Size(172, 20)
        Me.extfl_box.TabIndex = 16
        '
        'extfl_but
        '
        Me.extfl_but.Location = New System.Drawing.Point(270, 272)
        Me.extfl_but.Name = "extfl_but"
        Me.extfl_but.Size = New System.Drawing.Size(28, 22)
        Me.extfl_but.TabIndex = 17
        Me.extfl_but.Text = "..."
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(5, 303)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(102, 13)
        Me.Label21.TabIndex = 18
        Me.Label21.Text = "Ext. drift variable"
        '
        'iextve_Box
        '
        Me.iextve_Box.Location = New System.Drawing.Point(95, 297)
        Me.iextve_Box.Name = "iextve_Box"
        Me.iextve_Box.Size = New System.Drawing.Size(50, 20)
        Me.iextve_Box.TabIndex = 19
        '
        'idrif1_box
        '
        Me.idrif1_box.Location = New System.Drawing.Point(0, 0)
        Me.idrif1_box.Name = "idrif1_box"
        Me.idrif1_box.Size = New System.Drawing.Size(20, 20)
        Me.idrif1_box.TabIndex = 20
        Me.idrif1_box.Visible = False
        '
        'idrif2_box
        '
        Me.idrif2_box.Location = New System.Drawing.Point(0, 0)
        Me.idrif2_box.Name = "idrif2_box"
        Me.idrif2_box.Size = New System.Drawing.Size(20, 20)
        Me.idrif2_box.TabIndex = 21
        Me.idrif2_box.Visible = False
        '
        'idrif3_box
        '
        Me.idrif3_box.Location = New System.Drawing.Point(0, 0)
        Me.idrif3_box.Name = "idrif3_box"
        Me.idrif3_box.Size = New System.Drawing.Size(20, 20)
        Me.idrif3_box.TabIndex = 22
        Me.idrif3_box.Visible = False
        '
        'idrif4_box
        '
        Me.idrif4_box.Location = New System.Drawing.Point(0, 0)
        Me.idrif4_box.Name = "idrif4_box"
        Me.idrif4_box.Size = New System.Drawing.Size(20, 20)
        Me.idrif4_box.TabIndex = 23
        Me.idrif4_box.Visible = False
        '
        'idrif5_box
        '
        Me.idrif5_box.Location = New System.Drawing.Point(0, 0)
        Me.idrif5_box.Name = "idrif5_box"
        Me.idrif5_box.Size = New System.Drawing.Size(20, 20)
        Me.idrif5_box.TabIndex = 24
        Me.idrif5_box.Visible = False
        '
        'idrif6_box
        '
        Me.idrif6_box.Location = New System.Drawing.Point(0, 0)
        Me.idrif6_box.Name = "idrif6_box"
        Me.idrif6_box.Size = New System.Drawing.Size(20, 20)
        Me.idrif6_box.TabIndex = 25
        Me.idrif6_box.Visible = False
        '
        'idrif7_box
        '
        Me.idrif7_box.Location = New System.Drawing.Point(0, 0)
        Me.idrif7_box.Name = "idrif7_box"
        Me.idrif7_box.Size = New System.Drawing.Size(20, 20)
        Me.idrif7_box.TabIndex = 26
        Me.idrif7_box.Visible = False
        '
        'idrif8_box
        '
        Me.idrif8_box.Location = New System.Drawing.Point(0, 0)
        Me.idrif8_box.Name = "idrif8_box"
        Me.idrif8_box.Size = New System.Drawing.Size(20, 20)
        Me.idrif8_box.TabIndex = 27
        Me.idrif8_box.Visible = False
        '
        'idrif9_box
        '
        Me.idrif9_box.Location = New System.Drawing.Point(0, 0)
        Me.idrif9_box.Name = "idrif9_box"
        Me.idrif9_box.Size = New System.Drawing.Size(20, 20)
        Me.idrif9_box.TabIndex = 28
        Me.idrif9_box.Visible = False
        '
        'idrif10_box
        '
        Me.idrif10_box.Location = New System.Drawing.Point(0, 0)
        Me.idrif10_box.Name = "idrif10_box"
        Me.idrif10_box.Size = New System.Drawing.Size(20, 20)
        Me.idrif10_box.TabIndex = 29
        Me.idrif10_box.Visible = False
        '
        'idrif11_box
        '
        Me.idrif11_box.Location = New System.Drawing.Point(0, 0)
        Me.idrif11_box.Name = "idrif11_box"
        Me.idrif11_box.Size = New System.Drawing.Size(20, 20)
        Me.idrif11_box.TabIndex = 30
        Me.idrif11_box.Visible = False
        '
        'idrif12_box
        '
        Me.idrif12_box.Location = New System.Drawing.Point(0, 0)
        Me.idrif12_box.Name = "idrif12_box"
        Me.idrif12_box.Size = New System.Drawing.Size(20, 20)
        Me.idrif12_box.TabIndex = 31
        Me.idrif12_box.Visible = False
        '
        'idrif13_box
        '
        Me.idrif13_box.Location = New System.Drawing.Point(0, 0)
        Me.idrif13_box.Name = "idrif13_box"
        Me.idrif13_box.Size = New System.Drawing.Size(20, 20)
        Me.idrif13_box.TabIndex = 32
        Me.idrif13_box.Visible = False
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.cb_addWell)
        Me.GroupBox10.Controls.Add(Me.Label115)
        Me.GroupBox10.Controls.Add(Me.tb_trans)
        Me.GroupBox10.Controls.Add(Me.Label116)
        Me.GroupBox10.Controls.Add(Me.tb_storage)
        Me.GroupBox10.Controls.Add(Me.Label126)
        Me.GroupBox10.Controls.Add(Me.tb_Time)
        Me.GroupBox10.Location = New System.Drawing.Point(3, 427)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(301, 96)
        Me.GroupBox10.TabIndex = 1
        Me.GroupBox10.Text = "ADD Wells (Theis)"
        '
        'cb_addWell
        '
        Me.cb_addWell.AutoSize = True
        Me.cb_addWell.Location = New System.Drawing.Point(5, 18)
        Me.cb_addWell.Name = "cb_addWell"
        Me.cb_addWell.Size = New System.Drawing.Size(89, 17)
        Me.cb_addWell.TabIndex = 0
        Me.cb_addWell.Text = "Use ADD wells"
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(5, 45)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(76, 13)
        Me.Label115.TabIndex = 1
        Me.Label115.Text = "Transmissivity"
        '
        'tb_trans
        '
        Me.tb_trans.Location = New System.Drawing.Point(86, 39)
        Me.tb_trans.Name = "tb_trans"
        Me.tb_trans.Size = New System.Drawing.Size(60, 20)
        Me.tb_trans.TabIndex = 2
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(155, 45)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(45, 13)
        Me.Label116.TabIndex = 3
        Me.Label116.Text = "Storage"
        '
        'tb_storage
        '
        Me.tb_storage.Location = New System.Drawing.Point(215, 39)
        Me.tb_storage.Name = "tb_storage"
        Me.tb_storage.Size = New System.Drawing.Size(60, 20)
        Me.tb_storage.TabIndex = 4
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.Location = New System.Drawing.Point(5, 69)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(65, 13)
        Me.Label126.TabIndex = 5
        Me.Label126.Text = "Pumping time"
        '
        'tb_Time
        '
        Me.tb_Time.Location = New System.Drawing.Point(86, 63)
        Me.tb_Time.Name = "tb_Time"
        Me.tb_Time.Size = New System.Drawing.Size(60, 20)
        Me.tb_Time.TabIndex = 6
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Label119)
        Me.GroupBox11.Controls.Add(Me.CB_boundary1)
        Me.GroupBox11.Controls.Add(Me.Label120)
        Me.GroupBox11.Controls.Add(Me.tb_lX1_S)
        Me.GroupBox11.Controls.Add(Me.tb_lY1_S)
        Me.GroupBox11.Controls.Add(Me.Label121)
        Me.GroupBox11.Controls.Add(Me.tb_lX1_e)
        Me.GroupBox11.Controls.Add(Me.tb_lY1_E)
        Me.GroupBox11.Controls.Add(Me.btn_getline1)
        Me.GroupBox11.Location = New System.Drawing.Point(3, 527)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(301, 100)
        Me.GroupBox11.TabIndex = 2
        Me.GroupBox11.Text = "Boundary Line 1"
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Location = New System.Drawing.Point(5, 19)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(26, 13)
        Me.Label119.TabIndex = 0
        Me.Label119.Text = "Type"
        '
        'CB_boundary1
        '
        Me.CB_boundary1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_boundary1.FormattingEnabled = True
        Me.CB_boundary1.Items.AddRange(New Object() {"None", "Impermeable", "Recharge"})
        Me.CB_boundary1.Location = New System.Drawing.Point(52, 16)
        Me.CB_boundary1.Name = "CB_boundary1"
        Me.CB_boundary1.Size = New System.Drawing.Size(112, 21)
        Me.CB_boundary1.TabIndex = 1
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Location = New System.Drawing.Point(5, 47)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(55, 13)
        Me.Label120.TabIndex = 2
        Me.Label120.Text = "Start X, Y"
        '
        'tb_lX1_S
        '
        Me.tb_lX1_S.Location = New System.Drawing.Point(69, 41)
        Me.tb_lX1_S.Name = "tb_lX1_S"
        Me.tb_lX1_S.Size = New System.Drawing.Size(77, 20)
        Me.tb_lX1_S.TabIndex = 3
        '
        'tb_lY1_S
        '
        Me.tb_lY1_S.Location = New System.Drawing.Point(151, 41)
        Me.tb_lY1_S.Name = "tb_lY1_S"
        Me.tb_lY1_S.Size = New System.Drawing.Size(77, 20)
        Me.tb_lY1_S.TabIndex = 4
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(5, 71)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(51, 13)
        Me.Label121.TabIndex = 5
        Me.Label121.Text = "End X, Y"
        '
        'tb_lX1_e
        '
        Me.tb_lX1_e.Location = New System.Drawing.Point(69, 65)
        Me.tb_lX1_e.Name = "tb_lX1_e"
        Me.tb_lX1_e.Size = New System.Drawing.Size(77, 20)
        Me.tb_lX1_e.TabIndex = 6
        '
        'tb_lY1_E
        '
        Me.tb_lY1_E.Location = New System.Drawing.Point(151, 65)
        Me.tb_lY1_E.Name = "tb_lY1_E"
        Me.tb_lY1_E.Size = New System.Drawing.Size(77, 20)
        Me.tb_lY1_E.TabIndex = 7
        '
        'btn_getline1
        '
        Me.btn_getline1.Location = New System.Drawing.Point(234, 40)
        Me.btn_getline1.Name = "btn_getline1"
        Me.btn_getline1.Size = New System.Drawing.Size(60, 48)
        Me.btn_getline1.TabIndex = 8
        Me.btn_getline1.Text = "Get from map"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.Label123)
        Me.GroupBox12.Controls.Add(Me.CB_boundary2)
        Me.GroupBox12.Controls.Add(Me.Label114)
        Me.GroupBox12.Controls.Add(Me.tb_lX2_S)
        Me.GroupBox12.Controls.Add(Me.tb_lY2_S)
        Me.GroupBox12.Controls.Add(Me.Label117)
        Me.GroupBox12.Controls.Add(Me.tb_lX2_E)
        Me.GroupBox12.Controls.Add(Me.tb_lY2_E)
        Me.GroupBox12.Controls.Add(Me.btn_getline2)
        Me.GroupBox12.Location = New System.Drawing.Point(3, 631)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(301, 100)
        Me.GroupBox12.TabIndex = 3
        Me.GroupBox12.Text = "Boundary Line 2"
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(5, 19)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(26, 13)
        Me.Label123.TabIndex = 0
        Me.Label123.Text = "Type"
        '
        'CB_boundary2
        '
        Me.CB_boundary2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_boundary2.FormattingEnabled = True
        Me.CB_boundary2.Items.AddRange(New Object() {"None", "Impermeable", "Recharge"})
        Me.CB_boundary2.Location = New System.Drawing.Point(52, 16)
        Me.CB_boundary2.Name = "CB_boundary2"
        Me.CB_boundary2.Size = New System.Drawing.Size(112, 21)
        Me.CB_boundary2.TabIndex = 1
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(5, 47)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(55, 13)
        Me.Label114.TabIndex = 2
        Me.Label114.Text = "Start X, Y"
        '
        'tb_lX2_S
        '
        Me.tb_lX2_S.Location = New System.Drawing.Point(69, 41)
        Me.tb_lX2_S.Name = "tb_lX2_S"
        Me.tb_lX2_S.Size = New System.Drawing.Size(77, 20)
        Me.tb_lX2_S.TabIndex = 3
        '
        'tb_lY2_S
        '
        Me.tb_lY2_S.Location = New System.Drawing.Point(151, 41)
        Me.tb_lY2_S.Name = "tb_lY2_S"
        Me.tb_lY2_S.Size = New System.Drawing.Size(77, 20)
        Me.tb_lY2_S.TabIndex = 4
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(5, 71)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(51, 13)
        Me.Label117.TabIndex = 5
        Me.Label117.Text = "End X, Y"
        '
        'tb_lX2_E
        '
        Me.tb_lX2_E.Location = New System.Drawing.Point(69, 65)
        Me.tb_lX2_E.Name = "tb_lX2_E"
        Me.tb_lX2_E.Size = New System.Drawing.Size(77, 20)
        Me.tb_lX2_E.TabIndex = 6
        '
        'tb_lY2_E
        '
        Me.tb_lY2_E.Location = New System.Drawing.Point(151, 65)
        Me.tb_lY2_E.Name = "tb_lY2_E"
        Me.tb_lY2_E.Size = New System.Drawing.Size(77, 20)
        Me.tb_lY2_E.TabIndex = 7
        '
        'btn_getline2
        '
        Me.btn_getline2.Location = New System.Drawing.Point(234, 40)
        Me.btn_getline2.Name = "btn_getline2"
        Me.btn_getline2.Size = New System.Drawing.Size(60, 48)
        Me.btn_getline2.TabIndex = 8
        Me.btn_getline2.Text = "Get from map"
        '
        'cb_add2Map
        '
        Me.cb_add2Map.AutoSize = True
        Me.cb_add2Map.Location = New System.Drawing.Point(9, 12)
        Me.cb_add2Map.Name = "cb_add2Map"
        Me.cb_add2Map.Size = New System.Drawing.Size(138, 17)
        Me.cb_add2Map.TabIndex = 0
        Me.cb_add2Map.Text = "Add results to the map"
        '
        'cb_overwrite
        '
        Me.cb_overwrite.AutoSize = True
        Me.cb_overwrite.Location = New System.Drawing.Point(9, 38)
        Me.cb_overwrite.Name = "cb_overwrite"
        Me.cb_overwrite.Size = New System.Drawing.Size(228, 17)
        Me.cb_overwrite.TabIndex = 1
        Me.cb_overwrite.Text = "Overwrite existing files without asking"
        '
        'cb_createXML
        '
        Me.cb_createXML.AutoSize = True
        Me.cb_createXML.Location = New System.Drawing.Point(9, 64)
        Me.cb_createXML.Name = "cb_createXML"
        Me.cb_createXML.Size = New System.Drawing.Size(249, 17)
        Me.cb_createXML.TabIndex = 2
        Me.cb_createXML.Text = "Create XML files (.xasc/.xshp) with results"
        '
        'cb_refresh
        '
        Me.cb_refresh.AutoSize = True
        Me.cb_refresh.Location = New System.Drawing.Point(9, 90)
        Me.cb_refresh.Name = "cb_refresh"
        Me.cb_refresh.Size = New System.Drawing.Size(255, 17)
        Me.cb_refresh.TabIndex = 3
        Me.cb_refresh.Text = "Refresh the form from the selected map layer"
        '
        'cb_srf
        '
        Me.cb_srf.AutoSize = True
        Me.cb_srf.Location = New System.Drawing.Point(9, 116)
        Me.cb_srf.Name = "cb_srf"
        Me.cb_srf.Size = New System.Drawing.Size(181, 17)
        Me.cb_srf.TabIndex = 4
        Me.cb_srf.Text = "Also write Surfer grids (.grd)"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label94)
        Me.GroupBox6.Controls.Add(Me.cb_partloc_type)
        Me.GroupBox6.Controls.Add(Me.Label81)
        Me.GroupBox6.Controls.Add(Me.track_type)
        Me.GroupBox6.Controls.Add(Me.iback_box)
        Me.GroupBox6.Controls.Add(Me.Label84)
        Me.GroupBox6.Controls.Add(Me.cb_shapetype)
        Me.GroupBox6.Controls.Add(Me.PM_PT_opt)
        Me.GroupBox6.Controls.Add(Me.PM_customP)
        Me.GroupBox6.Controls.Add(Me.Label25)
        Me.GroupBox6.Controls.Add(Me.ptrack_out_box)
        Me.GroupBox6.Controls.Add(Me.ptrack_out_but)
        Me.GroupBox6.Controls.Add(Me.Label26)
        Me.GroupBox6.Controls.Add(Me.nout_box)
        Me.GroupBox6.Controls.Add(Me.Label28)
        Me.GroupBox6.Controls.Add(Me.stepsize_box)
        Me.GroupBox6.Controls.Add(Me.Label64)
        Me.GroupBox6.Controls.Add(Me.nptp_box)
        Me.GroupBox6.Controls.Add(Me.Label65)
        Me.GroupBox6.Controls.Add(Me.transmis_box)
        Me.GroupBox6.Controls.Add(Me.Label66)
        Me.GroupBox6.Controls.Add(Me.porosity_box)
        Me.GroupBox6.Controls.Add(Me.Label39)
        Me.GroupBox6.Controls.Add(Me.Roerr_box)
        Me.GroupBox6.Controls.Add(Me.Label59)
        Me.GroupBox6.Controls.Add(Me.Tiny_box)
        Me.GroupBox6.Controls.Add(Me.Label61)
        Me.GroupBox6.Controls.Add(Me.Safety_box)
        Me.GroupBox6.Controls.Add(Me.Label63)
        Me.GroupBox6.Controls.Add(Me.eps_box)
        Me.GroupBox6.Controls.Add(Me.Label77)
        Me.GroupBox6.Controls.Add(Me.vsmall_box)
        Me.GroupBox6.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(301, 560)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.Text = "Particle Tracking"
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(5, 19)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(82, 13)
        Me.Label94.TabIndex = 0
        Me.Label94.Text = "Start locations"
        '
        'cb_partloc_type
        '
        Me.cb_partloc_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_partloc_type.FormattingEnabled = True
        Me.cb_partloc_type.Items.AddRange(New Object() {"From file", "Around wells", "Custom (draw on map)...", "Regular grid"})
        Me.cb_partloc_type.Location = New System.Drawing.Point(95, 16)
        Me.cb_partloc_type.Name = "cb_partloc_type"
        Me.cb_partloc_type.Size = New System.Drawing.Size(172, 21)
        Me.cb_partloc_type.TabIndex = 1
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(5, 43)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(57, 13)
        Me.Label81.TabIndex = 2
        Me.Label81.Text = "Direction"
        '
        'track_type
        '
        Me.track_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.track_type.FormattingEnabled = True
        Me.track_type.Items.AddRange(New Object() {"Forward", "Backward"})
        Me.track_type.Location = New System.Drawing.Point(95, 40)
        Me.track_type.Name = "track_type"
        Me.track_type.Size = New System.Drawing.Size(86, 21)
        Me.track_type.TabIndex = 3
        '
        'iback_box
        '
        Me.iback_box.Location = New System.Drawing.Point(0, 0)
        Me.iback_box.Name = "iback_box"
        Me.iback_box.Size = New System.Drawing.Size(20, 20)
        Me.iback_box.TabIndex = 4
        Me.iback_box.Visible = False
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(5, 67)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(65, 13)
        Me.Label84.TabIndex = 5
        Me.Label84.Text = "Track shapes"
        '
        'cb_shapetype
        '
        Me.cb_shapetype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_shapetype.FormattingEnabled = True
        Me.cb_shapetype.Items.AddRange(New Object() {"Polyline", "Points"})
        Me.cb_shapetype.Location = New System.Drawing.Point(95, 64)
        Me.cb_shapetype.Name = "cb_shapetype"
        Me.cb_shapetype.Size = New System.Drawing.Size(86, 21)
        Me.cb_shapetype.TabIndex = 6
        '
        'PM_PT_opt
        '
        Me.PM_PT_opt.Controls.Add(Me.ManagedPanel1)
        Me.PM_PT_opt.Controls.Add(Me.ManagedPanel2)
        Me.PM_PT_opt.Location = New System.Drawing.Point(3, 88)
        Me.PM_PT_opt.Name = "PM_PT_opt"
        Me.PM_PT_opt.Size = New System.Drawing.Size(296, 76)
        Me.PM_PT_opt.TabIndex = 7
        '
        'ManagedPanel1
        '
        Me.ManagedPanel1.Controls.Add(Me.cb_generateshapes)
        Me.ManagedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ManagedPanel1.Name = "ManagedPanel1"
        Me.ManagedPanel1.Size = New System.Drawing.Size(344, 76)
        Me.ManagedPanel1.TabIndex = 0
        '
        'ManagedPanel2
        '
        Me.ManagedPanel2.Controls.Add(Me.Label82)
        Me.ManagedPanel2.Controls.Add(Me.startlocfl_box)
        Me.ManagedPanel2.Controls.Add(Me.btn_startlocfl)
        Me.ManagedPanel2.Controls.Add(Me.Label88)
        Me.ManagedPanel2.Controls.Add(Me.cb_xloc)
        Me.ManagedPanel2.Controls.Add(Me.Label89)
        Me.ManagedPanel2.Controls.Add(Me.cb_yloc)
        Me.ManagedPanel2.Location = New System.Drawing.Point(0, 0)
        Me.ManagedPanel2.Name = "ManagedPanel2"
        Me.ManagedPanel2.Size = New System.Drawing.Size(344, 76)
        Me.ManagedPanel2.TabIndex = 1
        '
        'cb_generateshapes
        '
        Me.cb_generateshapes.AutoSize = True
        Me.cb_generateshapes.Checked = True
        Me.cb_generateshapes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_generateshapes.Location = New System.Drawing.Point(3, 4)
        Me.cb_generateshapes.Name = "cb_generateshapes"
        Me.cb_generateshapes.Size = New System.Drawing.Size(132, 17)
        Me.cb_generateshapes.TabIndex = 0
        Me.cb_generateshapes.Text = "Generate track shapes"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(3, 5)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(102, 13)
        Me.Label82.TabIndex = 0
        Me.Label82.Text = "Start location file"
        '
        'startlocfl_box
        '
        Me.startlocfl_box.FormattingEnabled = True
        Me.startlocfl_box.Location = New System.Drawing.Point(92, 2)
        Me.startlocfl_box.Name = "startlocfl_box"
        Me.startlocfl_box.Size = New System.Drawing.Size(172, 21)
        Me.startlocfl_box.TabIndex = 1
        '
        'btn_startlocfl
        '
        Me.btn_startlocfl.Location = New System.Drawing.Point(267, 1)
        Me.btn_startlocfl.Name = "btn_startlocfl"
        Me.btn_startlocfl.Size = New System.Drawing.Size(28, 22)
        Me.btn_startlocfl.TabIndex = 2
        Me.btn_startlocfl.Text = "..."
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(3, 29)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(51, 13)
        Me.Label88.TabIndex = 3
        Me.Label88.Text = "X column"
        '
        'cb_xloc
        '
        Me.cb_xloc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_xloc.FormattingEnabled = True
        Me.cb_xloc.Location = New System.Drawing.Point(92, 26)
        Me.cb_xloc.Name = "cb_xloc"
        Me.cb_xloc.Size = New System.Drawing.Size(103, 21)
        Me.cb_xloc.TabIndex = 4
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(3, 53)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(51, 13)
        Me.Label89.TabIndex = 5
        Me.Label89.Text = "Y column"
        '
        'cb_yloc
        '
        Me.cb_yloc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_yloc.FormattingEnabled = True
        Me.cb_yloc.Location = New System.Drawing.Point(92, 50)
        Me.cb_yloc.Name = "cb_yloc"
        Me.cb_yloc.Size = New System.Drawing.Size(103, 21)
        Me.cb_yloc.TabIndex = 6
        '
        'PM_customP
        '
        Me.PM_customP.Controls.Add(Me.pnl_customgrid)
        Me.PM_customP.Controls.Add(Me.pnl_customWells)
        Me.PM_customP.Location = New System.Drawing.Point(3, 166)
        Me.PM_customP.Name = "PM_customP"
        Me.PM_customP.Size = New System.Drawing.Size(296, 128)
        Me.PM_customP.TabIndex = 8
        '
        'pnl_customgrid
        '
        Me.pnl_customgrid.Controls.Add(Me.Label95)
        Me.pnl_customgrid.Controls.Add(Me.tb_rxmn)
        Me.pnl_customgrid.Controls.Add(Me.Label96)
        Me.pnl_customgrid.Controls.Add(Me.tb_rxmx)
        Me.pnl_customgrid.Controls.Add(Me.Label97)
        Me.pnl_customgrid.Controls.Add(Me.tb_rymn)
        Me.pnl_customgrid.Controls.Add(Me.Label98)
        Me.pnl_customgrid.Controls.Add(Me.tb_rymx)
        Me.pnl_customgrid.Controls.Add(Me.Label99)
        Me.pnl_customgrid.Controls.Add(Me.tb_dr)
        Me.pnl_customgrid.Controls.Add(Me.Label100)
        Me.pnl_customgrid.Controls.Add(Me.tb_totPart)
        Me.pnl_customgrid.Controls.Add(Me.btn_resetgrid)
        Me.pnl_customgrid.Controls.Add(Me.Label125)
        Me.pnl_customgrid.Controls.Add(Me.cb_clip)
        Me.pnl_customgrid.Location = New System.Drawing.Point(0, 0)
        Me.pnl_customgrid.Name = "pnl_customgrid"
        Me.pnl_customgrid.Size = New System.Drawing.Size(344, 128)
        Me.pnl_customgrid.TabIndex = 0
        '
        'pnl_customWells
        '
        Me.pnl_customWells.Controls.Add(Me.Label92)
        Me.pnl_customWells.Controls.Add(Me.tb_nparticles)
        Me.pnl_customWells.Controls.Add(Me.Label93)
        Me.pnl_customWells.Controls.Add(Me.tb_xprad)
        Me.pnl_customWells.Controls.Add(Me.Label60)
        Me.pnl_customWells.Controls.Add(Me.tb_nrads)
        Me.pnl_customWells.Controls.Add(Me.PictureBox1)
        Me.pnl_customWells.Location = New System.Drawing.Point(0, 0)
        Me.pnl_customWells.Name = "pnl_customWells"
        Me.pnl_customWells.Size = New System.Drawing.Size(344, 128)
        Me.pnl_customWells.TabIndex = 1
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(3, 5)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(33, 13)
        Me.Label95.TabIndex = 0
        Me.Label95.Text = "X min"
        '
        'tb_rxmn
        '
        Me.tb_rxmn.Location = New System.Drawing.Point(43, 2)
        Me.tb_rxmn.Name = "tb_rxmn"
        Me.tb_rxmn.Size = New System.Drawing.Size(69, 20)
        Me.tb_rxmn.TabIndex = 1
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(146, 5)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(33, 13)
        Me.Label96.TabIndex = 2
        Me.Label96.Text = "X max"
        '
        'tb_rxmx
        '
        Me.tb_rxmx.Location = New System.Drawing.Point(189, 2)
        Me.tb_rxmx.Name = "tb_rxmx"
        Me.tb_rxmx.Size = New System.Drawing.Size(69, 20)
        Me.tb_rxmx.TabIndex = 3
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(3, 29)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(33, 13)
        Me.Label97.TabIndex = 4
        Me.Label97.Text = "Y min"
        '
        'tb_rymn
        '
        Me.tb_rymn.Location = New System.Drawing.Point(43, 26)
        Me.tb_rymn.Name = "tb_rymn"
        Me.tb_rymn.Size = New System.Drawing.Size(69, 20)
        Me.tb_rymn.TabIndex = 5
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(146, 29)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(33, 13)
        Me.Label98.TabIndex = 6
        Me.Label98.Text = "Y max"
        '
        'tb_rymx
        '
        Me.tb_rymx.Location = New System.Drawing.Point(189, 26)
        Me.tb_rymx.Name = "tb_rymx"
        Me.tb_rymx.Size = New System.Drawing.Size(69, 20)
        Me.tb_rymx.TabIndex = 7
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(3, 53)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(45, 13)
        Me.Label99.TabIndex = 8
        Me.Label99.Text = "Spacing"
        '
        'tb_dr
        '
        Me.tb_dr.Location = New System.Drawing.Point(43, 50)
        Me.tb_dr.Name = "tb_dr"
        Me.tb_dr.Size = New System.Drawing.Size(69, 20)
        Me.tb_dr.TabIndex = 9
        Me.tb_dr.Text = "0"
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(146, 53)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(57, 13)
        Me.Label100.TabIndex = 10
        Me.Label100.Text = "Particles"
        '
        'tb_totPart
        '
        Me.tb_totPart.Location = New System.Drawing.Point(189, 50)
        Me.tb_totPart.Name = "tb_totPart"
        Me.tb_totPart.ReadOnly = True
        Me.tb_totPart.Size = New System.Drawing.Size(69, 20)
        Me.tb_totPart.TabIndex = 11
        '
        'btn_resetgrid
        '
        Me.btn_resetgrid.Location = New System.Drawing.Point(3, 76)
        Me.btn_resetgrid.Name = "btn_resetgrid"
        Me.btn_resetgrid.Size = New System.Drawing.Size(69, 23)
        Me.btn_resetgrid.TabIndex = 12
        Me.btn_resetgrid.Text = "Reset"
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.Location = New System.Drawing.Point(86, 81)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(26, 13)
        Me.Label125.TabIndex = 13
        Me.Label125.Text = "Clip"
        '
        'cb_clip
        '
        Me.cb_clip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_clip.FormattingEnabled = True
        Me.cb_clip.Items.AddRange(New Object() {"None"})
        Me.cb_clip.Location = New System.Drawing.Point(112, 77)
        Me.cb_clip.Name = "cb_clip"
        Me.cb_clip.Size = New System.Drawing.Size(146, 21)
        Me.cb_clip.TabIndex = 14
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(3, 5)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(97, 13)
        Me.Label92.TabIndex = 0
        Me.Label92.Text = "Particles per well"
        '
        'tb_nparticles
        '
        Me.tb_nparticles.Location = New System.Drawing.Point(95, 2)
        Me.tb_nparticles.Name = "tb_nparticles"
        Me.tb_nparticles.Size = New System.Drawing.Size(60, 20)
        Me.tb_nparticles.TabIndex = 1
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(3, 29)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(82, 13)
        Me.Label93.TabIndex = 2
        Me.Label93.Text = "Envelope radius"
        '
        'tb_xprad
        '
        Me.tb_xprad.Location = New System.Drawing.Point(95, 26)
        Me.tb_xprad.Name = "tb_xprad"
        Me.tb_xprad.Size = New System.Drawing.Size(60, 20)
        Me.tb_xprad.TabIndex = 3
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(3, 53)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(57, 13)
        Me.Label60.TabIndex = 4
        Me.Label60.Text = "Envelopes"
        '
        'tb_nrads
        '
        Me.tb_nrads.Location = New System.Drawing.Point(95, 50)
        Me.tb_nrads.Name = "tb_nrads"
        Me.tb_nrads.Size = New System.Drawing.Size(60, 20)
        Me.tb_nrads.TabIndex = 5
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(172, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(103, 100)
        Me.PictureBox1.TabIndex = 6
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(5, 303)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(60, 13)
        Me.Label25.TabIndex = 9
        Me.Label25.Text = "Output file"
        '
        'ptrack_out_box
        '
        Me.ptrack_out_box.Location = New System.Drawing.Point(95, 300)
        Me.ptrack_out_box.Name = "ptrack_out_box"
        Me.ptrack_out_box.Size = New System.Drawing.Size(172, 20)
        Me.ptrack_out_box.TabIndex = 10
        '
        'ptrack_out_but
        '
        Me.ptrack_out_but.Location = New System.Drawing.Point(270, 299)
        Me.ptrack_out_but.Name = "ptrack_out_but"
        Me.ptrack_out_but.Size = New System.Drawing.Size(28, 22)
        Me.ptrack_out_but.TabIndex = 11
        Me.ptrack_out_but.Text = "..."
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(5, 327)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(87, 13)
        Me.Label26.TabIndex = 12
        Me.Label26.Text = "Output frequency"
        '
        'nout_box
        '
        Me.nout_box.Location = New System.Drawing.Point(88, 324)
        Me.nout_box.Name = "nout_box"
        Me.nout_box.Size = New System.Drawing.Size(60, 20)
        Me.nout_box.TabIndex = 13
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(153, 327)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(57, 13)
        Me.Label28.TabIndex = 14
        Me.Label28.Text = "Step size"
        '
        'stepsize_box
        '
        Me.stepsize_box.Location = New System.Drawing.Point(236, 324)
        Me.stepsize_box.Name = "stepsize_box"
        Me.stepsize_box.Size = New System.Drawing.Size(60, 20)
        Me.stepsize_box.TabIndex = 15
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(5, 351)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(55, 13)
        Me.Label64.TabIndex = 16
        Me.Label64.Text = "Time steps"
        '
        'nptp_box
        '
        Me.nptp_box.Location = New System.Drawing.Point(88, 348)
        Me.nptp_box.Name = "nptp_box"
        Me.nptp_box.Size = New System.Drawing.Size(60, 20)
        Me.nptp_box.TabIndex = 17
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(153, 351)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(65, 13)
        Me.Label65.TabIndex = 18
        Me.Label65.Text = "Conductivity"
        '
        'transmis_box
        '
        Me.transmis_box.Location = New System.Drawing.Point(236, 348)
        Me.transmis_box.Name = "transmis_box"
        Me.transmis_box.Size = New System.Drawing.Size(60, 20)
        Me.transmis_box.TabIndex = 19
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(5, 375)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(51, 13)
        Me.Label66.TabIndex = 20
        Me.Label66.Text = "Porosity"
        '
        'porosity_box
        '
        Me.porosity_box.Location = New System.Drawing.Point(88, 372)
        Me.porosity_box.Name = "porosity_box"
        Me.porosity_box.Size = New System.Drawing.Size(60, 20)
        Me.porosity_box.TabIndex = 21
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(153, 375)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(33, 13)
        Me.Label39.TabIndex = 22
        Me.Label39.Text = "Roerr"
        '
        'Roerr_box
        '
        Me.Roerr_box.Location = New System.Drawing.Point(236, 372)
        Me.Roerr_box.Name = "Roerr_box"
        Me.Roerr_box.Size = New System.Drawing.Size(60, 20)
        Me.Roerr_box.TabIndex = 23
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(5, 399)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(26, 13)
        Me.Label59.TabIndex = 24
        Me.Label59.Text = "Tiny"
        '
        'Tiny_box
        '
        Me.Tiny_box.Location = New System.Drawing.Point(88, 396)
        Me.Tiny_box.Name = "Tiny_box"
        Me.Tiny_box.Size = New System.Drawing.Size(60, 20)
        Me.Tiny_box.TabIndex = 25
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(153, 399)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(39, 13)
        Me.Label61.TabIndex = 26
        Me.Label61.Text = "Safety"
        '
        'Safety_box
        '
        Me.Safety_box.Location = New System.Drawing.Point(236, 396)
        Me.Safety_box.Name = "Safety_box"
        Me.Safety_box.Size = New System.Drawing.Size(60, 20)
        Me.Safety_box.TabIndex = 27
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(5, 423)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(20, 13)
        Me.Label63.TabIndex = 28
        Me.Label63.Text = "Eps"
        '
        'eps_box
        '
        Me.eps_box.Location = New System.Drawing.Point(88, 420)
        Me.eps_box.Name = "eps_box"
        Me.eps_box.Size = New System.Drawing.Size(60, 20)
        Me.eps_box.TabIndex = 29
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(153, 423)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(39, 13)
        Me.Label77.TabIndex = 30
        Me.Label77.Text = "Vsmall"
        '
        'vsmall_box
        '
        Me.vsmall_box.Location = New System.Drawing.Point(236, 420)
        Me.vsmall_box.Name = "vsmall_box"
        Me.vsmall_box.Size = New System.Drawing.Size(60, 20)
        Me.vsmall_box.TabIndex = 31
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label102)
        Me.Panel4.Controls.Add(Me.cb_PTType)
        Me.Panel4.Controls.Add(Me.Label83)
        Me.Panel4.Controls.Add(Me.tb_maxtime)
        Me.Panel4.Controls.Add(Me.Label85)
        Me.Panel4.Controls.Add(Me.tb_courant)
        Me.Panel4.Controls.Add(Me.Label101)
        Me.Panel4.Controls.Add(Me.tb_SinkS)
        Me.Panel4.Controls.Add(Me.Label127)
        Me.Panel4.Controls.Add(Me.tb_porz)
        Me.Panel4.Controls.Add(Me.Label23)
        Me.Panel4.Controls.Add(Me.tb_alpl)
        Me.Panel4.Controls.Add(Me.Label24)
        Me.Panel4.Controls.Add(Me.tb_alpt)
        Me.Panel4.Controls.Add(Me.Btn_append)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(376, 390)
        Me.Panel4.TabIndex = 0
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(5, 13)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(71, 13)
        Me.Label102.TabIndex = 0
        Me.Label102.Text = "Tracking type"
        '
        'cb_PTType
        '
        Me.cb_PTType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_PTType.Enabled = False
        Me.cb_PTType.FormattingEnabled = True
        Me.cb_PTType.Items.AddRange(New Object() {"Multi-Event Tracker", "Transient Tracker"})
        Me.cb_PTType.Location = New System.Drawing.Point(129, 10)
        Me.cb_PTType.Name = "cb_PTType"
        Me.cb_PTType.Size = New System.Drawing.Size(155, 21)
        Me.cb_PTType.TabIndex = 1
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(5, 39)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(65, 13)
        Me.Label83.TabIndex = 2
        Me.Label83.Text = "Maximum time"
        '
        'tb_maxtime
        '
        Me.tb_maxtime.Location = New System.Drawing.Point(129, 36)
        Me.tb_maxtime.Name = "tb_maxtime"
        Me.tb_maxtime.Size = New System.Drawing.Size(60, 20)
        Me.tb_maxtime.TabIndex = 3
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(5, 63)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(76, 13)
        Me.Label85.TabIndex = 4
        Me.Label85.Text = "Courant number"
        '
        'tb_courant
        '
        Me.tb_courant.Location = New System.Drawing.Point(129, 60)
        Me.tb_courant.Name = "tb_courant"
        Me.tb_courant.Size = New System.Drawing.Size(60, 20)
        Me.tb_courant.TabIndex = 5
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(5, 87)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(71, 13)
        Me.Label101.TabIndex = 6
        Me.Label101.Text = "Sink strength"
        '
        'tb_SinkS
        '
        Me.tb_SinkS.Location = New System.Drawing.Point(129, 84)
        Me.tb_SinkS.Name = "tb_SinkS"
        Me.tb_SinkS.Size = New System.Drawing.Size(60, 20)
        Me.tb_SinkS.TabIndex = 7
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Location = New System.Drawing.Point(5, 111)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(114, 13)
        Me.Label127.TabIndex = 8
        Me.Label127.Text = "Porosity layer (PorZ)"
        '
        'tb_porz
        '
        Me.tb_porz.Location = New System.Drawing.Point(129, 108)
        Me.tb_porz.Name = "tb_porz"
        Me.tb_porz.Size = New System.Drawing.Size(60, 20)
        Me.tb_porz.TabIndex = 9
        Me.tb_porz.Text = "0"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(5, 135)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(97, 13)
        Me.Label23.TabIndex = 10
        Me.Label23.Text = "Long. dispersivity"
        '
        'tb_alpl
        '
        Me.tb_alpl.Location = New System.Drawing.Point(129, 132)
        Me.tb_alpl.Name = "tb_alpl"
        Me.tb_alpl.Size = New System.Drawing.Size(60, 20)
        Me.tb_alpl.TabIndex = 11
        Me.tb_alpl.Text = "0"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(5, 159)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(108, 13)
        Me.Label24.TabIndex = 12
        Me.Label24.Text = "Transv. dispersivity"
        '
        'tb_alpt
        '
        Me.tb_alpt.Location = New System.Drawing.Point(129, 156)
        Me.tb_alpt.Name = "tb_alpt"
        Me.tb_alpt.Size = New System.Drawing.Size(60, 20)
        Me.tb_alpt.TabIndex = 13
        Me.tb_alpt.Text = "0"
        '
        'Btn_append
        '
        Me.Btn_append.Location = New System.Drawing.Point(5, 186)
        Me.Btn_append.Name = "Btn_append"
        Me.Btn_append.Size = New System.Drawing.Size(155, 23)
        Me.Btn_append.TabIndex = 14
        Me.Btn_append.Text = "Append Variable Data..."
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(5, 11)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(45, 13)
        Me.Label107.TabIndex = 0
        Me.Label107.Text = "Project"
        '
        'tb_project
        '
        Me.tb_project.Location = New System.Drawing.Point(60, 8)
        Me.tb_project.Name = "tb_project"
        Me.tb_project.Size = New System.Drawing.Size(241, 20)
        Me.tb_project.TabIndex = 1
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(5, 35)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(39, 13)
        Me.Label110.TabIndex = 2
        Me.Label110.Text = "Author"
        '
        'tb_author
        '
        Me.tb_author.Location = New System.Drawing.Point(60, 32)
        Me.tb_author.Name = "tb_author"
        Me.tb_author.Size = New System.Drawing.Size(241, 20)
        Me.tb_author.TabIndex = 3
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label111)
        Me.GroupBox9.Controls.Add(Me.cb_lu)
        Me.GroupBox9.Controls.Add(Me.Label30)
        Me.GroupBox9.Controls.Add(Me.cb_tu)
        Me.GroupBox9.Controls.Add(Me.Label31)
        Me.GroupBox9.Controls.Add(Me.cb_vu)
        Me.GroupBox9.Controls.Add(Me.Label32)
        Me.GroupBox9.Controls.Add(Me.tb_pru)
        Me.GroupBox9.Location = New System.Drawing.Point(3, 58)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(301, 72)
        Me.GroupBox9.TabIndex = 4
        Me.GroupBox9.Text = "Units"
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(5, 19)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(39, 13)
        Me.Label111.TabIndex = 0
        Me.Label111.Text = "Length"
        '
        'cb_lu
        '
        Me.cb_lu.FormattingEnabled = True
        Me.cb_lu.Items.AddRange(New Object() {"Meters", "Feet"})
        Me.cb_lu.Location = New System.Drawing.Point(43, 16)
        Me.cb_lu.Name = "cb_lu"
        Me.cb_lu.Size = New System.Drawing.Size(95, 21)
        Me.cb_lu.TabIndex = 1
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(148, 19)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(26, 13)
        Me.Label30.TabIndex = 2
        Me.Label30.Text = "Time"
        '
        'cb_tu
        '
        Me.cb_tu.FormattingEnabled = True
        Me.cb_tu.Items.AddRange(New Object() {"Seconds", "Minutes", "Hours", "Days", "Years"})
        Me.cb_tu.Location = New System.Drawing.Point(186, 16)
        Me.cb_tu.Name = "cb_tu"
        Me.cb_tu.Size = New System.Drawing.Size(95, 21)
        Me.cb_tu.TabIndex = 3
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(5, 45)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(39, 13)
        Me.Label31.TabIndex = 4
        Me.Label31.Text = "Volume"
        '
        'cb_vu
        '
        Me.cb_vu.FormattingEnabled = True
        Me.cb_vu.Items.AddRange(New Object() {"Cubic Meters", "Cubic Feet", "Liters", "Gallons"})
        Me.cb_vu.Location = New System.Drawing.Point(43, 42)
        Me.cb_vu.Name = "cb_vu"
        Me.cb_vu.Size = New System.Drawing.Size(95, 21)
        Me.cb_vu.TabIndex = 5
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(148, 45)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(26, 13)
        Me.Label32.TabIndex = 6
        Me.Label32.Text = "Rate"
        '
        'tb_pru
        '
        Me.tb_pru.Location = New System.Drawing.Point(186, 42)
        Me.tb_pru.Name = "tb_pru"
        Me.tb_pru.ReadOnly = True
        Me.tb_pru.Size = New System.Drawing.Size(95, 20)
        Me.tb_pru.TabIndex = 7
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(5, 137)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(33, 13)
        Me.Label57.TabIndex = 5
        Me.Label57.Text = "Notes"
        '
        'RTB_Notes
        '
        Me.RTB_Notes.Location = New System.Drawing.Point(5, 150)
        Me.RTB_Notes.Name = "RTB_Notes"
        Me.RTB_Notes.Size = New System.Drawing.Size(299, 70)
        Me.RTB_Notes.TabIndex = 6
        Me.RTB_Notes.Text = ""
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(5, 227)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(60, 13)
        Me.Label113.TabIndex = 7
        Me.Label113.Text = "Run summary"
        '
        'btn_savelog
        '
        Me.btn_savelog.Location = New System.Drawing.Point(236, 222)
        Me.btn_savelog.Name = "btn_savelog"
        Me.btn_savelog.Size = New System.Drawing.Size(69, 23)
        Me.btn_savelog.TabIndex = 8
        Me.btn_savelog.Text = "Save Log..."
        '
        'RTB_summry
        '
        Me.RTB_summry.Location = New System.Drawing.Point(5, 248)
        Me.RTB_summry.Name = "RTB_summry"
        Me.RTB_summry.ReadOnly = True
        Me.RTB_summry.Size = New System.Drawing.Size(299, 130)
        Me.RTB_summry.TabIndex = 9
        Me.RTB_summry.Text = ""
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'cb_var_opt
        '
        Me.cb_var_opt.Name = "cb_var_opt"
        '
        'rb_combinedrifts
        '
        Me.rb_combinedrifts.Name = "rb_combinedrifts"
        '
        'Button6
        '
        Me.Button6.Name = "Button6"
        '
        'Label122
        '
        Me.Label122.Name = "Label122"
        '
        'Label124
        '
        Me.Label124.Name = "Label124"
        '
        'Label40
        '
        Me.Label40.Name = "Label40"
        '
        'Label50
        '
        Me.Label50.Name = "Label50"
        '
        'Label51
        '
        Me.Label51.Name = "Label51"
        '
        'Label62
        '
        Me.Label62.Name = "Label62"
        '
        'Label67
        '
        Me.Label67.Name = "Label67"
        '
        'Label76
        '
        Me.Label76.Name = "Label76"
        '
        'Panel2
        '
        Me.Panel2.Name = "Panel2"
        '
        'Button1
        '
        Me.Button1.Name = "Button1"
        '
        'Panel3
        '
        Me.Panel3.Name = "Panel3"
        '
        'frmKT3D
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(392, 505)
        Me.ContextMenuStrip = Me.contextMenuStrip1
        Me.Controls.Add(Me.SplitContainer3)
        Me.Controls.Add(Me.stsbar)
        Me.Controls.Add(Me.MenuStrip2)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmKT3D"
        Me.Text = "KT3D_H2O"
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nUD_HA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tb_ang3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tb_ang2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tb_ang1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_excel_PT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_excel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.pnl_customWells.ResumeLayout(False)
        Me.pnl_customWells.PerformLayout()
        Me.pnl_customgrid.ResumeLayout(False)
        Me.pnl_customgrid.PerformLayout()
        Me.PM_customP.ResumeLayout(False)
        Me.PM_customP.PerformLayout()
        Me.ManagedPanel2.ResumeLayout(False)
        Me.ManagedPanel2.PerformLayout()
        Me.ManagedPanel1.ResumeLayout(False)
        Me.ManagedPanel1.PerformLayout()
        Me.PM_PT_opt.ResumeLayout(False)
        Me.PM_PT_opt.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.SplitContainer7.Panel1.ResumeLayout(False)
        Me.SplitContainer7.Panel1.PerformLayout()
        Me.SplitContainer7.Panel2.ResumeLayout(False)
        Me.SplitContainer7.Panel2.PerformLayout()
        Me.SplitContainer7.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.SplitContainer6.Panel1.ResumeLayout(False)
        Me.SplitContainer6.Panel1.PerformLayout()
        Me.SplitContainer6.Panel2.ResumeLayout(False)
        Me.SplitContainer6.Panel2.PerformLayout()
        Me.SplitContainer6.ResumeLayout(False)
        Me.JackGroup.ResumeLayout(False)
        Me.JackGroup.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Grid_def_group.ResumeLayout(False)
        Me.Grid_def_group.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnl_info.ResumeLayout(False)
        Me.pnl_info.PerformLayout()
        Me.pnl_st.ResumeLayout(False)
        Me.pnl_st.PerformLayout()
        Me.pnl_partrack.ResumeLayout(False)
        Me.pnl_partrack.PerformLayout()
        Me.pnl_opt.ResumeLayout(False)
        Me.pnl_opt.PerformLayout()
        Me.pnl_drift.ResumeLayout(False)
        Me.pnl_drift.PerformLayout()
        Me.pnl_Var.ResumeLayout(False)
        Me.pnl_Var.PerformLayout()
        Me.pnl_grid.ResumeLayout(False)
        Me.pnl_grid.PerformLayout()
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel1.PerformLayout()
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        Me.SplitContainer5.Panel2.PerformLayout()
        Me.SplitContainer5.ResumeLayout(False)
        Me.pnl_PT.ResumeLayout(False)
        Me.pnl_PT.PerformLayout()
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel1.PerformLayout()
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        Me.SplitContainer4.Panel2.PerformLayout()
        Me.SplitContainer4.ResumeLayout(False)
        Me.pnl_kt3D_data.ResumeLayout(False)
        Me.pnl_kt3D_data.PerformLayout()
        Me.PM1.ResumeLayout(False)
        Me.PM1.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.PM_Tabs.ResumeLayout(False)
        Me.PM_Tabs.PerformLayout()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.Panel2.PerformLayout()
        Me.SplitContainer3.ResumeLayout(False)
        Me.stsbar.ResumeLayout(False)
        Me.stsbar.PerformLayout()
        Me.MenuStrip2.ResumeLayout(False)
        Me.MenuStrip2.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.contextMenuStrip1.ResumeLayout(False)
        Me.contextMenuStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
