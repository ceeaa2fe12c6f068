Imports System.Globalization

''' <summary>
''' The program's start, as the README's start command runs it: the host stand-in's main window,
''' which loads the plug-in; its menu "KT3D_H2O" opens the plug-in's main window. Also the steps
''' and files the job tests share.
''' </summary>
Public Module Host
    Public Main As MapWindow.MainForm
    ''' <summary>The folder NewFolder made last.</summary>
    Public Folder As String

    ''' <summary>
    ''' Starts the host (once) and opens frmKT3D through the plug-in's menu, from a clean start: what
    ''' the last test left open is closed, the map emptied, and the plug-in's window (with nothing to
    ''' save) closed, so the menu opens a new one, whose data and drift arrays are emptied.
    ''' </summary>
    Public Function Open() As KT3D_H2O.frmKT3D
        UI.CloseLeftovers()
        UI.Run(Sub()
                   If Main Is Nothing OrElse Main.IsDisposed Then
                       Main = New MapWindow.MainForm()
                       Main.Show()
                       AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf Quit
                   End If
                   While Main.Layers.NumLayers > 0
                       Main.Layers.Remove(Main.Layers.GetHandle(0))
                   End While
                   If KT3D_H2O.mKT3D IsNot Nothing AndAlso Not KT3D_H2O.mKT3D.IsDisposed Then
                       KT3D_H2O.xparfile = "noparfile"
                       KT3D_H2O.mKT3D.Close()
                       KT3D_H2O.mKT3D.Dispose()
                   End If
                   Main.ClickMenu("mwKT3D_H2O")
                   KT3D_H2O.mKT3D.clean_arrays()
               End Sub)
        Return KT3D_H2O.mKT3D
    End Function

    ''' <summary>
    ''' At the end of the run the plug-in's window is closed with nothing to save and the UI
    ''' thread's loop ends (so the exit finds no window that asks to save the last project).
    ''' </summary>
    Private Sub Quit(ByVal sender As Object, ByVal e As EventArgs)
        UI.CloseLeftovers()
        UI.Run(Sub()
                   KT3D_H2O.xparfile = "noparfile"
                   Application.ExitThread()
               End Sub)
    End Sub

    ''' <summary>A new empty folder for a test's files; it becomes the current folder.</summary>
    Public Function NewFolder(ByVal name As String) As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "kt3dtest", name)
        If Directory.Exists(d) Then Directory.Delete(d, True)
        Directory.CreateDirectory(d)
        Directory.SetCurrentDirectory(d)
        Folder = d
        Return d
    End Function

    ''' <summary>File > New: a new project file (name, with or without extension) in a new folder of that name.</summary>
    Public Function FileNew(ByVal name As String) As KT3D_H2O.frmKT3D
        Dim f As KT3D_H2O.frmKT3D = Open()
        Dim d As String = NewFolder(name)
        UI.Answer("Enter name of KT3D Parameter File", UI.ChooseFile(Path.Combine(d, name)))
        UI.Run(Sub() f.mnu_New.PerformClick())
        Return f
    End Function

    ''' <summary>
    ''' A new project name &amp; ext (.xpar or .xpars) in a new folder, made as a user with no project
    ''' open makes it: by opening a data file (name.txt, the given lines).
    ''' </summary>
    Public Function NewProjectFromData(ByVal name As String, ByVal ext As String, ByVal lines As IEnumerable(Of String)) As KT3D_H2O.frmKT3D
        Dim f As KT3D_H2O.frmKT3D = Open()
        Dim d As String = NewFolder(name)
        File.WriteAllLines(Path.Combine(d, name & ".txt"), lines)
        UI.Answer("Select Data File", UI.ChooseFile(Path.Combine(d, name & ".txt")))
        UI.Answer("Enter name of KT3D Parameter File", UI.ChooseFile(Path.Combine(d, name & ext)))
        UI.Run(Sub()
                   f.open_datafile()
                   Assert.Equal(Path.Combine(d, name & ext), KT3D_H2O.xparfile)
               End Sub)
        Return f
    End Function

    ''' <summary>
    ''' A new project named name (.xpar, or .xpars with the events 15-Jan-2020 and 15-Jun-2020) in a
    ''' new folder, made by opening a head data file of the wells ("x,y,head,name", with a header row
    ''' unless header is False) from a window with no project; its grid 51 x 51 of 20 m from (0, 0), a
    ''' spherical variogram; the tracking panel opened from its toolbar button and set: K 100,
    ''' porosity 0.2, forward, polyline tracks, results overwritten and added to the map, no drift.
    ''' </summary>
    Public Function NewHeadProject(ByVal name As String, ByVal ext As String, ByVal wells() As String, Optional ByVal header As Boolean = True) As KT3D_H2O.frmKT3D
        Dim rows As New List(Of String)
        If header Then rows.Add(If(ext = ".xpars", "X,Y,Head,Well,Date", "X,Y,Head,Well"))
        For Each ev As String In If(ext = ".xpars", {",2020-01-15", ",2020-06-15"}, {""})
            rows.AddRange(wells.Select(Function(w) w & ev))
        Next
        Dim f As KT3D_H2O.frmKT3D = NewProjectFromData(name, ext, rows)
        UI.Run(Sub()
                   If Not header Then f.rb_noheader.PerformClick()
                   f.nx_box.Text = "51" : f.ny_box.Text = "51"
                   f.tb_xmn.Text = "0" : f.tb_ymn.Text = "0" : f.tb_xmx.Text = "1000" : f.tb_ymx.Text = "1000"
                   f.tb_xsiz.Text = "20" : f.tb_ysiz.Text = "20"
                   f.radius_box.Text = "5000" : f.radius1_box.Text = "5000"
                   f.it_combo.SelectedIndex = 0
                   f.tb_cc.Text = "1" : f.tb_c0.Text = "0" : f.tb_aa.Text = "2000" : f.tb_aa1.Text = "2000"
                   f.cb_ktype.SelectedIndex = 1
                   f.tsm_pt.PerformClick()
                   f.transmis_box.Text = "100" : f.porosity_box.Text = "0.2" : f.nptp_box.Text = "1000"
                   f.track_type.SelectedIndex = 0 : f.cb_shapetype.SelectedIndex = 0
                   f.cb_overwrite.Checked = True : f.cb_add2Map.Checked = True
                   f.idrif10_box.Text = "0"
               End Sub)
        Return f
    End Function

    ''' <summary>
    ''' In Edit Capture Colors (UI thread): a right-click on the colour of row r opens dlgColorP, whose
    ''' Choose gets the colour c from the colour dialog; OK keeps it.
    ''' </summary>
    Public Sub PickCaptureColour(ByVal r As Integer, ByVal c As Drawing.Color)
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        UI.WhenOpen("dlgColorP", Sub(d)
                                     CType(d, KT3D_H2O.dlgColorP).btn_choose.PerformClick()
                                     CType(d, KT3D_H2O.dlgColorP).OK_Button.PerformClick()
                                 End Sub)
        UI.WhenOpen("DialogForm", Sub(d)
                                      CType(d.GetType().GetField("owner", flags).GetValue(d), ColorDialog).Color = c
                                      UI.AllControls(d).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "OK").PerformClick()
                                  End Sub)
        GetType(DataGridView).GetMethod("OnCellMouseClick", flags).Invoke(KT3D_H2O.mPublics.mCaptCol.DGV_grdfiles,
            {New DataGridViewCellMouseEventArgs(1, r, 5, 5, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))})
    End Sub

    ''' <summary>The files of the host's layers, with "/".</summary>
    Public Function LayerFiles() As List(Of String)
        Dim l As New List(Of String)
        UI.Run(Sub()
                   For i As Integer = 0 To Main.Layers.NumLayers - 1
                       l.Add(Main.Layers.Item(Main.Layers.GetHandle(i)).FileName.Replace("\"c, "/"c))
                   Next
               End Sub)
        Return l
    End Function

    ''' <summary>A number as written to the input files.</summary>
    Public Function Fmt(ByVal v As Double) As String
        Return v.ToString("R", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>An ESRI ASCII grid in the test's folder: nc x nr nodes of d from (x0, y0), values h(x, y).</summary>
    Public Sub WriteGrid(ByVal name As String, ByVal h As Func(Of Double, Double, Double), Optional ByVal nc As Integer = 51, Optional ByVal nr As Integer = 51, Optional ByVal d As Double = 20, Optional ByVal x0 As Double = 0, Optional ByVal y0 As Double = 0)
        Dim sb As New Text.StringBuilder("NCOLS " & nc & vbLf & "NROWS " & nr & vbLf & "XLLCENTER " & Fmt(x0) & vbLf & "YLLCENTER " & Fmt(y0) & vbLf & "DX " & Fmt(d) & vbLf & "DY " & Fmt(d) & vbLf & "NODATA_VALUE -9999" & vbLf)
        For r As Integer = nr - 1 To 0 Step -1
            sb.Append(String.Join(" ", Enumerable.Range(0, nc).Select(Function(c) Fmt(h(x0 + d * c, y0 + d * r))))).Append(vbLf)
        Next
        File.WriteAllText(Path.Combine(Folder, name), sb.ToString())
    End Sub

    ''' <summary>An ESRI ASCII grid read back: its header keys (upper case) and the value at (x, y).</summary>
    Public Function ReadAsc(ByVal file As String, ByRef h As Dictionary(Of String, Double)) As Func(Of Double, Double, Double)
        Dim t() As String = IO.File.ReadAllText(file).Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        Dim hd As New Dictionary(Of String, Double)
        Dim k As Integer = 0
        While Char.IsLetter(t(k)(0))
            hd(t(k).ToUpper()) = Double.Parse(t(k + 1), CultureInfo.InvariantCulture)
            k += 2
        End While
        h = hd
        Dim nc As Integer = CInt(hd("NCOLS")), nr As Integer = CInt(hd("NROWS"))
        Dim v As Double() = t.Skip(k).Take(nc * nr).Select(Function(s1) Double.Parse(s1, CultureInfo.InvariantCulture)).ToArray()
        Assert.Equal(nc * nr, v.Length)
        Return Function(x, y) v((nr - 1 - CInt(Math.Round((y - hd("YLLCENTER")) / hd("DY")))) * nc + CInt(Math.Round((x - hd("XLLCENTER")) / hd("DX"))))
    End Function
End Module
