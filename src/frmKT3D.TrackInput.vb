' Writes the text control file for the particle tracker: a grid header block, one stress-period
' line naming the grid, well and sink files, tracking parameters and tolerances, then the particle
' start locations, ending with the output name parttrack.asc. CreatePT_IN takes the grid size and
' origin from shared fields and only writes explicit points. CreatePT_IN2 reads them from the
' ASCII grid header and picks the stress line from the temp_idrif flags and the add-well box. It
' writes either a regular start grid or explicit points, returns success as a Boolean and sets np,
' nrx and nry for the caller. Both write through file number 11 and close it on success and on
' error.
Imports MapWinUtility
Imports System
Imports System.IO
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports ZedGraph

Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An error is shown in a message, and the lines already written stay in the file.
    ''' </summary>
    Public Sub CreatePT_IN(ByVal filein As String, ByVal np As Integer, ByVal pcoord As Object(,), _
                           ByRef xc As Integer, ByRef yc As Integer, ByVal inputGridFile As String)

        Try

            ' File number 11 stays open until the closing call below or the one in the handler.
            FileOpen(11, filein, OpenMode.Output, OpenAccess.Write)

            'stresses file
            PrintLine(11, "# Input file")

            ' A single grid is declared; ncol, nrow, xmn and ymn come from the shared grid fields,
            ' not from inputGridFile.
            line = "ngrd 1"
            PrintLine(11, line)

            line = "ncol " & nx
            PrintLine(11, line)

            line = "nrow " & ny
            PrintLine(11, line)

            line = "xmn " & xmn
            PrintLine(11, line)

            line = "ymn " & ymn
            PrintLine(11, line)

            line = "zmn 0."
            PrintLine(11, line)

            line = "# Grid File information using 1 line for each 'stress period'"
            PrintLine(11, line)

            ' Only idrif10 values of 1 or -1 name the well file q2dfile; otherwise the placeholder
            ' nowells.dat is written. Both cases use nosinks.dat, and maxtime prints with four
            ' decimals, so 5 becomes 5.0000.
            If idrif10 = 1 Or idrif10 = -1 Then
                line = Path.GetFileName(inputGridFile) & " " & q2dfile & " nosinks.dat " & Format(maxtime, "#0.0000")
            Else
                line = Path.GetFileName(inputGridFile) & " nowells.dat nosinks.dat " & Format(maxtime, "#0.0000")
            End If
            PrintLine(11, line)

            'parttrack.inp file
            line = "# Tracking information"
            PrintLine(11, line)

            ' The first field is the negated iback, followed by the step, search-radius and output
            ' settings.
            line = -iback & " " & nptp & " " & stepsize & " " & xprad & " " & _
                    nrads & " " & nout & " " & Format(maxtime, "#0.0000")
            PrintLine(11, line)

            ' In this layout courant and SinkS ride on the conductivity line.
            line = cond & " " & porosity & " " & courant & " " & SinkS

            ' With a non-positive cond the numeric line is printed here, and condfile is then
            ' printed as its own line by the shared print below; otherwise only the numeric line
            ' is written.
            If cond <= 0 Then
                PrintLine(11, line)

                line = condfile
            End If
            PrintLine(11, line)

            line = alpl & " " & alpt & " " & PorZ
            PrintLine(11, line)

            line = roerr & " " & tiny & " " & safety & " " & eps & " " & vsmall
            PrintLine(11, line)

            line = "# Particle Locations "
            PrintLine(11, line)

            ' When pcoord is the particle sheet and no header is flagged, row 0 is a particle, so
            ' one is added to np.
            line = "nparticles " & (np + If(pcoord Is parray, 1 - Abs(pheader_exists), 0))
            PrintLine(11, line)

            ' Rows run from index 0, or 1 when a header is flagged, through np inclusive. With np
            ' = 10 and a header, rows 1 to 10 give 10 points; without one, rows 0 to 10 give 11.
            For i = Abs(pheader_exists) To np
                line = pcoord(xc, i) & " " & pcoord(yc, i)
                PrintLine(11, line)
            Next

            line = "parttrack.asc"
            PrintLine(11, line)

            FileClose(11)

        Catch ex As Exception
            ' The message is shown instead of the error being passed up, so the caller gets no
            ' sign of failure.
            MsgBox(ex.Message)
            FileClose(11)
        End Try

    End Sub
    Public Function CreatePT_IN2(ByVal filein As String, ByVal nrow As Integer, ByVal pcoord As Object(,), _
                               ByRef xc As Integer, ByRef yc As Integer, ByRef inputGridFile As String, _
                               ByRef np As Integer, ByRef nrx As Integer, ByRef nry As Integer) As Boolean

        ' These locals hide the shared grid fields of the same names, so the header block below
        ' uses the values read from inputGridFile.
        Dim nx As Integer, ny As Integer, xmn As Double, ymn As Double, dx As Double, dy As Double

        ' Resetting this flag means the stress-line choice below treats the sink-from-flag-12 case
        ' as off.
        temp_idrif12 = 0
        ' A failed header read exits before the file is opened, and the function returns False.
        If get_headerASC(inputGridFile, nx, ny, xmn, ymn, dx, dy) = False Then Exit Function

        Try

            FileOpen(11, filein, OpenMode.Output, OpenAccess.Write)

            'stresses file
            PrintLine(11, "# Input file")

            line = "ngrd 1"
            PrintLine(11, line)

            line = "ncol " & nx
            PrintLine(11, line)

            line = "nrow " & ny
            PrintLine(11, line)

            line = "xmn " & xmn
            PrintLine(11, line)

            line = "ymn " & ymn
            PrintLine(11, line)

            line = "zmn 0."
            PrintLine(11, line)

            line = "# Grid File information using 1 line for each 'stress period'"
            PrintLine(11, line)

            ' Each block below can overwrite line, so the last match wins. For example, with
            ' temp_idrif10 = 0, temp_idrif11 set and the add-well box checked, the second block
            ' gives nowells.dat plus ls2dfile, and the add-well block then replaces it with
            ' q2dfile plus ls2dfile.
            If (temp_idrif10 = 0) And (temp_idrif11 = 0) And (temp_idrif12 = 0) And (cb_addWell.Checked = 0) Then
                line = Path.GetFileName(inputGridFile) & " nowells.dat nosinks.dat " & Format(maxtime, "#0.0000")
            Else
                If temp_idrif10 <> 0 Then
                    If ((temp_idrif11 <> 0) And (temp_idrif12 <> 0)) Then
                        line = Path.GetFileName(inputGridFile) & " " & q2dfile & " " & ls2dfile & " " & Format(maxtime, "#0.0000")
                    End If
                    If ((temp_idrif11 = 0) And (temp_idrif12 <> 0)) Then
                        line = Path.GetFileName(inputGridFile) & " " & q2dfile & " nosinks.dat " & Format(maxtime, "#0.0000")
                    End If
                    If ((temp_idrif11 <> 0) And (temp_idrif12 = 0)) Then
                        line = Path.GetFileName(inputGridFile) & " " & q2dfile & " " & ls2dfile & " " & Format(maxtime, "#0.0000")
                    End If
                    If ((temp_idrif11 = 0) And (temp_idrif12 = 0)) Then
                        line = Path.GetFileName(inputGridFile) & " " & q2dfile & " nosinks.dat " & Format(maxtime, "#0.0000")
                    End If
                End If
                If temp_idrif11 <> 0 Then
                    If ((temp_idrif10 <> 0) And (temp_idrif12 <> 0)) Then
                        line = Path.GetFileName(inputGridFile) & " " & q2dfile & " " & ls2dfile & " " & Format(maxtime, "#0.0000")
                    End If
                    If ((temp_idrif10 = 0) And (temp_idrif12 <> 0)) Then
                        line = Path.GetFileName(inputGridFile) & " nowells.dat " & ls2dfile & " " & Format(maxtime, "#0.0000")
                    End If
                    If ((temp_idrif10 <> 0) And (temp_idrif12 = 0)) Then
                        line = Path.GetFileName(inputGridFile) & " " & q2dfile & " " & ls2dfile & " " & Format(maxtime, "#0.0000")
                    End If
                    If ((temp_idrif10 = 0) And (temp_idrif12 = 0)) Then
                        line = Path.GetFileName(inputGridFile) & " nowells.dat " & ls2dfile & " " & Format(maxtime, "#0.0000")
                    End If
                End If
                If cb_addWell.Checked <> 0 Then
                    If temp_idrif11 <> 0 Then
                        line = Path.GetFileName(inputGridFile) & " " & q2dfile & " " & ls2dfile & " " & Format(maxtime, "#0.0000")
                    End If
                    If temp_idrif11 = 0 Then
                        line = Path.GetFileName(inputGridFile) & " " & q2dfile & " nosinks.dat " & Format(maxtime, "#0.0000")
                    End If
                End If
            End If
            PrintLine(11, line)

            'parttrack.inp file
            line = "# Tracking information"
            PrintLine(11, line)
            ' Only selection index 3 passes nparticles in the sixth field; every other choice
            ' writes -1 there.
            If cb_partloc_type.SelectedIndex = 3 Then
                line = iback & " " & nptp & " " & cond & " " & porosity & " " & stepsize & " " & nparticles & " " & _
                    xprad & " " & nrads & " " & nout & " " & Format(maxtime, "#0.0000")
            Else
                line = iback & " " & nptp & " " & cond & " " & porosity & " " & stepsize & " -1 " & xprad & " " & _
                       nrads & " " & nout & " " & Format(maxtime, "#0.0000")
            End If

            ' As in CreatePT_IN, a non-positive cond adds condfile as an extra line after the
            ' numeric one.
            If cond <= 0 Then
                PrintLine(11, line)

                line = condfile
            End If
            PrintLine(11, line)

            line = alpl & " " & alpt & " " & PorZ
            PrintLine(11, line)

            ' In this layout courant and SinkS are appended to the tolerance line rather than the
            ' conductivity line.
            line = roerr & " " & tiny & " " & safety & " " & eps & " " & vsmall & " " & courant & " " & SinkS
            PrintLine(11, line)

            line = "# Particle Locations "
            PrintLine(11, line)

            ' A zero nparticles means a regular start grid described by bounds and spacing. CDbl
            ' throws on non-numeric text, which is caught by the outer handler.
            If nparticles = 0 Then
                rxmn = CDbl(tb_rxmn.Text)
                rxmx = CDbl(tb_rxmx.Text)
                rymn = CDbl(tb_rymn.Text)
                rymx = CDbl(tb_rymx.Text)
                dr = CDbl(tb_dr.Text)
                ' The counts include both ends: xmn 0, xmx 100 and dr 10 give 11 columns; ymn 0,
                ' ymx 50 give 6 rows, so np is 66.
                nrx = Int((rxmx - rxmn) / dr) + 1
                nry = Int((rymx - rymn) / dr) + 1
                np = nrx * nry

                line = "space " & dr
                PrintLine(11, line)

                line = "xmn " & rxmn
                PrintLine(11, line)

                line = "xmx " & rxmx
                PrintLine(11, line)

                line = "ymn " & rymn
                PrintLine(11, line)

                line = "ymx " & rymx
                PrintLine(11, line)

                line = "parttrack.asc"
                PrintLine(11, line)
            Else
                ' mPublics.nx is named explicitly because the local nx hides the shared field.
                nrx = mPublics.nx
                Try
                    ' If this spacing-based count throws, nry falls back to the shared grid row
                    ' count.
                    nry = Int((rymx - rymn) / dr) + 1
                Catch ex As Exception
                    nry = mPublics.ny 'If random points is selected we don't need this
                End Try

                ' The count comes from nrow, not from the bounds of pcoord; without a header row,
                ' row 0 of the particle sheet (parray) is a particle too, while the start
                ' locations built in code keep row 0 empty.
                line = "nparticles " & (nrow + If(pcoord Is parray, 1 - Abs(pheader_exists), 0))
                PrintLine(11, line)

                If Not pheader_exists Then
                    Dim astemp As Integer = -Abs(pheader_exists)
                    ' With no header flagged, the start index works out to zero, so row 0 is
                    ' written; both loops run to the last column of pcoord rather than to nrow.
                    For i = astemp To pcoord.GetUpperBound(1)
                        line = pcoord(xc, i) & " " & pcoord(yc, i)
                        PrintLine(11, line)
                    Next
                Else
                    Dim astemp As Integer = Abs(pheader_exists)
                    For i = astemp To pcoord.GetUpperBound(1)
                        line = pcoord(xc, i) & " " & pcoord(yc, i)
                        PrintLine(11, line)
                    Next
                End If

                ' np becomes the number of particles written: with an upper bound of 50, a
                ' header at index 0 leaves 50, and the particle sheet with no header 51.
                np = pcoord.GetUpperBound(1) + If(pcoord Is parray, 1 - Abs(pheader_exists), 0)

                ' The output grid name closes the particle section in both branches.
                line = "parttrack.asc"
                PrintLine(11, line)

            End If

            FileClose(11)

        Catch ex As Exception
            ' The file is closed in the handler so number 11 is freed, and False tells the caller
            ' the file is incomplete.
            MsgBox(ex.Message)
            FileClose(11)
            Return False
        End Try

        Return True

    End Function

End Class
