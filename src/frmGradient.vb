' Runs a gradient-measuring session on the MapWindow map and keeps the shared session flags in
' step. Load sets m_GetGrad and MeasuringCurrently, starts empty PolyX and PolyY lists, clears
' drawing m_hDraw and puts the map cursor into selection mode. Closing clears the measuring and
' point drawings, restores selection mode and shows mKT3D again, and disposal then clears m_hDraw
' and releases mGE. drawpoints_all plots every column of all_part as a screen dot, and Button4
' empties the ZedGraph chart.
Option Explicit On

Imports System.Math
Imports MapWinGIS
Imports MapWindow
Imports System.Runtime.InteropServices
Imports ZedGraph
Imports System.Drawing

Public Class frmGradient

#Region "Variables"
    Private ptrRegion As IntPtr

    Private m_CursorMode As tkCursorMode
#End Region

#Region "Mouse Position"
    Private m_Cursor As tkCursor

    Private _MouseDown As Boolean
    Private _MouseX As Integer
    Private _MouseY As Integer

#End Region

#Region "Call Function of DLL PtInRegion in gdi32"
    ''' <summary>
    ''' Returns nonzero when pixel (X, Y) lies inside the GDI region hRgn, and zero otherwise.
    ''' </summary>
    Private Declare Function PtInRegion Lib "gdi32" (ByVal hRgn As IntPtr, ByVal X As Integer, ByVal Y As Integer) As Integer
#End Region

#Region "frmGridExtend_Disposed"
    Private Sub frmGridExtend_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        g_MW.View.Draw.ClearDrawing(mPublics.m_hDraw)
        mGE = Nothing
        m_GetGrad = False
        MeasuringCurrently = False
    End Sub
#End Region

#Region "frmGridExtend_FormClossing"
    Private Sub frmGridExtend_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A handle of -1 means no drawing exists. Each handle is reset after clearing, so a later
        ' check will not clear the same drawing again.
        If MeasuringDrawing <> -1 Then g_MW.View.Draw.ClearDrawing(MeasuringDrawing) : MeasuringDrawing = -1
        If PointsDrawing <> -1 Then g_MW.View.Draw.ClearDrawing(PointsDrawing) : PointsDrawing = -1
        If PointsDrawingAll <> -1 Then g_MW.View.Draw.ClearDrawing(PointsDrawingAll) : PointsDrawingAll = -1
        g_MW.View.CursorMode = tkCursorMode.cmSelection
        m_GetGrad = False

        mKT3D.Show()
    End Sub
#End Region

#Region "frmGridExtend_Load"

    Private Sub frmGridExtend_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_GetGrad = True
        MeasuringCurrently = True
        PolyX = New ArrayList()
        PolyY = New ArrayList()
        g_MW.View.Draw.ClearDrawing(m_hDraw)
        g_MW.View.CursorMode = tkCursorMode.cmSelection
    End Sub
#End Region

#Region "Draw Points on map"
    Public Sub drawpoints_all()

        ' With this line and the next, PointsDrawingAll always ends up as a fresh
        ' screen-referenced drawing, whether or not an old one existed.
        If PointsDrawingAll <> -1 Then g_MW.View.Draw.ClearDrawing(PointsDrawingAll) : PointsDrawingAll = g_MW.View.Draw.NewDrawing(tkDrawReferenceList.dlScreenReferencedList)
        If PointsDrawingAll = -1 Then PointsDrawingAll = g_MW.View.Draw.NewDrawing(tkDrawReferenceList.dlScreenReferencedList)
        Dim sx As Integer
        Dim x As Double
        Dim y As Double
        Dim sy As Integer

        Try
            ' all_part holds projected X in row 0 and Y in row 1, one point per column. Three
            ' points give an upper bound of 2, so i runs 0 to 2.
            For i = 0 To all_part.GetUpperBound(1)

                ' The drawing is screen-referenced, so map coordinates must be converted to pixels
                ' first.
                g_MW.View.ProjToPixel(all_part(0, i), all_part(1, i), x, y)
                ' Assigning a Double to an Integer rounds to the nearest value, with ties going to
                ' even: 10.5 becomes 10 and 11.5 becomes 12.
                sy = y
                sx = x
                g_MW.View.Draw.DrawCircle(sx, sy, 2, Color.DodgerBlue, True)
            Next
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Cancel and OK_Click"
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Close()
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Close()
    End Sub


#End Region

#Region "Mouse Position Left, Top, and Width Below 204 and Close"
    Private Sub SplitContainer2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        _MouseDown = False
    End Sub

    Private Sub SplitContainer2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If _MouseDown Then
            ' The form moves by the offset between the current cursor and the press point. Because
            ' e.X is relative to the moving control, the grab point stays under the cursor.
            Me.Left = Me.Left + (e.X - _MouseX)
            Me.Top = Me.Top + (e.Y - _MouseY)
        End If
    End Sub

    Private Sub SplitContainer2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.WindowState = FormWindowState.Minimized
    End Sub


    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' The curves are removed first and Invalidate then forces a repaint, so the empty chart
        ' shows at once.
        Me.ZG.GraphPane.CurveList.Clear()
        Me.ZG.Invalidate()
    End Sub

#End Region

End Class
