Imports System.Type
Imports System.Math
Imports MapWinUtility
Imports KT3D_H2O.frmKT3D.SVMTypes
Imports ZedGraph
Imports KT3D_H2O.Kriging
Imports MapWinGeoProc.DataManagement
Imports MapWinGeoProc.ArrayFunctions

Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        ' These assignments run before InitializeComponent, so any handler raised while the
        ' designer sets control properties sees these values rather than the field defaults.
        LegendInfo = New XmlShapeLegendKT3D()
        filtypeisOK = True
        ' The status is kept as the text "False", not a Boolean, so any comparison against it has
        ' to use the string.
        m_status = "False"
        ' Nothing in this constructor clears busy, so the form is still marked busy when the
        ' constructor returns.
        busy = True

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed members are released only on an explicit Dispose; during finalization they may
        ' already have been collected.
        If disposing Then
            ' components stays Nothing when the designer has added no container-held components,
            ' so it must be checked before use.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is always called, whatever the value of disposing, so it can release its
        ' own window handle and controls.
        MyBase.Dispose(disposing)
    End Sub
    'Required by the Windows Form Designer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.   
    'Do not modify it using the code editor.
#End Region

End Class
