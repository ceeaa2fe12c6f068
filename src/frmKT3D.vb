' Declares the instance and shared state of the main KT3D form as one part of a partial class
' inheriting Windows Forms Form; no methods appear here, so every value is read and written by
' members in the class's other parts. Fields marked Shared are one copy across all instances of
' the form, while the rest belong to each instance and start at their type defaults (0, False or
' Nothing) until assigned. WithEvents control fields let handlers elsewhere in the class bind to
' them through Handles clauses. The Imports bring the project's shapefile, XML, grid, statistics
' and color-ramp utilities plus ZedGraph into scope.
#Region "Imports Statements"
Imports System.ComponentModel
Imports System.Threading
Imports System.Threading.Timer
Imports KT3D_H2O.Utilities.shapefile
Imports KT3D_H2O.Utilities.XML
Imports KT3D_H2O.Utilities.KT3D_
Imports KT3D_H2O.Utilities.SpatialStatistics
Imports KT3D_H2O.Utilities.Grid
Imports KT3D_H2O.Utilities.CustomColor_Ramp
Imports System.Threading.Thread
Imports ZedGraph

#End Region

#Region "Imports kt3d main module Entry class"
Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

#Region "Global Variables"

    ''' <summary>
    ''' Friend, so other code in the same assembly can read or replace the legend object; it is
    ''' Nothing until some member assigns it.
    ''' </summary>
    Friend LegendInfo As XmlShapeLegendKT3D
#Region "ToolStrip Renderer"

    ''' <summary>
    ''' Only code inside this class can raise this event with RaiseEvent; subscribers supply a
    ''' handler taking a sender and ToolStripRenderEventArgs.
    ''' </summary>
    Public Event RenderToolStripBorder As ToolStripRenderEventHandler
    ''' <summary>
    ''' Class-level Dim fields are private, and both of these stay Nothing until a member assigns
    ''' them.
    ''' </summary>
    Dim instance As ToolStripRenderer
    Dim handler As ToolStripRenderEventHandler
#End Region
#Region "Kriging Module"
    ''' <summary>
    ''' One line declares five Shared Object fields, so member access on them is late bound and
    ''' checked only at run time. Being Shared, a second open instance of this form reads and
    ''' overwrites the same values.
    ''' </summary>
    Public Shared xx As Object, yy As Object, p As Object, xxt As Object, yyt As Object
    ''' <summary>
    ''' These Shared Single coordinates start at 0 and, like the Object fields above, are one copy
    ''' for every form instance.
    ''' </summary>
    Public Shared x1 As Single
    Public Shared y1 As Single
    Public Shared z1 As Single
    Public Shared x1t As Single
    Public Shared y1t As Single
    ''' <summary>
    ''' Unlike the Shared coordinates, rad and deg are private to each form instance and start at 0.
    ''' </summary>
    Private rad As Single
    Private deg As Single
    Public Shared nrot As Integer


#Region "Threading Delegate"
    ''' <summary>
    ''' Public handle to a worker thread; code running on it must marshal any change to this form's
    ''' controls back to the thread that created them, for example with Invoke, as Windows Forms
    ''' requires.
    ''' </summary>
    Public m_tread As System.Threading.Thread
#End Region
#End Region

#Region "Form Events"
#Region "Timer Event Code for Status Bar"
    ''' <summary>
    ''' Holds the default Date value until a member stores a start time, so an elapsed time measured
    ''' before that does not reflect a real start.
    ''' </summary>
    Private _STime As Date
    ''' <summary>
    ''' Mouse-tracking state begins as False and 0 for each form instance.
    ''' </summary>
    Private _MouseDown As Boolean
    Private _MouseX As Integer
    Private _MouseY As Integer
    Private _startwidth As Integer
#End Region

#End Region

#Region "Extensions"
#Region "Variables"
    ''' <summary>
    ''' These Dim fields are private to the class and shared by all of its instance members, not by
    ''' separate method calls.
    ''' </summary>
    Dim layername As String
    Public datafile As String
    Dim statustext As String
    Dim gfname As String
    ''' <summary>
    ''' Created when the form instance is constructed, so every form holds its own MapWinGIS grid
    ''' object before any grid is opened.
    ''' </summary>
    Dim grid As New MapWinGIS.Grid
    Dim col As Integer
    Dim row As Integer
    Dim z As Single
    Private m_LayerHandle As Integer
    ''' <summary>
    ''' Because i and j live at class level, a method using them as counters sees any change made by
    ''' another method it calls that also uses them.
    ''' </summary>
    Dim i As Integer
    Dim j As Integer
    Dim er As Integer
    ''' <summary>
    ''' Nothing until assigned or ReDim'd, so reading its Length first throws a
    ''' NullReferenceException.
    ''' </summary>
    Dim m_header() As String
    Dim startloc As String
    Dim temp_idrif10 As Integer
    Dim temp_idrif11 As Integer
    Dim temp_idrif12 As Integer
    Dim temp_idrif13 As Integer
    ''' <summary>
    ''' Shapefile path strings stay Nothing until set; concatenating Nothing in Visual Basic yields
    ''' an empty string rather than an error.
    ''' </summary>
    Dim datafl_shapefile As String
    Dim welldrift_shapefile As String
    Dim ls2d_shapefile As String
    Dim pt_shapefile As String
    Dim IRRPonddrift_shapefile As String
    Dim ptrack_out As String
    Dim ptrack_in As String
    Dim Result As Boolean

    Dim idim As Integer
    Dim np As Integer
