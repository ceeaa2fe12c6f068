Partial Class frmVar_st
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.opendlg = New System.Windows.Forms.OpenFileDialog
        Me.savedlg = New System.Windows.Forms.SaveFileDialog
        Me.tb_xltol = New System.Windows.Forms.TextBox
        Me.tb_xlag = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cb_ivtype = New System.Windows.Forms.ComboBox
        Me.cb_stand = New System.Windows.Forms.CheckBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cb_autolag = New System.Windows.Forms.CheckBox
        Me.NUD_dtol = New System.Windows.Forms.NumericUpDown
        Me.nUD_atol = New System.Windows.Forms.NumericUpDown
        Me.NUD_dip = New System.Windows.Forms.NumericUpDown
        Me.nUD_azm = New System.Windows.Forms.NumericUpDown
        Me.nUD_nlag = New System.Windows.Forms.NumericUpDown
        Me.tb_bandwv = New System.Windows.Forms.TextBox
        Me.tb_bandwh = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.tb_maxdist = New System.Windows.Forms.TextBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.piccanvas = New System.Windows.Forms.Panel
        Me.pnl_vany = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.tb_ang1 = New System.Windows.Forms.NumericUpDown
        Me.tb_ang2 = New System.Windows.Forms.NumericUpDown
        Me.tb_ang3 = New System.Windows.Forms.NumericUpDown
        Me.Button1 = New System.Windows.Forms.Button
        Me.pnl_plunge = New System.Windows.Forms.Panel
        Me.pnl_hany = New System.Windows.Forms.Panel
        Me.nUD_VA = New System.Windows.Forms.NumericUpDown
        Me.nUD_HA = New System.Windows.Forms.NumericUpDown
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.c0_box = New System.Windows.Forms.TextBox
        Me.Label72 = New System.Windows.Forms.Label
        Me.tb_aa2 = New System.Windows.Forms.TextBox
        Me.Label75 = New System.Windows.Forms.Label
        Me.tb_aa1 = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.tb_aa = New System.Windows.Forms.TextBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cc_box = New System.Windows.Forms.TextBox
        Me.Label73 = New System.Windows.Forms.Label
        Me.it_combo = New System.Windows.Forms.ComboBox
        Me.Label74 = New System.Windows.Forms.Label
        Me.Label78 = New System.Windows.Forms.Label
        Me.Label79 = New System.Windows.Forms.Label
        Me.Label80 = New System.Windows.Forms.Label
        Me.PM1 = New PanelManager.Controls.PanelManager
        Me.pnl_var = New PanelManager.Controls.ManagedPanel
        Me.pnl_model = New PanelManager.Controls.ManagedPanel
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Sellect = New System.Windows.Forms.CheckBox
        Me.DGV_grdfiles = New System.Windows.Forms.DataGridView
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.GridFile = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_apply = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.SplitContainer6 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.ZG = New ZedGraph.ZedGraphControl
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.TSPBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMIExp = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMIMod = New System.Windows.Forms.ToolStripMenuItem
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox1.SuspendLayout()
        CType(Me.NUD_dtol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nUD_atol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_dip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nUD_azm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nUD_nlag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.piccanvas.SuspendLayout()
        CType(Me.tb_ang1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tb_ang2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tb_ang3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nUD_VA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nUD_HA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PM1.SuspendLayout()
        Me.pnl_var.SuspendLayout()
        Me.pnl_model.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DGV_grdfiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer6.Panel1.SuspendLayout()
        Me.SplitContainer6.Panel2.SuspendLayout()
        Me.SplitContainer6.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label29.Location = New System.Drawing.Point(8, 27)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(78, 13)
        Me.Label29.TabIndex = 154
        Me.Label29.Text = "Number of lags"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label31.Location = New System.Drawing.Point(8, 99)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(76, 13)
        Me.Label31.TabIndex = 2
        Me.Label31.Text = "Lag Tolerance"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(8, 80)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(120, 13)
        Me.Label30.TabIndex = 1
        Me.Label30.Text = "Lag separation distance"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(8, 169)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 139
        Me.Label2.Text = "Azimuth bandwidth"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label32.Location = New System.Drawing.Point(8, 129)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(73, 13)
        Me.Label32.TabIndex = 4
        Me.Label32.Text = "Azimuth angle"
        '
        'opendlg
        '
        Me.opendlg.FileName = "OpenFileDialog1"
        '
        'tb_xltol
        '
        Me.tb_xltol.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.tb_xltol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tb_xltol.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tb_xltol.Location = New System.Drawing.Point(145, 96)
        Me.tb_xltol.Name = "tb_xltol"
        Me.tb_xltol.Size = New System.Drawing.Size(104, 20)
        Me.tb_xltol.TabIndex = 5
        Me.tb_xltol.Text = "-1"
        Me.tb_xltol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tb_xlag
        '
        Me.tb_xlag.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.tb_xlag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tb_xlag.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tb_xlag.Location = New System.Drawing.Point(145, 73)
        Me.tb_xlag.Name = "tb_xlag"
        Me.tb_xlag.Size = New System.Drawing.Size(50, 20)
        Me.tb_xlag.TabIndex = 3
        Me.tb_xlag.Text = "0"
        Me.tb_xlag.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cb_ivtype)
        Me.GroupBox1.Controls.Add(Me.cb_stand)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.cb_autolag)
        Me.GroupBox1.Controls.Add(Me.NUD_dtol)
        Me.GroupBox1.Controls.Add(Me.nUD_atol)
        Me.GroupBox1.Controls.Add(Me.NUD_dip)
        Me.GroupBox1.Controls.Add(Me.nUD_azm)
        Me.GroupBox1.Controls.Add(Me.nUD_nlag)
        Me.GroupBox1.Controls.Add(Me.tb_bandwv)
        Me.GroupBox1.Controls.Add(Me.tb_bandwh)
        Me.GroupBox1.Controls.Add(Me.tb_xltol)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.Label32)
        Me.GroupBox1.Controls.Add(Me.tb_maxdist)
        Me.GroupBox1.Controls.Add(Me.tb_xlag)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(262, 267)
        Me.GroupBox1.TabIndex = 204
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Experimental Variogram"
        '
        'cb_ivtype
        '
        Me.cb_ivtype.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cb_ivtype.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.cb_ivtype.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.cb_ivtype.FormattingEnabled = True
        Me.cb_ivtype.Items.AddRange(New Object() {"Semivariogram", "Cross semivariogram", "Covariance", "Correlogram", "General relative semivariogram", "Pairwise relative semivariogram", "Semivariogram of logarithms", "Semimadogram"})
        Me.cb_ivtype.Location = New System.Drawing.Point(70, 225)
        Me.cb_ivtype.Name = "cb_ivtype"
        Me.cb_ivtype.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_ivtype.Size = New System.Drawing.Size(179, 21)
        Me.cb_ivtype.TabIndex = 12
        Me.cb_ivtype.Text = "Semivariogram"
        '
        'cb_stand
        '
        Me.cb_stand.AutoSize = True
        Me.cb_stand.Location = New System.Drawing.Point(156, 209)
        Me.cb_stand.Name = "cb_stand"
        Me.cb_stand.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.cb_stand.Size = New System.Drawing.Size(93, 17)
        Me.cb_stand.TabIndex = 11
        Me.cb_stand.Text = "Standardize"
        Me.cb_stand.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cb_stand.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(9, 220)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(54, 26)
        Me.Label21.TabIndex = 139
        Me.Label21.Text = "Variogram" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Type"
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(132, 122)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(60, 60)
        Me.Panel1.TabIndex = 2
        '
        'cb_autolag
        '
        Me.cb_autolag.AutoSize = True
        Me.cb_autolag.Checked = True
        Me.cb_autolag.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_autolag.Location = New System.Drawing.Point(197, 74)
        Me.cb_autolag.Margin = New System.Windows.Forms.Padding(0)
        Me.cb_autolag.Name = "cb_autolag"
        Me.cb_autolag.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.cb_autolag.Size = New System.Drawing.Size(52, 17)
        Me.cb_autolag.TabIndex = 4
        Me.cb_autolag.Text = "Auto"
        Me.cb_autolag.UseVisualStyleBackColor = True
        '
        'NUD_dtol
        '
        Me.NUD_dtol.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.NUD_dtol.Enabled = False
        Me.NUD_dtol.Location = New System.Drawing.Point(7, 205)
        Me.NUD_dtol.Name = "NUD_dtol"
        Me.NUD_dtol.Size = New System.Drawing.Size(29, 20)
        Me.NUD_dtol.TabIndex = 9
        Me.NUD_dtol.Visible = False
        '
        'nUD_atol
        '
        Me.nUD_atol.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.nUD_atol.Location = New System.Drawing.Point(198, 143)
        Me.nUD_atol.Name = "nUD_atol"
        Me.nUD_atol.Size = New System.Drawing.Size(51, 20)
        Me.nUD_atol.TabIndex = 6
        Me.nUD_atol.Value = New Decimal(New Integer() {90, 0, 0, 0})
        '
        'NUD_dip
        '
        Me.NUD_dip.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.NUD_dip.Location = New System.Drawing.Point(7, 184)
        Me.NUD_dip.Name = "NUD_dip"
        Me.NUD_dip.Size = New System.Drawing.Size(29, 20)
        Me.NUD_dip.TabIndex = 8
        Me.NUD_dip.Visible = False
        '
        'nUD_azm
        '
        Me.nUD_azm.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.nUD_azm.Location = New System.Drawing.Point(198, 122)
        Me.nUD_azm.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.nUD_azm.Name = "nUD_azm"
        Me.nUD_azm.Size = New System.Drawing.Size(51, 20)
        Me.nUD_azm.TabIndex = 5
        '
        'nUD_nlag
        '
        Me.nUD_nlag.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.nUD_nlag.Location = New System.Drawing.Point(145, 25)
        Me.nUD_nlag.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nUD_nlag.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nUD_nlag.Name = "nUD_nlag"
        Me.nUD_nlag.Size = New System.Drawing.Size(106, 20)
        Me.nUD_nlag.TabIndex = 1
        Me.nUD_nlag.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'tb_bandwv
        '
        Me.tb_bandwv.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.tb_bandwv.Enabled = False
        Me.tb_bandwv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tb_bandwv.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tb_bandwv.Location = New System.Drawing.Point(7, 226)
        Me.tb_bandwv.Name = "tb_bandwv"
        Me.tb_bandwv.ReadOnly = True
        Me.tb_bandwv.Size = New System.Drawing.Size(29, 20)
        Me.tb_bandwv.TabIndex = 10
        Me.tb_bandwv.Text = "1"
        Me.tb_bandwv.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tb_bandwv.Visible = False
        '
        'tb_bandwh
        '
        Me.tb_bandwh.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.tb_bandwh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tb_bandwh.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tb_bandwh.Location = New System.Drawing.Point(198, 164)
        Me.tb_bandwh.Name = "tb_bandwh"
        Me.tb_bandwh.Size = New System.Drawing.Size(51, 20)
        Me.tb_bandwh.TabIndex = 7
        Me.tb_bandwh.Text = "1000"
        Me.tb_bandwh.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(9, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(122, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Max separation distance"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(8, 150)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(95, 13)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "Azimuth Tolerance"
        '
        'tb_maxdist
        '
        Me.tb_maxdist.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.tb_maxdist.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tb_maxdist.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tb_maxdist.Location = New System.Drawing.Point(145, 48)
        Me.tb_maxdist.Name = "tb_maxdist"
        Me.tb_maxdist.Size = New System.Drawing.Size(106, 20)
        Me.tb_maxdist.TabIndex = 2
        Me.tb_maxdist.Text = "0"
        Me.tb_maxdist.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Panel3.Controls.Add(Me.GroupBox2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(270, 290)
        Me.Panel3.TabIndex = 178
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.piccanvas)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.tb_ang1)
        Me.GroupBox2.Controls.Add(Me.tb_ang2)
        Me.GroupBox2.Controls.Add(Me.tb_ang3)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.pnl_plunge)
        Me.GroupBox2.Controls.Add(Me.pnl_hany)
        Me.GroupBox2.Controls.Add(Me.nUD_VA)
        Me.GroupBox2.Controls.Add(Me.nUD_HA)
        Me.GroupBox2.Controls.Add(Me.Label47)
        Me.GroupBox2.Controls.Add(Me.Label46)
        Me.GroupBox2.Controls.Add(Me.c0_box)
        Me.GroupBox2.Controls.Add(Me.Label72)
        Me.GroupBox2.Controls.Add(Me.tb_aa2)
        Me.GroupBox2.Controls.Add(Me.Label75)
        Me.GroupBox2.Controls.Add(Me.tb_aa1)
        Me.GroupBox2.Controls.Add(Me.Label42)
        Me.GroupBox2.Controls.Add(Me.tb_aa)
        Me.GroupBox2.Controls.Add(Me.Label43)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.cc_box)
        Me.GroupBox2.Controls.Add(Me.Label73)
        Me.GroupBox2.Controls.Add(Me.it_combo)
        Me.GroupBox2.Controls.Add(Me.Label74)
        Me.GroupBox2.Controls.Add(Me.Label78)
        Me.GroupBox2.Controls.Add(Me.Label79)
        Me.GroupBox2.Controls.Add(Me.Label80)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.GroupBox2.Location = New System.Drawing.Point(3, 1)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(262, 289)
        Me.GroupBox2.TabIndex = 56
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Model Variogram"
        '
        'piccanvas
        '
        Me.piccanvas.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.piccanvas.Controls.Add(Me.pnl_vany)
        Me.piccanvas.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Me.piccanvas.Location = New System.Drawing.Point(115, 158)
        Me.piccanvas.Name = "piccanvas"
        Me.piccanvas.Size = New System.Drawing.Size(141, 124)
        Me.piccanvas.TabIndex = 163
        '
        'pnl_vany
        '
        Me.pnl_vany.Location = New System.Drawing.Point(85, 66)
        Me.pnl_vany.Name = "pnl_vany"
        Me.pnl_vany.Size = New System.Drawing.Size(45, 35)
        Me.pnl_vany.TabIndex = 159
        Me.pnl_vany.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(21, 139)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(224, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Angles Defining Geometric Anisotropy "
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tb_ang1
        '
        Me.tb_ang1.Location = New System.Drawing.Point(7, 185)
        Me.tb_ang1.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.tb_ang1.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.tb_ang1.Name = "tb_ang1"
        Me.tb_ang1.Size = New System.Drawing.Size(55, 20)
        Me.tb_ang1.TabIndex = 154
        '
        'tb_ang2
        '
        Me.tb_ang2.Location = New System.Drawing.Point(200, 185)
        Me.tb_ang2.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.tb_ang2.Minimum = New Decimal(New Integer() {180, 0, 0, -2147483648})
        Me.tb_ang2.Name = "tb_ang2"
        Me.tb_ang2.Size = New System.Drawing.Size(52, 20)
        Me.tb_ang2.TabIndex = 155
        '
        'tb_ang3
        '
        Me.tb_ang3.Location = New System.Drawing.Point(99, 205)
        Me.tb_ang3.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.tb_ang3.Minimum = New Decimal(New Integer() {90, 0, 0, -2147483648})
        Me.tb_ang3.Name = "tb_ang3"
        Me.tb_ang3.Size = New System.Drawing.Size(46, 20)
        Me.tb_ang3.TabIndex = 162
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(6, 261)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 164
        Me.Button1.Text = "Reset Axis"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'pnl_plunge
        '
        Me.pnl_plunge.Location = New System.Drawing.Point(116, 185)
        Me.pnl_plunge.Name = "pnl_plunge"
        Me.pnl_plunge.Size = New System.Drawing.Size(74, 74)
        Me.pnl_plunge.TabIndex = 159
        '
        'pnl_hany
        '
        Me.pnl_hany.Location = New System.Drawing.Point(115, 207)
        Me.pnl_hany.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_hany.Name = "pnl_hany"
        Me.pnl_hany.Size = New System.Drawing.Size(33, 38)
        Me.pnl_hany.TabIndex = 158
        Me.pnl_hany.Visible = False
        '
        'nUD_VA
        '
        Me.nUD_VA.DecimalPlaces = 1
        Me.nUD_VA.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nUD_VA.Location = New System.Drawing.Point(201, 236)
        Me.nUD_VA.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nUD_VA.Name = "nUD_VA"
        Me.nUD_VA.Size = New System.Drawing.Size(52, 20)
        Me.nUD_VA.TabIndex = 160
        Me.nUD_VA.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nUD_HA
        '
        Me.nUD_HA.DecimalPlaces = 1
        Me.nUD_HA.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nUD_HA.Location = New System.Drawing.Point(6, 235)
        Me.nUD_HA.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nUD_HA.Name = "nUD_HA"
        Me.nUD_HA.Size = New System.Drawing.Size(55, 20)
        Me.nUD_HA.TabIndex = 161
        Me.nUD_HA.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label47.Location = New System.Drawing.Point(197, 207)
        Me.Label47.Name = "Label47"
        Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label47.Size = New System.Drawing.Size(56, 26)
        Me.Label47.TabIndex = 156
        Me.Label47.Text = "Vertical" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Anisotropy"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label46.Location = New System.Drawing.Point(5, 207)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(56, 26)
        Me.Label46.TabIndex = 157
        Me.Label46.Text = "Horizontal" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Anisotropy"
        '
        'c0_box
        '
        Me.c0_box.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.c0_box.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.c0_box.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.c0_box.Location = New System.Drawing.Point(181, 60)
        Me.c0_box.Name = "c0_box"
        Me.c0_box.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.c0_box.Size = New System.Drawing.Size(72, 20)
        Me.c0_box.TabIndex = 3
        Me.c0_box.Text = "1"
        Me.c0_box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label72.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label72.Location = New System.Drawing.Point(148, 45)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(108, 13)
        Me.Label72.TabIndex = 55
        Me.Label72.Text = "Nudget Constant (c0)"
        '
        'tb_aa2
        '
        Me.tb_aa2.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.tb_aa2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tb_aa2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tb_aa2.Location = New System.Drawing.Point(181, 137)
        Me.tb_aa2.Name = "tb_aa2"
        Me.tb_aa2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_aa2.Size = New System.Drawing.Size(72, 20)
        Me.tb_aa2.TabIndex = 6
        Me.tb_aa2.Text = "1"
        Me.tb_aa2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label75.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label75.Location = New System.Drawing.Point(5, 159)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(55, 26)
        Me.Label75.TabIndex = 22
        Me.Label75.Text = "Azimuth" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Correction"
        '
        'tb_aa1
        '
        Me.tb_aa1.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.tb_aa1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tb_aa1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tb_aa1.Location = New System.Drawing.Point(181, 116)
        Me.tb_aa1.Name = "tb_aa1"
        Me.tb_aa1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_aa1.Size = New System.Drawing.Size(72, 20)
        Me.tb_aa1.TabIndex = 5
        Me.tb_aa1.Text = "100"
        Me.tb_aa1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label42.Location = New System.Drawing.Point(197, 159)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(55, 26)
        Me.Label42.TabIndex = 22
        Me.Label42.Text = "Dip" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Correction"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tb_aa
        '
        Me.tb_aa.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.tb_aa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tb_aa.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tb_aa.Location = New System.Drawing.Point(181, 95)
        Me.tb_aa.Name = "tb_aa"
        Me.tb_aa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_aa.Size = New System.Drawing.Size(72, 20)
        Me.tb_aa.TabIndex = 4
        Me.tb_aa.Text = "100"
        Me.tb_aa.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label43.Location = New System.Drawing.Point(93, 175)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(55, 26)
        Me.Label43.TabIndex = 22
        Me.Label43.Text = "Plunge" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Correction"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(116, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Sill"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(59, 82)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(131, 13)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Geometric Anisotropy "
        '
        'cc_box
        '
        Me.cc_box.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cc_box.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.cc_box.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.cc_box.Location = New System.Drawing.Point(5, 60)
        Me.cc_box.Name = "cc_box"
        Me.cc_box.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cc_box.Size = New System.Drawing.Size(72, 20)
        Me.cc_box.TabIndex = 2
        Me.cc_box.Text = "0.05"
        Me.cc_box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label73.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label73.Location = New System.Drawing.Point(3, 17)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(133, 13)
        Me.Label73.TabIndex = 21
        Me.Label73.Text = "Type of Semivar. Model (it)"
        '
        'it_combo
        '
        Me.it_combo.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.it_combo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.it_combo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.it_combo.FormattingEnabled = True
        Me.it_combo.Items.AddRange(New Object() {"Spherical", "Exponential", "Gaussian", "Power", "Hole Effect"})
        Me.it_combo.Location = New System.Drawing.Point(146, 11)
        Me.it_combo.Name = "it_combo"
        Me.it_combo.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.it_combo.Size = New System.Drawing.Size(108, 21)
        Me.it_combo.TabIndex = 1
        Me.it_combo.Text = "Spherical"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label74.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label74.Location = New System.Drawing.Point(3, 45)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(123, 13)
        Me.Label74.TabIndex = 23
        Me.Label74.Text = "Variance Contribution (c)"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label78.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label78.Location = New System.Drawing.Point(2, 98)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(161, 13)
        Me.Label78.TabIndex = 16
        Me.Label78.Text = "Max. Horizontal Range (a_hmax)"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label79.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label79.Location = New System.Drawing.Point(3, 119)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(155, 13)
        Me.Label79.TabIndex = 18
        Me.Label79.Text = "Min. Horizontal Range (a_hmin)"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label80.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label80.Location = New System.Drawing.Point(3, 140)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(116, 13)
        Me.Label80.TabIndex = 17
        Me.Label80.Text = "Vertical Range (a_vert)"
        '
        'PM1
        '
        Me.PM1.AllowDrop = True
        Me.PM1.Controls.Add(Me.pnl_var)
        Me.PM1.Controls.Add(Me.pnl_model)
        Me.PM1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PM1.Location = New System.Drawing.Point(0, 0)
        Me.PM1.Name = "PM1"
        Me.PM1.SelectedIndex = 0
        Me.PM1.SelectedPanel = Me.pnl_var
        Me.PM1.Size = New System.Drawing.Size(270, 290)
        Me.PM1.TabIndex = 204
        '
        'pnl_var
        '
        Me.pnl_var.Controls.Add(Me.GroupBox1)
        Me.pnl_var.Location = New System.Drawing.Point(0, 0)
        Me.pnl_var.Name = "pnl_var"
        Me.pnl_var.Size = New System.Drawing.Size(270, 290)
        Me.pnl_var.Text = "GridSetting"
        '
        'pnl_model
        '
        Me.pnl_model.Controls.Add(Me.Panel3)
        Me.pnl_model.Location = New System.Drawing.Point(0, 0)
        Me.pnl_model.Name = "pnl_model"
        Me.pnl_model.Size = New System.Drawing.Size(270, 290)
        Me.pnl_model.Text = "ManagedPanel2"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.PM1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.SplitContainer1.Panel2.Controls.Add(Me.Sellect)
        Me.SplitContainer1.Panel2.Controls.Add(Me.DGV_grdfiles)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_apply)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(270, 464)
        Me.SplitContainer1.SplitterDistance = 290
        Me.SplitContainer1.TabIndex = 2
        '
        'Sellect
        '
        Me.Sellect.AutoSize = True
        Me.Sellect.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Sellect.Location = New System.Drawing.Point(180, 18)
        Me.Sellect.Name = "Sellect"
        Me.Sellect.Size = New System.Drawing.Size(72, 17)
        Me.Sellect.TabIndex = 180
        Me.Sellect.Text = "Sellect All"
        Me.Sellect.UseVisualStyleBackColor = True
        '
        'DGV_grdfiles
        '
        Me.DGV_grdfiles.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.DGV_grdfiles.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGV_grdfiles.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_grdfiles.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DGV_grdfiles.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn1, Me.GridFile})
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_grdfiles.DefaultCellStyle = DataGridViewCellStyle7
        Me.DGV_grdfiles.EnableHeadersVisualStyles = False
        Me.DGV_grdfiles.GridColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.DGV_grdfiles.Location = New System.Drawing.Point(0, 4)
        Me.DGV_grdfiles.Margin = New System.Windows.Forms.Padding(0)
        Me.DGV_grdfiles.Name = "DGV_grdfiles"
        Me.DGV_grdfiles.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        DataGridViewCellStyle8.Format = "N0"
        DataGridViewCellStyle8.NullValue = Nothing
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_grdfiles.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DGV_grdfiles.RowHeadersWidth = 50
        Me.DGV_grdfiles.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGV_grdfiles.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.DGV_grdfiles.Size = New System.Drawing.Size(174, 128)
        Me.DGV_grdfiles.TabIndex = 179
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewCheckBoxColumn1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.DataGridViewCheckBoxColumn1.Frozen = True
        Me.DataGridViewCheckBoxColumn1.HeaderText = ""
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewCheckBoxColumn1.Width = 21
        '
        'GridFile
        '
        Me.GridFile.HeaderText = "Event             "
        Me.GridFile.Name = "GridFile"
        '
        'btn_OK
        '
        Me.btn_OK.BackColor = System.Drawing.Color.Transparent
        Me.btn_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn_OK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btn_OK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.btn_OK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_OK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btn_OK.Location = New System.Drawing.Point(189, 138)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(63, 23)
        Me.btn_OK.TabIndex = 12
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = False
        '
        'btn_apply
        '
        Me.btn_apply.AutoEllipsis = True
        Me.btn_apply.BackColor = System.Drawing.Color.Transparent
        Me.btn_apply.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btn_apply.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.btn_apply.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_apply.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_apply.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btn_apply.Location = New System.Drawing.Point(15, 138)
        Me.btn_apply.Name = "btn_apply"
        Me.btn_apply.Size = New System.Drawing.Size(63, 23)
        Me.btn_apply.TabIndex = 10
        Me.btn_apply.Text = "Apply"
        Me.btn_apply.UseVisualStyleBackColor = False
        '
        'btn_Cancel
        '
        Me.btn_Cancel.AutoEllipsis = True
        Me.btn_Cancel.BackColor = System.Drawing.Color.Transparent
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btn_Cancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.btn_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Cancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btn_Cancel.Location = New System.Drawing.Point(104, 138)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(63, 23)
        Me.btn_Cancel.TabIndex = 11
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = False
        '
        'SplitContainer6
        '
        Me.SplitContainer6.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.SplitContainer6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer6.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer6.Location = New System.Drawing.Point(0, 24)
        Me.SplitContainer6.Name = "SplitContainer6"
        '
        'SplitContainer6.Panel1
        '
        Me.SplitContainer6.Panel1.Controls.Add(Me.SplitContainer1)
        Me.SplitContainer6.Panel1MinSize = 250
        '
        'SplitContainer6.Panel2
        '
        Me.SplitContainer6.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer6.Size = New System.Drawing.Size(932, 464)
        Me.SplitContainer6.SplitterDistance = 270
        Me.SplitContainer6.SplitterWidth = 1
        Me.SplitContainer6.TabIndex = 179
        '
        'SplitContainer3
        '
        Me.SplitContainer3.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.Panel6)
        Me.SplitContainer3.Panel1MinSize = 15
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.ZG)
        Me.SplitContainer3.Size = New System.Drawing.Size(661, 464)
        Me.SplitContainer3.SplitterDistance = 15
        Me.SplitContainer3.TabIndex = 175
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.Panel6.Size = New System.Drawing.Size(661, 15)
        Me.Panel6.TabIndex = 172
        '
        'ZG
        '
        Me.ZG.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ZG.IsAntiAlias = True
        Me.ZG.IsAutoScrollRange = True
        Me.ZG.IsEnableHEdit = True
        Me.ZG.IsShowPointValues = True
        Me.ZG.Location = New System.Drawing.Point(0, 0)
        Me.ZG.Name = "ZG"
        Me.ZG.PanModifierKeys = System.Windows.Forms.Keys.None
        Me.ZG.ScrollMaxX = 0
        Me.ZG.ScrollMaxY = 0
        Me.ZG.ScrollMaxY2 = 0
        Me.ZG.ScrollMinX = 0
        Me.ZG.ScrollMinY = 0
        Me.ZG.ScrollMinY2 = 0
        Me.ZG.Size = New System.Drawing.Size(661, 445)
        Me.ZG.TabIndex = 1
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(932, 24)
        Me.MenuStrip1.TabIndex = 203
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(81, 20)
        Me.EditToolStripMenuItem.Text = "Experimental"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(47, 20)
        Me.HelpToolStripMenuItem.Text = "Model"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(0, 17)
        '
        'TSPBar1
        '
        Me.TSPBar1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSPBar1.AutoSize = False
        Me.TSPBar1.ForeColor = System.Drawing.Color.Maroon
        Me.TSPBar1.Margin = New System.Windows.Forms.Padding(0)
        Me.TSPBar1.Name = "TSPBar1"
        Me.TSPBar1.Size = New System.Drawing.Size(100, 16)
        Me.TSPBar1.Step = 5
        Me.TSPBar1.Visible = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMIExp, Me.TSMIMod})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowCheckMargin = True
        Me.ContextMenuStrip1.ShowImageMargin = False
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(137, 48)
        '
        'TSMIExp
        '
        Me.TSMIExp.CheckOnClick = True
        Me.TSMIExp.Name = "TSMIExp"
        Me.TSMIExp.Size = New System.Drawing.Size(136, 22)
        Me.TSMIExp.Text = "Experimental"
        '
        'TSMIMod
        '
        Me.TSMIMod.CheckOnClick = True
        Me.TSMIMod.Name = "TSMIMod"
        Me.TSMIMod.Size = New System.Drawing.Size(136, 22)
        Me.TSMIMod.Text = "Model"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Event             "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 180
        '
        'frmVar_st
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(932, 488)
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.SplitContainer6)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MinimumSize = New System.Drawing.Size(778, 418)
        Me.Name = "frmVar_st"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Variogram"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NUD_dtol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nUD_atol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_dip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nUD_azm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nUD_nlag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.piccanvas.ResumeLayout(False)
        CType(Me.tb_ang1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tb_ang2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tb_ang3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nUD_VA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nUD_HA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PM1.ResumeLayout(False)
        Me.pnl_var.ResumeLayout(False)
        Me.pnl_model.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DGV_grdfiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer6.Panel1.ResumeLayout(False)
        Me.SplitContainer6.Panel2.ResumeLayout(False)
        Me.SplitContainer6.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
