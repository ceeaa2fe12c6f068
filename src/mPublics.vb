''' <summary>
''' Globals shared by the plug-in, its forms and its modules.
''' </summary>
Partial Public Module mPublics

#Region "Enums and constants"
    ''' <summary>
    ''' Each value names one kind of event, and m_event_type holds the kind in use. A field of this
    ''' type starts at 0, which is Kriging.
    ''' </summary>
    Public Enum event_type
        Kriging
        TT_parttrack
        ME_parttrack
        Colorflood
        Capturezones
        CompositeTarget
        Importkbf
        Importcbf
    End Enum

    ''' <summary>
    ''' File types written into the FileType element of the XML sidecar and compared back as text.
    ''' </summary>
    Public Class fltype
        ''' <summary>
        ''' Each value is spelled the same as its constant's name, so a FileType read back as text
        ''' can be matched with = against these constants. A changed spelling stops matching text
        ''' already stored with the old one.
        ''' </summary>
        Public Const KT3D_parfile As String = "KT3D_parfile"
        Public Const KT3D_parfile_st As String = "KT3D_parfile_st"
        Public Const KT3D_ASCII_grid As String = "KT3D_ASCII_grid"
        Public Const KT3D_capture_grid As String = "KT3D_capture_grid"
        Public Const KT3D_capture_shape As String = "KT3D_capture_shape"
        Public Const KT3D_contour_shape As String = "KT3D_contour_shape"
        Public Const KT3D_parttrack_shape As String = "KT3D_parttrack_shape"
    End Class

    ''' <summary>
    ''' Names of the panels of PM_Tabs, as click_tab and pnl_Index look them up.
    ''' </summary>
    Public Class m_tab
        Public Const drift As String = "pnl_drift"
        Public Const grid As String = "pnl_grid"
        Public Const st As String = "pnl_st"
        Public Const pt As String = "pnl_partrack"
        ' The settings menu item (handler tsm_opt_Click) shows the options panel.
        Public Const sett As String = "pnl_opt"
        ''' <summary>
        ''' This has the same text as sett, so both constants select the one options panel.
        ''' </summary>
        Public Const opt As String = "pnl_opt"
        Public Const var As String = "pnl_var"
        Public Const info As String = "pnl_info"
    End Class

    ''' <summary>
    ''' Its two values share names with the dialog fields mTheis and mTheis_st. activefrm holds one
    ''' of them and starts at mTheis, which is 0.
    ''' </summary>
    Public Enum m_activeform
        mTheis
        mTheis_st
    End Enum
#End Region

#Region "Host, forms and map drawing"
    Public g_MW As MapWindow.Interfaces.IMapWin
    Public g_MapWindowForm As System.Windows.Forms.Form
    Public g_MWMenus As clsMenus
    ''' <summary>
    ''' Like the other form and dialog fields here, this holds Nothing until a form is assigned, so
    ''' a use before then throws a NullReferenceException.
    ''' </summary>
    Public mKT3D As frmKT3D
    Public mEvOpt As frmEvOpt
    Public mPL As frmCustomPL
    Public mBL As frmBoundLine
    Public mGrad As frmGradient
    Public mGE As frmGridExtent
    Public mXY As frmXY
    Public mTheis As dlg_Theis
    Public mTheis_st As dlg_Theis_st
    Public mCaptCol As frmCaptureColors
    Public activefrm As m_activeform

    ''' <summary>
    ''' read_txtfile and read_well_drift both read each file line into this shared buffer. wordparse
    ''' takes values off its front, so after a parse it holds only what is left of the line.
    ''' </summary>
    Public line As String
    Public msg As String
    Public m_summary As String
    Public stochastic As Boolean
    Public test As Integer
    Public save_type As String
    Public showdata As Boolean
    Public showeddata As Boolean
    Public create_xml As Boolean

    ''' <summary>
    ''' FromArgb with three arguments makes these colours fully opaque, with alpha 255.
    ''' </summary>
    Public sbDark As Color = Color.FromArgb(69, 75, 116)
    Public sbLight As Color = Color.FromArgb(216, 225, 242)
    Public sbMedLight As Color = Color.FromArgb(102, 116, 163)

    Public PolyX As New ArrayList
    Public PolyY As New ArrayList
    Public m_polyline(,) As Double
    Public m_polyline_points As Integer
    Public myshapeindex As Integer
    Public MeasuringDrawing As Integer = -1
    Public PointsDrawing As Integer = -1
    Public PointsDrawingAll As Integer = -1
    Public m_hDraw As Integer = -1
    Public MeasuringCurrently As Boolean
    Public MeasuringScreenPointStart As System.Drawing.Point
    Public MeasuringScreenPointFinish As System.Drawing.Point
    Public MeasuringStartX As Integer
    Public MeasuringStartY As Integer
    Public MeasuringTotalDistance As Integer
    Public m_start As Boolean
    Public m_customPL As Boolean
    Public m_GetBoundLine As Boolean
    Public m_GetGrad As Boolean
    Public m_GetGridExtend As Boolean
    Public m_GetXY As Boolean
    Public m_GetScreenPonds As Boolean
    Public m_refresh As Boolean
    Public getx As Double
    Public gety As Double

    Public M_Cursor_Handle As IntPtr
    Public m_Cursor2 As System.Windows.Forms.Cursor
    Public m_prevCursor As MapWinGIS.tkCursor
    Public m_prevCursormode As MapWinGIS.tkCursorMode
    Public m_prevCursor_handle As Integer
