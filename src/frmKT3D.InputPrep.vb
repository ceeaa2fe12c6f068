Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

    '   Create infile datafile name

    Public Function create_infile(ByRef datafile As String) As Boolean
        ' Sets the process-wide working directory, so a relative datafile name is written under
        ' defaultpath.
        System.IO.Directory.SetCurrentDirectory(defaultpath)
        ' Output columns: 1 = x, 2 = y, 3 = value, 4 and 5 = optional name or extra variable;
        ' index 0 is left unused.
        Dim maxdim As Integer = 3 'Using X, Y, Z and a variable
        Dim variable_col As Integer = 0 'Column of the name or extra variable
        Dim X_col, Y_col, Z_col As Integer 'Columns of the variable, x and y
        '   Array to count along (starting with 1; incremented before use)
        Dim count As Integer
        variable_col = 0

        '   Which variable (include, if any, selected for threshold variable
        If cb_wname.SelectedIndex > 0 Or cb_iextv.SelectedIndex > 0 Then
            maxdim = 4
        End If
        ' Both selected needs two extra columns. For example, name plus extra variable gives
        ' maxdim 5.
        If cb_wname.SelectedIndex > 0 And cb_iextv.SelectedIndex > 0 Then
            maxdim = 5
        End If

        '  Which is x, y, z and variable?
        X_col = cb_ivrl.SelectedIndex
        ' Column mapping as coded: cb_ixl feeds output x, cb_iyl feeds y and cb_ivrl feeds the
        ' value column.
        Y_col = cb_ixl.SelectedIndex
        Z_col = cb_iyl.SelectedIndex
        ' The second dimension of marray indexes rows; marray(0, j) holds the row's selection
        ' flag.
        lrow = marray.GetUpperBound(1)  'Identify the maximum
        count = 0
        '   Deal with header
        If header_exists Then
            ' Sized for every row, then trimmed to the selected count after the loop.
            ReDim Data_array(maxdim, marray.GetUpperBound(1))
            '   Populate x, y, z, cv arrays
            count = 0
            ' Starts at 1 because row 0 holds the header.
            For j = 1 To lrow
                If marray(0, j) = True Then
                    count = count + 1
                    If Not check_numeric(Y_col, j, marray) Then 'x
                        Return False
                    End If
                    ' count numbers only selected rows, so output rows are packed from 1 with no
                    ' gaps.
                    Data_array(1, count) = marray(Y_col, j)
                    If Not check_numeric(Z_col, j, marray) Then 'y
                        Return False
                    End If
                    Data_array(2, count) = marray(Z_col, j)
                    If Not check_numeric(X_col, j, marray) Then 'z
                        Return False
                    End If
                    Data_array(3, count) = marray(X_col, j)
                End If
            Next
            ' selected_points is set only on the header path.
            selected_points = count
            ' Preserve can only resize the last dimension, which is the row dimension here.
            ReDim Preserve Data_array(maxdim, count)
            If cb_wname.SelectedIndex > 0 And cb_iextv.SelectedIndex = 0 Then
                '   populate wellname array
                count = 0
                variable_col = cb_wname.SelectedIndex
                For j = 1 To lrow
                    If marray(0, j) = True Then
                        count = count + 1
                        Data_array(4, count) = marray(variable_col, j)
                    End If
                Next
            ElseIf cb_wname.SelectedIndex = 0 And cb_iextv.SelectedIndex > 0 Then
                '   populate extra variable
                variable_col = cb_iextv.SelectedIndex
                count = 0
                For j = 1 To lrow
                    If marray(0, j) = True Then
                        If Not check_numeric(variable_col, j, marray) Then
                            Return False
                        End If
                        count = count + 1
                        Data_array(4, count) = marray(variable_col, j)
                    End If
                Next
            ElseIf cb_wname.SelectedIndex > 0 And cb_iextv.SelectedIndex > 0 Then
                variable_col = cb_wname.SelectedIndex
                ' X_col is reused here for the extra-variable column.
                X_col = cb_iextv.SelectedIndex
                count = 0
                For j = 1 To lrow
                    If marray(0, j) = True Then
                        If Not check_numeric(X_col, j, marray) Then
                            Return False
                        End If
                        count = count + 1
                        Data_array(4, count) = marray(X_col, j)
                        Data_array(5, count) = marray(variable_col, j)
                    End If
                Next
            End If
            '   Test for cutoff conversion of realizations to IK data
            If cb_ktype.SelectedIndex = 5 Then
                ' Indicator conversion must run before the file is written, because it overwrites
                ' the value column.
                If Not create_IK_Data() Then Return False
            End If
            '   Create the output text file 
            If Not WriteASCII_datafile_VB(datafile, Data_array) Then
                Return False
            End If
            '   to update ndmin and ndmax if necessary
            If CDbl(ndmax_box.Text) > count Then ndmax_box.Text = CStr(count)
            If CDbl(ndmin_box.Text) > count Then ndmin_box.Text = CStr(count)

        Else
            '   For the case of no header
            '   Populate x, y, z, cv arrays
            ReDim Data_array(maxdim, marray.GetUpperBound(1))
            count = 0
            ' Starts at 0 because there is no header row.
            For j = 0 To lrow
                If marray(0, j) = True Then
                    count = count + 1
                    '  check for numeric
                    If Not check_numeric_w_header(Y_col, j, marray) Then 'x
                        Return False
                    End If
                    Data_array(1, count) = marray(Y_col, j)
                    '  check for numeric
                    If Not check_numeric_w_header(Z_col, j, marray) Then 'y
                        Return False
                    End If
                    Data_array(2, count) = marray(Z_col, j)
                    '  check for numeric
                    If Not check_numeric_w_header(X_col, j, marray) Then 'z
                        Return False
                    End If
                    Data_array(3, count) = marray(X_col, j)
                End If
            Next
            ReDim Preserve Data_array(maxdim, count)
            If cb_wname.SelectedIndex > 0 And cb_iextv.SelectedIndex = 0 Then
                '   Populate name as secondary name
                count = 0
                variable_col = cb_wname.SelectedIndex
                For j = 0 To lrow
                    If marray(0, j) = True Then
                        count = count + 1
                        Data_array(4, count) = marray(variable_col, j)
                    End If
                Next
            ElseIf cb_wname.SelectedIndex = 0 And cb_iextv.SelectedIndex > 0 Then
                '   Populate extra variable - make sure it is numeric
                variable_col = cb_iextv.SelectedIndex
                count = 0
                For j = 0 To lrow
                    If marray(0, j) = True Then
                        If Not check_numeric_w_header(variable_col, j, marray) Then
                            Return False
                        End If
                        count = count + 1
                        Data_array(4, count) = marray(variable_col, j)
                    End If
                Next
            ElseIf cb_wname.SelectedIndex > 0 And cb_iextv.SelectedIndex > 0 Then
                'Populate name as secondary name and extra variable - make sure it is numeric
                variable_col = cb_wname.SelectedIndex
                X_col = cb_iextv.SelectedIndex
                count = 0
                For j = 0 To lrow
                    If marray(0, j) = True Then
                        If Not check_numeric_w_header(X_col, j, marray) Then
                            Return False
                        End If
                        count = count + 1
                        Data_array(4, count) = marray(X_col, j)
                        Data_array(5, count) = marray(variable_col, j)
                    End If
                Next
            End If
            '   Test for cutoff conversion of realizations to IK data
            If cb_ktype.SelectedIndex = 5 Then
                If Not create_IK_Data() Then Return False
            End If
            '   Create the output text file
            If Not WriteASCII_datafile_VB(datafile, Data_array) Then
                Return False
            End If
            '   to update ndmin and ndmax if necessary
            If CDbl(ndmax_box.Text) > count Then ndmax_box.Text = CStr(count)
            If CDbl(ndmin_box.Text) > count Then ndmin_box.Text = CStr(count)
        End If

        Return True
    End Function

    Public Function create_IK_Data() As Boolean
        Dim j As Double
        Try
            ' An empty or non-numeric threshold fails the conversion, and the Catch returns False.
            j = skmean_box.Text
            For i = 1 To Data_array.GetUpperBound(1)
                ' Values at or above the threshold become 1 and others 0. For example, with a
                ' threshold of 5, a value of 5 gives 1 and 4.9 gives 0.
                If Data_array(3, i) >= j Then
                    Data_array(3, i) = 1
                Else
                    Data_array(3, i) = 0
                End If
            Next
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Public Sub create_custom_start_loc(ByRef np As Integer, ByRef temparray As Object)
        '   Number of particles for each release point provided by user [from form]
        Dim nparticles As Integer = CInt(tb_nparticles.Text)
        Dim reldist As Double  'release distance from center of particles
        Dim reldistx, reldisty As Double  'release distance from center of particles in x & y directions
        Dim theta As Double  'release angle from center of particles
        Dim i0, j0, n As Integer 'counters
        Dim count As Integer 'number of particles
        Dim last_welldrift As Integer  'number of welldriftdata for looping
        Dim theta_rad As Double 'Angle in radians
        Dim offset As Double = 0.01 'Add this small offset to location of release point [first one seems to be free of particles]

        '   Last data in array is total number of non-drift particles; array starts at 1
        If Not stochastic Then
            last_welldrift = weldriftdata.GetUpperBound(1)
        Else
            last_welldrift = selected_wells.GetUpperBound(1)
        End If
        '   Ensure enough data for particles
        If nparticles < 1 Then
            ' This only prompts and the Sub continues. With 0 particles np is 0 and the inner loop
            ' never runs.
            MsgBox("Enter Number of particles per Envelope")
            Me.tb_nparticles.Focus()
        End If

        '   One store location for each release point
        np = nparticles * nrads * (last_welldrift + 1)

        '   Resize release series arrays
        ReDim temparray(1, np)

        '   Release location(s) in x & y directions
        count = 0
        ' The default ring spacing is the diagonal of one fifth of a cell. For example, xsiz =
        ' ysiz = 10 gives 2 and 2, so the spacing is about 2.83.
        reldistx = xsiz / 5.0
        reldisty = ysiz / 5.0
        '   Constant radial spacing given in form, otherwise use default
        If xprad <= 0.0 Then
            reldist = Math.Sqrt((reldistx ^ 2) + (reldisty ^ 2))
        Else
            reldist = xprad
        End If

        '   Loop for number of loaded welldriftdata
        If idrif10 Then
            ' Positions are filled only when idrif10 is set. Otherwise temparray keeps its new
            ' size with empty entries.
            For j0 = 0 To last_welldrift
                '   Loop for radial extent
                For i0 = 1 To nrads
                    ' Angles step evenly and the last one is 360, the same direction as 0. For
                    ' example, 4 particles give 90, 180, 270 and 360.
                    For n = 1 To nparticles
                        '   Angle in degrees
                        theta = (360 / nparticles) * n
                        '   Angle in radians
                        theta_rad = (Math.PI / 180) * theta
                        '   Store data in temparray
                        temparray(0, count + 1) = (((reldist * i0) * Math.Cos(theta_rad)) + weldriftdata(1, j0)) + offset
                        temparray(1, count + 1) = (((reldist * i0) * Math.Sin(theta_rad)) + weldriftdata(2, j0)) + offset
                        count = count + 1
                    Next n
                Next i0
            Next j0
        End If

    End Sub

End Class 'frmKT3D
