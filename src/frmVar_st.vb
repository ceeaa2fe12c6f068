' Holds the variogram form's state: shared plotting and rotation values, lag and direction
' parameters, default parameter, data and output file names, and two native routines in kt3ddll
' that each take a string and its length. The constructor only builds the form's controls.
Imports System.Runtime.InteropServices

Partial Public Class frmVar_st

    ''' <summary>
    ''' Shared, so all instances of this form read and write one copy of these values.
    ''' </summary>
    Public Shared xx, yy, p, xxt, yyt As Object
    Public Shared x1, y1, z1, x1t, y1t As Single
    Dim rad, deg As Single
    Public Shared nrot As Integer
    Private _MouseDown As Boolean
    Private _MouseX As Integer
    Private _MouseY As Integer

    'Create tempory array
    Public dis(1, 1), gam(1, 1), mdis(1, 1), mgam(1, 1) As Double

    'Create tempory parameter values
    Public nlag As Integer

    Public stand As Integer
    Public ivtype As Integer

    'Create tempory param values
    Public ndir As Integer = 1

    Public nvar As Integer = 1
    Public xlag, xltol, azm, atol, bandwh, dip, dtol, bandwv As Double


    'Output File
    Public varfile As String = "gamv.par" 'paramter file
    Public vardatafl As String = "gamv.dat" 'Data file
    Public varoutfl As String = "gamv.out" 'Output file

    Public modelfile As String = "modelv.par"
    Public modeloutfl As String = "modelv.out"

    ''' <summary>
    ''' A Declare with no Ansi or Unicode modifier marshals the String as ANSI, so the integer
    ''' length travels separately.
    ''' </summary>
    Declare Sub gamvdll Lib "kt3ddll" (ByVal test As String, ByVal len As Integer)
    Declare Sub vmodel Lib "kt3ddll" (ByVal test As String, ByVal len As Integer)

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