#End Region

#Region "Project and file names"
    ''' <summary>
    ''' openfile treats "noparfile" as no file chosen and shows an empty name box, so this start
    ''' value must stay in step with the text tested there.
    ''' </summary>
    Public xparfile As String = "noparfile"
    Public parfile As String
    Public defaultpath As String
    Public gridfile As String
    Public gridfiles() As String
    Public fnam As String
    Public q2dfile As String
    Public q3dfile As String
    Public ls2dfile As String
    Public p2dfile As String
    Public IRRpfile As String
    Public datafl As String
    Public outfl As String
    Public condfile As String
    Public kbfile As String
    Public cbfile As String
    Public extfl As String
    Public dbgfl As String
    Public jackfl As String
    Public startlocfl As String
    Public PartLoc_file As String
    Public UsedGridFile As String
    Public prjName As String
    Public timeunit As String
    Public volunit As String
    Public linunit As String
    Public m_notes As String
    Public m_MajorPart As Integer
    Public m_MinorPart As Integer
    Public m_BuildPart As Integer
#End Region

#Region "Kriging parameters"
    ''' <summary>
    ''' In a comma list with one As clause every name gets that type, so nx, ny and nz are all
    ''' Integer.
    ''' </summary>
    Public nx, ny, nz As Integer
    Public xmn, ymn, zmn As Double
    Public xmx, ymx, zmx, zmin As Double
    Public xsiz, ysiz, zsiz As Double
    Public nxdis, nydis, nzdis As Integer
    Public ndmin, ndmax, noct As Integer
    Public radius, radius1, radius2 As Single
    Public sang1, sang2, sang3 As Double
    Public ktype, koption, itrend, idbg, iktopt As Integer
    Public skmean As Double
    Public tmin, tmax As Double
    Public ixl, iyl, izl, ivrl, iextv As Integer
    Public ixlj, iylj, izlj, ivrlj, iextvj, iextve As Integer
    Public nst As Integer
    Public c0 As Double
    Public it() As Integer
    ''' <summary>
    ''' Each of these is an array of Single that stays Nothing until it is sized with ReDim.
    ''' </summary>
    Public cc(), aa(), aa1(), aa2(), ang1(), ang2(), ang3() As Single
    Public idrif1, idrif2, idrif3, idrif4, idrif5, idrif6, idrif7, idrif8, idrif9 As Long
    Public idrif10, idrif11, idrif12, idrif13, idrifa As Integer
    ''' <summary>Number of drift terms listed in ListViewDrift.</summary>
    Public ndrift As Integer = 13
    ''' <summary>Drift terms 1 to 13: column 1 the flag, column 2 the label shown in ListViewDrift.</summary>
    Public idrif(,) As Object = drift_table()
    Public catin(,,) As Double
    ''' <summary>The no-data value passed to every grid writer (the Surfer blank).</summary>
    Public blank As Double = 1.70141E+38
    Public minv, maxv As Double
    Public lX1_s, lY1_s, lX2_s, lY2_s As Double
    Public lX1_e, lY1_e, lX2_e, lY2_e As Double
    Public lX_s, lX_e, lY_s, lY_e As Double
    Public bundLine1, bundLine2 As Integer
    Public work_on_Line As Integer
#End Region