#End Region
#End Region
    ''' <summary>
    ''' Public layer, row and column bounds start at 0; nothing in these declarations keeps each
    ''' minimum at or below its maximum.
    ''' </summary>
    Public layminv As Integer
    Public laymaxv As Integer
    Public rowminv As Integer
    Public rowmaxv As Integer
    Public colminv As Integer
    Public colmaxv As Integer
    ''' <summary>
    ''' Starts as False until some member sets it.
    ''' </summary>
    Public filtypeisOK As Boolean
    Public m_status As String
    Public title As String
    Public Filter As String
    Dim busy As Boolean
    ''' <summary>
    ''' Holds the enum's zero value until assigned.
    ''' </summary>
    Dim lay_type As MapWindow.Interfaces.eLayerType
    ''' <summary>
    ''' WithEvents fields let handlers in other parts of the class attach with Handles clauses, and
    ''' reassigning a field moves those bindings to the new control.
    ''' </summary>
    Friend WithEvents stsbar As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents cb_shapetype As System.Windows.Forms.ComboBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents lbl_kt3d As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents DGV_excel As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_noheader As System.Windows.Forms.RadioButton
    Friend WithEvents rb_header As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_krig As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_track As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' These buttons are project-defined control types rather than standard Windows Forms controls.
    ''' </summary>
    Friend WithEvents LineWidthButton1 As KT3D_H2O.LineWidthButton
    Friend WithEvents LineStyleButton1 As KT3D_H2O.LineStyleButton
    Friend WithEvents PointStyleButton1 As KT3D_H2O.PointStyleButton
    Friend WithEvents ColorPickerButton1 As KT3D_H2O.ColorPickerButton
    Friend WithEvents ColorPickerButton2 As KT3D_H2O.ColorPickerButton
    Friend WithEvents cb_yloc As System.Windows.Forms.ComboBox
    Friend WithEvents cb_xloc As System.Windows.Forms.ComboBox
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents cb_partloc_type As System.Windows.Forms.ComboBox
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_New As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Open As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Save As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Export As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_2wd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_2dl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_contour As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_Excel2Shape As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewDataSetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Private container for non-visual components such as the dialogs and error provider declared
    ''' below.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents savedlg As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' Shows error icons beside controls once some member calls SetError for them.
    ''' </summary>
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents opendlg As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' Text boxes in this group hold the grid extents, cell sizes and cell counts as text, so
    ''' values read from them are parsed before numeric use.
    ''' </summary>
    Friend WithEvents Grid_def_group As System.Windows.Forms.GroupBox
    Friend WithEvents zsiz_box As System.Windows.Forms.TextBox
    Friend WithEvents tb_maxv As System.Windows.Forms.TextBox
    Friend WithEvents tb_ysiz As System.Windows.Forms.TextBox
    Friend WithEvents tb_minv As System.Windows.Forms.TextBox
    Friend WithEvents zmx_box As System.Windows.Forms.TextBox
    Friend WithEvents zmn_box As System.Windows.Forms.TextBox
    Friend WithEvents tb_xsiz As System.Windows.Forms.TextBox
    Friend WithEvents nz_box As System.Windows.Forms.TextBox
    Friend WithEvents tb_ymx As System.Windows.Forms.TextBox
    Friend WithEvents tb_ymn As System.Windows.Forms.TextBox
    Friend WithEvents ny_box As System.Windows.Forms.TextBox
    Friend WithEvents tb_xmx As System.Windows.Forms.TextBox
    Friend WithEvents tb_xmn As System.Windows.Forms.TextBox
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents nx_box As System.Windows.Forms.TextBox
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    ''' <summary>
    ''' The debug-file and output-file boxes are paired with the browse buttons declared beside
    ''' them.
    ''' </summary>
    Friend WithEvents dbgfl_box As System.Windows.Forms.TextBox
    Friend WithEvents outfl_box As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents outfl_but As System.Windows.Forms.Button
    Friend WithEvents dbgfl_but As System.Windows.Forms.Button
    Friend WithEvents btn_datafl As System.Windows.Forms.Button
    Friend WithEvents cb_iextv As System.Windows.Forms.ComboBox
    Friend WithEvents cb_ivrl As System.Windows.Forms.ComboBox
    Friend WithEvents cb_wname As System.Windows.Forms.ComboBox
    Friend WithEvents cb_iyl As System.Windows.Forms.ComboBox
    Friend WithEvents cb_ixl As System.Windows.Forms.ComboBox
    Friend WithEvents dbg_lvl_comb As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents datafl_box As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents idbg_box As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    ''' <summary>
    ''' Last of the designer control references; each stays Nothing until the form's initialization
    ''' creates it.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
#End Region
End Class
#End Region
