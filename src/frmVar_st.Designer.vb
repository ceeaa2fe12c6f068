<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVar_st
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

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents opendlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents savedlg As System.Windows.Forms.SaveFileDialog
    Friend WithEvents tb_xltol As System.Windows.Forms.TextBox
    Friend WithEvents tb_xlag As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents PM1 As PanelManager.Controls.PanelManager
    Friend WithEvents pnl_var As PanelManager.Controls.ManagedPanel
    Friend WithEvents pnl_model As PanelManager.Controls.ManagedPanel
    Friend WithEvents SplitContainer6 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSPBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZG As ZedGraph.ZedGraphControl
    Friend WithEvents nUD_nlag As System.Windows.Forms.NumericUpDown
    Friend WithEvents nUD_atol As System.Windows.Forms.NumericUpDown
    Friend WithEvents nUD_azm As System.Windows.Forms.NumericUpDown
    Friend WithEvents tb_bandwh As System.Windows.Forms.TextBox
    Friend WithEvents NUD_dtol As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_dip As System.Windows.Forms.NumericUpDown
    Friend WithEvents tb_bandwv As System.Windows.Forms.TextBox
    Friend WithEvents cb_stand As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cb_ivtype As System.Windows.Forms.ComboBox
    Friend WithEvents cb_autolag As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tb_maxdist As System.Windows.Forms.TextBox
    Friend WithEvents c0_box As System.Windows.Forms.TextBox
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents tb_aa2 As System.Windows.Forms.TextBox
    Friend WithEvents tb_aa1 As System.Windows.Forms.TextBox
    Friend WithEvents tb_aa As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cc_box As System.Windows.Forms.TextBox
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents it_combo As System.Windows.Forms.ComboBox
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_apply As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nUD_HA As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMIExp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMIMod As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents piccanvas As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents tb_ang2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents tb_ang3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents pnl_plunge As System.Windows.Forms.Panel
    Friend WithEvents pnl_vany As System.Windows.Forms.Panel
    Friend WithEvents pnl_hany As System.Windows.Forms.Panel
    Friend WithEvents nUD_VA As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents DGV_grdfiles As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sellect As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents GridFile As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