#Region "Particle tracking"
    Public totpart, nptp, nrx, nry, nparticles, estperc As Integer
    Public all_part(,) As Double
    Public npart(,) As Double
    Public xp(,), yp(,), tp(,) As Double
    Public ip() As Integer
    Public pirem(,) As Integer
    Public parray(,) As Object
    Public prow, pcol As Integer
    ''' <summary>Holds True (-1) or False (0); callers take Abs() of it as a row offset.</summary>
    Public pheader_exists As Integer
    Public temparray As Object
    Public dr, rxmn, rxmx, rymn, rymx As Double
    Public maxtime As Double
    Public iback, nrads, nout, PorZ As Integer
    Public cond, xprad, SinkS, stepsize, porosity As Double
    Public courant, roerr, tiny, safety, eps, vsmall As Double
    Public alpl, alpt As Double
    Public time_s, time_e As Date
#End Region

#Region "Events and binary result files"
    Public tot_num_event, num_selected_events As Integer
    Public m_events() As Object
    Public selected_events() As Object
    Public m_event_type As event_type
    Public breaktimes() As Double
    Public endtime As Date
    Public ix, iy, iz, itm As Integer
    Public ixmin, iymin, irot As Double
    Public idx(), idy() As Double
    Public itime() As Integer
    Public ikdata(,,) As Double
    Public icx, icy, icz, ictm As Integer
    Public icxmin, icymin, icrot As Double
    Public icdx(), icdy() As Double
    Public ictime() As Integer
    Public icapdata(,,) As Double
    Public selected_grids(,) As Object
    Public num_selected_grids As Integer
    Public use_contInterval As Boolean
    Public cntArray() As Double
#End Region

#Region "Drift data"
    ''' <summary>
    ''' read_well_drift fills an array of this shape through its own parameter of the same name:
    ''' seven columns, 0 to 6, and one row per well record.
    ''' </summary>
    Public weldriftdata(,) As Object
    Public Linedriftdata(,) As Object
    Public Ponddriftdata(,) As Object
    Public IRRPonddriftdata(,) As Object
    Public theiswelldata(,) As Object
    Public UniqueWells(,) As Object
    Public selected_wells(,) As Object
    Public selected_Theiswells(,) As Object
    Public selected_lines(,) As Object
    Public selected_Ponds As Object
    Public selected_IRRPonds As Object
    Public nwell As Integer
    Public oldwellnumber As Integer
    Public transm, storage, pumptime As Double
    Public n_linepoints As Integer
    Public selected_points As Integer

    Public WellsNames(,) As Object
    Public WellsColors(,) As Object
    Public capDescColors(,) As Object
    ''' <summary>Capture captions other than wells, as get_caption gives them.</summary>
    Public captDesc() As Object = {"Internal Stagnation", "Boundary", "2d-LineSink", "End of Stress Period", "Stagnation-gradient",
                                   "Stagnation-stepsize", "2d-Pond", "Maxtime-exceeded", "Nptp-exceeded"}
    Public selec_color As Color
#End Region

#Region "Imported tables"
    Public marray(,) As Object
    Public Data_array(,) As Object
    Public Data_array_st(,) As Object
    Public warray(,) As Object
    Public lrow, lcol As Integer
    ''' <summary>
    ''' write_LineDriftN and write_IRRponddrift pass Not header_exists on to Find_unique along with
    ''' the table they write.
    ''' </summary>
    Public header_exists As Boolean
    Public numsht As Integer
    Public listsheets() As String
    Public selected_sheet As Integer
    ''' <summary>Item 0 means no column; item i names spreadsheet column i, up to 256 for IV.</summary>
    Public colnames() As String = column_names()

    Private Function column_names() As String()
        ' n(256) declares 257 elements, 0 to 256.
        Dim n(256) As String
        n(0) = "None"
        For i As Integer = 1 To 256
            ' Past 26, a first letter is added from (i - 1) \ 26. i = 26 gives "Column Z". i = 27
            ' gives 26 \ 26 = 1, so Chr(65) = "A", and 26 Mod 26 = 0, also "A", so "Column AA". i
            ' = 256 gives 255 \ 26 = 9, "I", and 255 Mod 26 = 21, "V", so "Column IV".
            n(i) = "Column " & If(i > 26, Chr(64 + (i - 1) \ 26), "") & Chr(65 + (i - 1) Mod 26)
        Next
        Return n
    End Function
#End Region

#Region "Variogram forms"
    Public m_a_hmax, m_a_hmin, m_a_vert As Double
    Public m_cc, m_c0 As String
    Public m_ang1, m_ang2, m_ang3 As Decimal
    Public m_it As Integer
    Public vardim As Integer
#End Region

    ''' <summary>
    ''' Builds the idrif table: rows 1 to 13 each get flag 0 in column 1 and their label in column
    ''' 2.
    ''' </summary>
    Private Function drift_table() As Object(,)
        Dim labels() As String = {"Linear X", "Linear Y", "Linear Z", "Quadratic X", "Quadratic Y", "Quadratic Z",
                                  "Cross XY", "Cross XZ", "Cross YZ", "2-D well", "2-D line sink", "2-D pond", "2-D irregular pond"}
        ' Bounds of 13 and 3 give rows 0 to 13 and columns 0 to 3.
        Dim table(13, 3) As Object
        For k As Integer = 1 To 13
            table(k, 1) = 0
            ' labels is zero-based, so row k takes labels(k - 1). For example, row 10 gets "2-D
            ' well".
            table(k, 2) = labels(k - 1)
        Next
        Return table
    End Function

#Region "Grid conversion settings"
    ''' <summary>
    ''' These lists are created empty at start, so they are not Nothing unless reassigned.
    ''' </summary>
    Public g_Grids As New ArrayList
    Public g_Images As New ArrayList
    Public g_NewCellSize As Double
    Public g_Scheme As MapWinGIS.GridColorScheme
    Public g_newDataType As MapWinGIS.GridDataType
    Public g_newFormat As Integer
    Public g_newExt As String
    Public g_AddOutputToMW As Boolean
#End Region

End Module
