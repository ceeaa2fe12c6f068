<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomPL
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmCustomPL))
        Me.btn_add = New System.Windows.Forms.Button
        Me.btn_clear = New System.Windows.Forms.Button
        Me.tb_pps = New System.Windows.Forms.TextBox
        Me.tb_TotPart = New System.Windows.Forms.TextBox
        Me.tb_segm = New System.Windows.Forms.TextBox
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_createshape = New System.Windows.Forms.Button
        Me.PM1 = New PanelManager.Controls.PanelManager
        Me.MP_Polyline = New PanelManager.Controls.ManagedPanel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.MP_Polygon = New PanelManager.Controls.ManagedPanel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.cb_gridnodes = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.tb_segm2 = New System.Windows.Forms.TextBox
        Me.tb_pps2 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.tb_rndPart = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.MP_RegPolygon = New PanelManager.Controls.ManagedPanel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.cb_gridnodes2 = New System.Windows.Forms.CheckBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.tb_pps3 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.tb_rndPart2 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.dd_sides = New System.Windows.Forms.NumericUpDown
        Me.MP_Rectangle = New PanelManager.Controls.ManagedPanel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.cb_gridnodes4 = New System.Windows.Forms.CheckBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.tb_rndPart4 = New System.Windows.Forms.TextBox
        Me.tb_pps4 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.MP_Select = New PanelManager.Controls.ManagedPanel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.cb_gridnodes5 = New System.Windows.Forms.CheckBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.tb_segm_select = New System.Windows.Forms.TextBox
        Me.tb_rndPart5 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.SB = New System.Windows.Forms.StatusStrip
        Me.TSLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.pb = New System.Windows.Forms.ToolStripProgressBar
        Me.btn_clearPolygon = New System.Windows.Forms.Button
        Me.lbl_TotPart = New System.Windows.Forms.Label
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.Button1 = New System.Windows.Forms.Button
        Me.lbl_kt3d = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.MenuStrip1 = New System.Windows.Forms.ToolStrip
        Me.TSBtn_polyline = New System.Windows.Forms.ToolStripButton
        Me.TSBtn_polygon = New System.Windows.Forms.ToolStripButton
        Me.TSBtn_RegPolygon = New System.Windows.Forms.ToolStripButton
        Me.TSBtn_Rectangle = New System.Windows.Forms.ToolStripButton
        Me.TSBtn_Select = New System.Windows.Forms.ToolStripButton
        Me.PM1.SuspendLayout()
        Me.MP_Polyline.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.MP_Polygon.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.MP_RegPolygon.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.dd_sides, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MP_Rectangle.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.MP_Select.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.SB.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_add
        '
        Me.btn_add.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btn_add.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btn_add.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.btn_add.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_add.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btn_add.Location = New System.Drawing.Point(181, 102)
        Me.btn_add.Name = "btn_add"
        Me.btn_add.Size = New System.Drawing.Size(84, 25)
        Me.btn_add.TabIndex = 0
        Me.btn_add.Text = "Add Particles"
        Me.btn_add.UseVisualStyleBackColor = False
        '
        'btn_clear
        '
        Me.btn_clear.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btn_clear.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btn_clear.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.btn_clear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_clear.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btn_clear.Location = New System.Drawing.Point(10, 102)
        Me.btn_clear.Margin = New System.Windows.Forms.Padding(0)
        Me.btn_clear.Name = "btn_clear"
        Me.btn_clear.Size = New System.Drawing.Size(60, 25)
        Me.btn_clear.TabIndex = 1
        Me.btn_clear.Text = "ClearAll"
        Me.btn_clear.UseVisualStyleBackColor = False
        '
        'tb_pps
        '
        Me.tb_pps.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.tb_pps.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tb_pps.Location = New System.Drawing.Point(168, 35)
        Me.tb_pps.Name = "tb_pps"
        Me.tb_pps.Size = New System.Drawing.Size(70, 20)
        Me.tb_pps.TabIndex = 2
        Me.tb_pps.Text = "0"
        '
        'tb_TotPart
        '
        Me.tb_TotPart.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.tb_TotPart.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tb_TotPart.Location = New System.Drawing.Point(168, 59)
        Me.tb_TotPart.Name = "tb_TotPart"
        Me.tb_TotPart.ReadOnly = True
        Me.tb_TotPart.Size = New System.Drawing.Size(70, 20)
        Me.tb_TotPart.TabIndex = 8
        Me.tb_TotPart.Text = "0"
        '
        'tb_segm
        '
        Me.tb_segm.AcceptsReturn = True
        Me.tb_segm.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.tb_segm.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tb_segm.Location = New System.Drawing.Point(168, 11)
        Me.tb_segm.Name = "tb_segm"
        Me.tb_segm.ReadOnly = True
        Me.tb_segm.Size = New System.Drawing.Size(70, 20)
        Me.tb_segm.TabIndex = 6
        Me.tb_segm.Text = "0"
        '
        'btn_cancel
        '
        Me.btn_cancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btn_cancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.btn_cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_cancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btn_cancel.Location = New System.Drawing.Point(138, 131)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(61, 25)
        Me.btn_cancel.TabIndex = 4
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = False
        '
        'btn_OK
        '
        Me.btn_OK.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btn_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn_OK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btn_OK.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btn_OK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.btn_OK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_OK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btn_OK.Location = New System.Drawing.Point(205, 131)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(60, 25)
        Me.btn_OK.TabIndex = 5
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = False
        '
        'btn_createshape
        '
        Me.btn_createshape.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btn_createshape.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btn_createshape.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.btn_createshape.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_createshape.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btn_createshape.Location = New System.Drawing.Point(10, 131)
        Me.btn_createshape.Name = "btn_createshape"
        Me.btn_createshape.Size = New System.Drawing.Size(110, 25)
        Me.btn_createshape.TabIndex = 6
        Me.btn_createshape.Text = "Create Shape File"
        Me.btn_createshape.UseVisualStyleBackColor = False
        '
        'PM1
        '
        Me.PM1.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.PM1.Controls.Add(Me.MP_Polyline)
        Me.PM1.Controls.Add(Me.MP_Polygon)
        Me.PM1.Controls.Add(Me.MP_RegPolygon)
        Me.PM1.Controls.Add(Me.MP_Rectangle)
        Me.PM1.Controls.Add(Me.MP_Select)
        Me.PM1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PM1.Location = New System.Drawing.Point(0, 0)
        Me.PM1.Name = "PM1"
        Me.PM1.SelectedIndex = 0
        Me.PM1.SelectedPanel = Me.MP_Polyline
        Me.PM1.Size = New System.Drawing.Size(282, 96)
        Me.PM1.TabIndex = 205
        '
        'MP_Polyline
        '
        Me.MP_Polyline.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.MP_Polyline.Controls.Add(Me.Panel3)
        Me.MP_Polyline.Location = New System.Drawing.Point(0, 0)
        Me.MP_Polyline.Name = "MP_Polyline"
        Me.MP_Polyline.Size = New System.Drawing.Size(282, 96)
        Me.MP_Polyline.Text = "ManagedPanel1"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Panel3.Controls.Add(Me.tb_TotPart)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.tb_pps)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.tb_segm)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(282, 96)
        Me.Panel3.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.AutoEllipsis = True
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(23, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(115, 17)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "# of Particles"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(23, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "# of Segments"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(23, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(132, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "# of Particles per Segment"
        '
        'MP_Polygon
        '
        Me.MP_Polygon.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.MP_Polygon.Controls.Add(Me.Panel4)
        Me.MP_Polygon.Location = New System.Drawing.Point(0, 0)
        Me.MP_Polygon.Name = "MP_Polygon"
        Me.MP_Polygon.Size = New System.Drawing.Size(0, 0)
        Me.MP_Polygon.Text = "ManagedPanel1"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Panel4.Controls.Add(Me.cb_gridnodes)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.tb_segm2)
        Me.Panel4.Controls.Add(Me.tb_pps2)
        Me.Panel4.Controls.Add(Me.Label10)
        Me.Panel4.Controls.Add(Me.tb_rndPart)
        Me.Panel4.Controls.Add(Me.Label9)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(0, 0)
        Me.Panel4.TabIndex = 7
        '
        'cb_gridnodes
        '
        Me.cb_gridnodes.AutoSize = True
        Me.cb_gridnodes.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.cb_gridnodes.Location = New System.Drawing.Point(23, 77)
        Me.cb_gridnodes.Name = "cb_gridnodes"
        Me.cb_gridnodes.Size = New System.Drawing.Size(101, 17)
        Me.cb_gridnodes.TabIndex = 18
        Me.cb_gridnodes.Text = "Use Grid Nodes"
        Me.cb_gridnodes.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoEllipsis = True
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(23, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(115, 17)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "# of Random Particles"
        '
        'tb_segm2
        '
        Me.tb_segm2.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.tb_segm2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tb_segm2.Location = New System.Drawing.Point(168, 11)
        Me.tb_segm2.Name = "tb_segm2"
        Me.tb_segm2.ReadOnly = True
        Me.tb_segm2.Size = New System.Drawing.Size(70, 20)
        Me.tb_segm2.TabIndex = 5
        Me.tb_segm2.Text = "0"
        '
        'tb_pps2
        '
        Me.tb_pps2.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.tb_pps2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tb_pps2.Location = New System.Drawing.Point(168, 35)
        Me.tb_pps2.Name = "tb_pps2"
        Me.tb_pps2.Size = New System.Drawing.Size(70, 20)
        Me.tb_pps2.TabIndex = 5
        Me.tb_pps2.Text = "0"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(23, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(76, 13)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "# of Segments"
        '
        'tb_rndPart
        '
        Me.tb_rndPart.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.tb_rndPart.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tb_rndPart.Location = New System.Drawing.Point(168, 59)
        Me.tb_rndPart.Name = "tb_rndPart"
        Me.tb_rndPart.Size = New System.Drawing.Size(70, 20)
        Me.tb_rndPart.TabIndex = 1
        Me.tb_rndPart.Text = "0"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(23, 36)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(132, 13)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "# of Particles per Segment"
        '
        'MP_RegPolygon
        '
        Me.MP_RegPolygon.Controls.Add(Me.Panel6)
        Me.MP_RegPolygon.Location = New System.Drawing.Point(0, 0)
        Me.MP_RegPolygon.Name = "MP_RegPolygon"
        Me.MP_RegPolygon.Size = New System.Drawing.Size(0, 0)
        Me.MP_RegPolygon.Text = "ManagedPanel1"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Panel6.Controls.Add(Me.cb_gridnodes2)
        Me.Panel6.Controls.Add(Me.Label11)
        Me.Panel6.Controls.Add(Me.tb_pps3)
        Me.Panel6.Controls.Add(Me.Label5)
        Me.Panel6.Controls.Add(Me.tb_rndPart2)
        Me.Panel6.Controls.Add(Me.Label7)
        Me.Panel6.Controls.Add(Me.dd_sides)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(0, 0)
        Me.Panel6.TabIndex = 11
        '
        'cb_gridnodes2
        '
        Me.cb_gridnodes2.AutoSize = True
        Me.cb_gridnodes2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.cb_gridnodes2.Location = New System.Drawing.Point(23, 77)
        Me.cb_gridnodes2.Name = "cb_gridnodes2"
        Me.cb_gridnodes2.Size = New System.Drawing.Size(101, 17)
        Me.cb_gridnodes2.TabIndex = 18
        Me.cb_gridnodes2.Text = "Use Grid Nodes"
        Me.cb_gridnodes2.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoEllipsis = True
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(23, 60)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(115, 17)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "# of Random Particles"
        '
        'tb_pps3
        '
        Me.tb_pps3.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.tb_pps3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tb_pps3.Location = New System.Drawing.Point(168, 35)
        Me.tb_pps3.Name = "tb_pps3"
        Me.tb_pps3.Size = New System.Drawing.Size(70, 20)
        Me.tb_pps3.TabIndex = 7
        Me.tb_pps3.Text = "0"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(23, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "# of Segments"
        '
        'tb_rndPart2
        '
        Me.tb_rndPart2.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.tb_rndPart2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tb_rndPart2.Location = New System.Drawing.Point(168, 59)
        Me.tb_rndPart2.Name = "tb_rndPart2"
        Me.tb_rndPart2.Size = New System.Drawing.Size(70, 20)
        Me.tb_rndPart2.TabIndex = 2
        Me.tb_rndPart2.Text = "0"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(23, 36)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(132, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "# of Particles per Segment"
        '
        'dd_sides
        '
        Me.dd_sides.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.dd_sides.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.dd_sides.Location = New System.Drawing.Point(168, 11)
        Me.dd_sides.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.dd_sides.Name = "dd_sides"
        Me.dd_sides.Size = New System.Drawing.Size(70, 20)
        Me.dd_sides.TabIndex = 1
        Me.dd_sides.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'MP_Rectangle
        '
        Me.MP_Rectangle.Controls.Add(Me.Panel5)
        Me.MP_Rectangle.Location = New System.Drawing.Point(0, 0)
        Me.MP_Rectangle.Name = "MP_Rectangle"
        Me.MP_Rectangle.Size = New System.Drawing.Size(0, 0)
        Me.MP_Rectangle.Text = "ManagedPanel1"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Panel5.Controls.Add(Me.cb_gridnodes4)
        Me.Panel5.Controls.Add(Me.Label8)
        Me.Panel5.Controls.Add(Me.tb_rndPart4)
        Me.Panel5.Controls.Add(Me.tb_pps4)
        Me.Panel5.Controls.Add(Me.Label12)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(0, 0)
        Me.Panel5.TabIndex = 16
        '
        'cb_gridnodes4
        '
        Me.cb_gridnodes4.AutoSize = True
        Me.cb_gridnodes4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.cb_gridnodes4.Location = New System.Drawing.Point(23, 72)
        Me.cb_gridnodes4.Name = "cb_gridnodes4"
        Me.cb_gridnodes4.Size = New System.Drawing.Size(101, 17)
        Me.cb_gridnodes4.TabIndex = 18
        Me.cb_gridnodes4.Text = "Use Grid Nodes"
        Me.cb_gridnodes4.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(23, 12)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(132, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "# of Particles per Segment"
        '
        'tb_rndPart4
        '
        Me.tb_rndPart4.AcceptsReturn = True
        Me.tb_rndPart4.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.tb_rndPart4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tb_rndPart4.Location = New System.Drawing.Point(168, 35)
        Me.tb_rndPart4.Name = "tb_rndPart4"
        Me.tb_rndPart4.Size = New System.Drawing.Size(70, 20)
        Me.tb_rndPart4.TabIndex = 13
        Me.tb_rndPart4.Text = "0"
        '
        'tb_pps4
        '
        Me.tb_pps4.AcceptsReturn = True
        Me.tb_pps4.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.tb_pps4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tb_pps4.Location = New System.Drawing.Point(168, 11)
        Me.tb_pps4.Name = "tb_pps4"
        Me.tb_pps4.Size = New System.Drawing.Size(70, 20)
        Me.tb_pps4.TabIndex = 12
        Me.tb_pps4.Text = "0"
        '
        'Label12
        '
        Me.Label12.AutoEllipsis = True
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(23, 36)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(115, 17)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "# of Random Particles"
        '
        'MP_Select
        '
        Me.MP_Select.Controls.Add(Me.Panel7)
        Me.MP_Select.Location = New System.Drawing.Point(0, 0)
        Me.MP_Select.Name = "MP_Select"
        Me.MP_Select.Size = New System.Drawing.Size(0, 0)
        Me.MP_Select.Text = "MP_Select"
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Panel7.Controls.Add(Me.cb_gridnodes5)
        Me.Panel7.Controls.Add(Me.Label14)
        Me.Panel7.Controls.Add(Me.tb_segm_select)
        Me.Panel7.Controls.Add(Me.tb_rndPart5)
        Me.Panel7.Controls.Add(Me.Label6)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(0, 0)
        Me.Panel7.TabIndex = 15
        '
        'cb_gridnodes5
        '
        Me.cb_gridnodes5.AutoSize = True
        Me.cb_gridnodes5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.cb_gridnodes5.Location = New System.Drawing.Point(23, 56)
        Me.cb_gridnodes5.Name = "cb_gridnodes5"
        Me.cb_gridnodes5.Size = New System.Drawing.Size(101, 17)
        Me.cb_gridnodes5.TabIndex = 17
        Me.cb_gridnodes5.Text = "Use Grid Nodes"
        Me.cb_gridnodes5.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(23, 12)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(76, 13)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "# of Segments"
        '
        'tb_segm_select
        '
        Me.tb_segm_select.AcceptsReturn = True
        Me.tb_segm_select.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.tb_segm_select.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tb_segm_select.Location = New System.Drawing.Point(168, 11)
        Me.tb_segm_select.Name = "tb_segm_select"
        Me.tb_segm_select.ReadOnly = True
        Me.tb_segm_select.Size = New System.Drawing.Size(70, 20)
        Me.tb_segm_select.TabIndex = 15
        Me.tb_segm_select.Text = "0"
        '
        'tb_rndPart5
        '
        Me.tb_rndPart5.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.tb_rndPart5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tb_rndPart5.Location = New System.Drawing.Point(168, 35)
        Me.tb_rndPart5.Name = "tb_rndPart5"
        Me.tb_rndPart5.Size = New System.Drawing.Size(70, 20)
        Me.tb_rndPart5.TabIndex = 11
        Me.tb_rndPart5.Text = "0"
        '
        'Label6
        '
        Me.Label6.AutoEllipsis = True
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(23, 36)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(115, 17)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "# of Random Particles"
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(61, 37)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(25, 100)
        Me.Panel1.TabIndex = 207
        Me.Panel1.Visible = False
        '
        'SB
        '
        Me.SB.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.SB.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.SB.GripMargin = New System.Windows.Forms.Padding(0)
        Me.SB.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSLabel1, Me.pb})
        Me.SB.Location = New System.Drawing.Point(1, 226)
        Me.SB.Name = "SB"
        Me.SB.Size = New System.Drawing.Size(282, 22)
        Me.SB.SizingGrip = False
        Me.SB.TabIndex = 208
        '
        'TSLabel1
        '
        Me.TSLabel1.AutoSize = False
        Me.TSLabel1.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TSLabel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.TSLabel1.Name = "TSLabel1"
        Me.TSLabel1.Size = New System.Drawing.Size(222, 17)
        Me.TSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pb
        '
        Me.pb.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.pb.BackColor = System.Drawing.Color.Red
        Me.pb.ForeColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.pb.Margin = New System.Windows.Forms.Padding(0)
        Me.pb.Name = "pb"
        Me.pb.Size = New System.Drawing.Size(55, 22)
        Me.pb.Step = 1
        Me.pb.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pb.Visible = False
        '
        'btn_clearPolygon
        '
        Me.btn_clearPolygon.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btn_clearPolygon.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btn_clearPolygon.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.btn_clearPolygon.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_clearPolygon.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btn_clearPolygon.Location = New System.Drawing.Point(77, 102)
        Me.btn_clearPolygon.Name = "btn_clearPolygon"
        Me.btn_clearPolygon.Size = New System.Drawing.Size(88, 25)
        Me.btn_clearPolygon.TabIndex = 209
        Me.btn_clearPolygon.Text = "Clear Drawing"
        Me.btn_clearPolygon.UseVisualStyleBackColor = False
        '
        'lbl_TotPart
        '
        Me.lbl_TotPart.AutoSize = True
        Me.lbl_TotPart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lbl_TotPart.Location = New System.Drawing.Point(14, 4)
        Me.lbl_TotPart.Name = "lbl_TotPart"
        Me.lbl_TotPart.Size = New System.Drawing.Size(129, 13)
        Me.lbl_TotPart.TabIndex = 210
        Me.lbl_TotPart.Text = "Total Number of Particles:"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(1, 1)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer1.Panel1MinSize = 13
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.MenuStrip1)
        Me.SplitContainer1.Size = New System.Drawing.Size(282, 225)
        Me.SplitContainer1.SplitterDistance = 16
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 211
        '
        'SplitContainer3
        '
        Me.SplitContainer3.BackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Margin = New System.Windows.Forms.Padding(0)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.SplitContainer3.Panel1.Controls.Add(Me.Button1)
        Me.SplitContainer3.Panel1.Controls.Add(Me.lbl_kt3d)
        Me.SplitContainer3.Panel1MinSize = 100
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.SplitContainer3.Panel2.Controls.Add(Me.Button3)
        Me.SplitContainer3.Panel2.Controls.Add(Me.Button2)
        Me.SplitContainer3.Size = New System.Drawing.Size(282, 16)
        Me.SplitContainer3.SplitterDistance = 120
        Me.SplitContainer3.SplitterWidth = 1
        Me.SplitContainer3.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Location = New System.Drawing.Point(0, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(15, 16)
        Me.Button1.TabIndex = 174
        Me.Button1.UseVisualStyleBackColor = False
        '
        'lbl_kt3d
        '
        Me.lbl_kt3d.AutoSize = True
        Me.lbl_kt3d.Font = New System.Drawing.Font("Arial Rounded MT Bold", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_kt3d.ForeColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.lbl_kt3d.Location = New System.Drawing.Point(21, 0)
        Me.lbl_kt3d.Name = "lbl_kt3d"
        Me.lbl_kt3d.Size = New System.Drawing.Size(99, 12)
        Me.lbl_kt3d.TabIndex = 200
        Me.lbl_kt3d.Text = "Custom Particles"
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Button3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.Font = New System.Drawing.Font("Arial", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Button3.Location = New System.Drawing.Point(131, 0)
        Me.Button3.Margin = New System.Windows.Forms.Padding(0)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(15, 16)
        Me.Button3.TabIndex = 207
        Me.Button3.Text = "--"
        Me.Button3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Maroon
        Me.Button2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Button2.Location = New System.Drawing.Point(146, 0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(15, 16)
        Me.Button2.TabIndex = 205
        Me.Button2.Text = "X"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'SplitContainer4
        '
        Me.SplitContainer4.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 23)
        Me.SplitContainer4.Name = "SplitContainer4"
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.SplitContainer4.Panel1.Controls.Add(Me.Panel8)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.SplitContainer4.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer4.Panel2Collapsed = True
        Me.SplitContainer4.Size = New System.Drawing.Size(282, 185)
        Me.SplitContainer4.SplitterDistance = 257
        Me.SplitContainer4.TabIndex = 210
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Panel8.Controls.Add(Me.PM1)
        Me.Panel8.Controls.Add(Me.Panel2)
        Me.Panel8.Controls.Add(Me.btn_add)
        Me.Panel8.Controls.Add(Me.btn_OK)
        Me.Panel8.Controls.Add(Me.btn_clear)
        Me.Panel8.Controls.Add(Me.btn_createshape)
        Me.Panel8.Controls.Add(Me.btn_cancel)
        Me.Panel8.Controls.Add(Me.btn_clearPolygon)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(282, 185)
        Me.Panel8.TabIndex = 212
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Panel2.Controls.Add(Me.lbl_TotPart)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 164)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(282, 21)
        Me.Panel2.TabIndex = 211
        '
        'MenuStrip1
        '
        Me.MenuStrip1.AutoSize = False
        Me.MenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.MenuStrip1.GripMargin = New System.Windows.Forms.Padding(0)
        Me.MenuStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSBtn_polyline, Me.TSBtn_polygon, Me.TSBtn_RegPolygon, Me.TSBtn_Rectangle, Me.TSBtn_Select})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.MenuStrip1.Size = New System.Drawing.Size(282, 23)
        Me.MenuStrip1.TabIndex = 12
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'TSBtn_polyline
        '
        Me.TSBtn_polyline.AutoSize = False
        Me.TSBtn_polyline.CheckOnClick = True
        Me.TSBtn_polyline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBtn_polyline.Image = My.Resources.Resources.polyline
        Me.TSBtn_polyline.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtn_polyline.Name = "TSBtn_polyline"
        Me.TSBtn_polyline.Size = New System.Drawing.Size(35, 20)
        Me.TSBtn_polyline.Text = "Polyline"
        '
        'TSBtn_polygon
        '
        Me.TSBtn_polygon.AutoSize = False
        Me.TSBtn_polygon.CheckOnClick = True
        Me.TSBtn_polygon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBtn_polygon.Image = My.Resources.Resources.polygon
        Me.TSBtn_polygon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtn_polygon.Name = "TSBtn_polygon"
        Me.TSBtn_polygon.Size = New System.Drawing.Size(35, 20)
        Me.TSBtn_polygon.Text = "Custom Polygon"
        '
        'TSBtn_RegPolygon
        '
        Me.TSBtn_RegPolygon.AutoSize = False
        Me.TSBtn_RegPolygon.CheckOnClick = True
        Me.TSBtn_RegPolygon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBtn_RegPolygon.Image = My.Resources.Resources.hexagon
        Me.TSBtn_RegPolygon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtn_RegPolygon.Name = "TSBtn_RegPolygon"
        Me.TSBtn_RegPolygon.Size = New System.Drawing.Size(35, 20)
        Me.TSBtn_RegPolygon.Text = "n-sided Regular Polygon"
        '
        'TSBtn_Rectangle
        '
        Me.TSBtn_Rectangle.AutoSize = False
        Me.TSBtn_Rectangle.CheckOnClick = True
        Me.TSBtn_Rectangle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBtn_Rectangle.Image = My.Resources.Resources.rectangle
        Me.TSBtn_Rectangle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtn_Rectangle.Name = "TSBtn_Rectangle"
        Me.TSBtn_Rectangle.Size = New System.Drawing.Size(35, 20)
        Me.TSBtn_Rectangle.Text = "Rectangle"
        '
        'TSBtn_Select
        '
        Me.TSBtn_Select.AutoSize = False
        Me.TSBtn_Select.CheckOnClick = True
        Me.TSBtn_Select.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBtn_Select.Image = CType(resources.GetObject("TSBtn_Select.Image"), System.Drawing.Image)
        Me.TSBtn_Select.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtn_Select.Name = "TSBtn_Select"
        Me.TSBtn_Select.Size = New System.Drawing.Size(35, 20)
        Me.TSBtn_Select.Text = "Select Existing Polygon Shape"
        '
        'frmCustomPL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(284, 249)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.SB)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmCustomPL"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Text = "Custom Particles"
        Me.TopMost = True
        Me.PM1.ResumeLayout(False)
        Me.MP_Polyline.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.MP_Polygon.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.MP_RegPolygon.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.dd_sides, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MP_Rectangle.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.MP_Select.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.SB.ResumeLayout(False)
        Me.SB.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        Me.SplitContainer4.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_add As System.Windows.Forms.Button
    Friend WithEvents btn_clear As System.Windows.Forms.Button
    Friend WithEvents tb_pps As System.Windows.Forms.TextBox
    Friend WithEvents tb_segm As System.Windows.Forms.TextBox
    Friend WithEvents tb_TotPart As System.Windows.Forms.TextBox
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_createshape As System.Windows.Forms.Button
    Friend WithEvents PM1 As PanelManager.Controls.PanelManager
    Friend WithEvents MP_Polyline As PanelManager.Controls.ManagedPanel
    Friend WithEvents MP_Polygon As PanelManager.Controls.ManagedPanel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MP_RegPolygon As PanelManager.Controls.ManagedPanel
    Friend WithEvents MP_Rectangle As PanelManager.Controls.ManagedPanel
    Friend WithEvents tb_rndPart As System.Windows.Forms.TextBox
    Friend WithEvents tb_rndPart2 As System.Windows.Forms.TextBox
    Friend WithEvents dd_sides As System.Windows.Forms.NumericUpDown
    Friend WithEvents SB As System.Windows.Forms.StatusStrip
    Friend WithEvents TSLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pb As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents btn_clearPolygon As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tb_segm2 As System.Windows.Forms.TextBox
    Friend WithEvents tb_pps2 As System.Windows.Forms.TextBox
    Friend WithEvents tb_pps3 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_TotPart As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lbl_kt3d As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tb_rndPart4 As System.Windows.Forms.TextBox
    Friend WithEvents tb_pps4 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents MP_Select As PanelManager.Controls.ManagedPanel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents tb_rndPart5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents tb_segm_select As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TSBtn_polyline As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBtn_polygon As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBtn_RegPolygon As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBtn_Rectangle As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBtn_Select As System.Windows.Forms.ToolStripButton
    Friend WithEvents cb_gridnodes5 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_gridnodes As System.Windows.Forms.CheckBox
    Friend WithEvents cb_gridnodes2 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_gridnodes4 As System.Windows.Forms.CheckBox
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
End Class
