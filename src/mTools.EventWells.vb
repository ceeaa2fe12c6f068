' Filters tabular well and pond input into compact selection arrays and, for Theis wells, adds
' mirror-image wells across up to two straight boundary lines. Each input array is indexed
' (attribute row, record column). The selection routines keep only records whose row 0 flag is
' True and whose rate entry is nonzero, copy them into a buffer of 2^16+1 columns, and then shrink
' it with ReDim Preserve to the number found. All three selection functions reset the module-level
' nwell, advance it, and return it, so nwell holds the count from whichever of them ran last.
' find_event_Addwells takes its boundary endpoints from lX1_s…lY2_e and its options from mKT3D,
' and it uses leng for the boundary lengths.
Partial Module mTools
#Region "find evet features"
    ''' <summary>
    ''' Builds a 7-row selection in which rows 0-5 are copied from the source and row 6 holds a type
    ''' label. Real wells fill columns 0 to nwell-1 and image wells follow them. The return value
    ''' counts only real wells, and maxdrift_w_s is neither read nor written here.
    ''' </summary>
    Function find_event_Addwells(ByVal selected_event As Object, ByRef theiswell_data(,) As Object, ByRef selected_Theiswells As Object, ByRef maxdrift_w_s As Integer) As Integer

        ' Variables for the calculations after known distance and angles
        Dim X_i1 As Double
        Dim Y_i1 As Double
        Dim X_i2 As Double
        Dim Y_i2 As Double


        Dim dist As Double = 0
        Dim segment_distance As Double
        Dim angle As Double = 0
        Dim P As Integer = 0
        Dim X_SP As Double
        Dim Y_SP As Double

        Dim counter1 As Integer = 0
        Dim counter_new As Integer = 0
        ' Last column index of the source, so the loops below visit every record including the
        ' final one.
        Dim n_well As Integer = theiswell_data.GetUpperBound(1)


        ' Fixed capacity of 65537 columns, shared by the real wells and their images, and trimmed
        ' at the end.
        selected_Theiswells = New Object(6, 0 To 2 ^ 16) {}
        nwell = 0

        ' The stochastic branch adds one filter: row 6 of the source must hold a date equal to
        ' selected_event after both values go through ToDateTime.
        If stochastic = True Then
            ' in the stochatic case we want to use previous active model well that has been selected for use in the execution
            For i As Integer = 0 To n_well
                If Convert.ToDateTime(theiswell_data(6, i)) = Convert.ToDateTime(selected_event) Then
                    ' Rows with a zero rate are skipped even when active, so every selected well
                    ' is labelled either Extraction or Injection.
                    If theiswell_data(3, i) <> 0 And theiswell_data(0, i) = True Then

                        For j = 0 To 5
                            selected_Theiswells(j, nwell) = theiswell_data(j, i)
                        Next

                        If selected_Theiswells(3, nwell) < 0 Then
                            selected_Theiswells(6, nwell) = "Extraction"
                        Else
                            selected_Theiswells(6, nwell) = "Injection"
                        End If

                        ' Row 5 may arrive as a Boolean or as a letter. True or "r"/"R" becomes
                        ' "R", and False or "n"/"N" becomes "N". Any other value is left as it is.
                        If selected_Theiswells(5, nwell).ToString = "True" Or LCase(selected_Theiswells(5, nwell).ToString) = "r" Then
                            selected_Theiswells(5, nwell) = "R"
                        ElseIf selected_Theiswells(5, nwell).ToString = "False" Or LCase(selected_Theiswells(5, nwell).ToString) = "n" Then
                            selected_Theiswells(5, nwell) = "N"
                        End If
                        nwell = nwell + 1
                        ' P is the next free column. After this loop it equals nwell, so image
                        ' wells are appended directly after the real ones.
                        P = P + 1
                    End If
                End If
            Next
        Else ' in a not stochastic then we will take the information of the main form
            For i As Integer = 0 To n_well
                If theiswell_data(3, i) <> 0 And theiswell_data(0, i) = True Then

                    For j = 0 To 5
                        selected_Theiswells(j, nwell) = theiswell_data(j, i)
                    Next

                    If selected_Theiswells(3, nwell) < 0 Then
                        selected_Theiswells(6, nwell) = "Extraction"
                    Else
                        selected_Theiswells(6, nwell) = "Injection"
                    End If

                    If selected_Theiswells(5, nwell).ToString = "True" Or LCase(selected_Theiswells(5, nwell).ToString) = "r" Then
                        selected_Theiswells(5, nwell) = "R"
                    ElseIf selected_Theiswells(5, nwell).ToString = "False" Or LCase(selected_Theiswells(5, nwell).ToString) = "n" Then
                        selected_Theiswells(5, nwell) = "N"
                    End If
                    nwell = nwell + 1
                    P = P + 1
                End If
            Next

        End If

        If mKT3D.cb_addWell.Checked = True Then
            '' loop for the add wells
            If mKT3D.CB_boundary1.SelectedIndex > 0 Then

                ' dist is the length of boundary 1 and is later the divisor for the perpendicular
                ' distance.
                dist = leng(lX1_s, lY1_s, lX1_e, lY1_e)

                ' These branches give angle as the direction of the boundary from its start point
                ' to its end point, picking the quadrant from the signs of dx and dy. For a
                ' vertical line, dy/0 becomes ±Infinity, 1/Infinity becomes 0, and angle becomes
                ' ±π/2.
                If lX1_s < lX1_e Then
                    angle = -(Math.Atan((lY1_e - lY1_s) / (lX1_s - lX1_e)))
                ElseIf lY1_s <= lY1_e Then
                    angle = Math.Atan(1 / (((lY1_e - lY1_s) / (lX1_s - lX1_e)))) + (Math.Acos(0))
                Else
                    angle = Math.Atan(1 / (((lY1_e - lY1_s) / (lX1_s - lX1_e)))) - (Math.Acos(0))
                End If

                For i = 0 To nwell - 1

                    X_SP = selected_Theiswells(1, i)
                    Y_SP = selected_Theiswells(2, i)

                    ' This is the cross product of the boundary vector and the start-to-well
                    ' vector divided by the length, which gives the well's signed perpendicular
                    ' distance with its sign flipped. For a boundary from (0,0) to (10,0) and a
                    ' well at (3,4): (10·(0−4) − (0−3)·0)/10 = −4.
                    segment_distance = ((lX1_e - lX1_s) * (lY1_s - Y_SP) - (lX1_s - X_SP) * (lY1_e - lY1_s)) / dist


                    ' Moving twice that distance along the normal (−sin, cos) reflects the well
                    ' across the line. In the example, angle = 0, so the offset is (0, −8) and the
                    ' image lands at (3,−4).
                    X_i1 = -(Math.Sin(angle)) * 2 * segment_distance
                    Y_i1 = (Math.Cos(angle)) * 2 * segment_distance


                    selected_Theiswells(1, P) = X_SP + X_i1
                    selected_Theiswells(2, P) = Y_SP + Y_i1

                    ' Only rate, name and flag are carried over. Row 0 of an image column stays
                    ' unset, and the name gets a suffix that marks which boundary produced it.
                    For j = 3 To 5
                        selected_Theiswells(j, P) = selected_Theiswells(j, i)
                    Next

                    selected_Theiswells(4, P) = selected_Theiswells(4, P) & "_I1"
                    selected_Theiswells(6, P) = "ImageWell"

                    ' Selection 2 gives the image the opposite rate. Any other nonzero selection
                    ' keeps the real well's rate.
                    If mKT3D.CB_boundary1.SelectedIndex = 2 Then
                        selected_Theiswells(3, P) = -selected_Theiswells(3, i)
                    End If

                    P = P + 1

                Next

            End If

            If mKT3D.CB_boundary2.SelectedIndex > 0 Then

                ' counter_new is computed here but not read again in this function.
                counter_new = counter1 - 1

                dist = leng(lX2_s, lY2_s, lX2_e, lY2_e)

                If lX2_s < lX2_e Then
                    angle = -(Math.Atan((lY2_e - lY2_s) / (lX2_s - lX2_e)))
                ElseIf lY2_s <= lY2_e Then
                    angle = Math.Atan(1 / (((lY2_e - lY2_s) / (lX2_s - lX2_e)))) + (Math.Acos(0))
                Else
                    angle = Math.Atan(1 / (((lY2_e - lY2_s) / (lX2_s - lX2_e)))) - (Math.Acos(0))
                End If
                ' The loop mirrors only the nwell real wells, so boundary 2 does not create images
                ' of the boundary-1 images.
                For i = 0 To nwell - 1

                    X_SP = selected_Theiswells(1, i)
                    Y_SP = selected_Theiswells(2, i)

                    segment_distance = ((lX2_e - lX2_s) * (lY2_s - Y_SP) - (lX2_s - X_SP) * (lY2_e - lY2_s)) / dist


                    X_i2 = -(Math.Sin(angle)) * 2 * segment_distance
                    Y_i2 = (Math.Cos(angle)) * 2 * segment_distance

                    selected_Theiswells(1, P) = X_SP + X_i2
                    selected_Theiswells(2, P) = Y_SP + Y_i2

                    For j = 3 To 5
                        selected_Theiswells(j, P) = selected_Theiswells(j, i)
                    Next

                    selected_Theiswells(4, P) = selected_Theiswells(4, P) & "_I2"
                    selected_Theiswells(6, P) = "ImageWell"

                    If mKT3D.CB_boundary2.SelectedIndex = 2 Then
                        selected_Theiswells(3, P) = -selected_Theiswells(3, i)
                    End If

                    P = P + 1
                Next

            End If

            ' Trims the buffer to exactly P columns: the real wells plus the images from every
            ' enabled boundary.
            ReDim Preserve selected_Theiswells(6, P - 1)

        Else
            ReDim Preserve selected_Theiswells(6, P - 1)
        End If

        ' Callers that need image wells must read the bounds of selected_Theiswells, because this
        ' count excludes them.
        Return nwell
    End Function
#End Region
#Region "other tools"
    Function leng(ByVal x1, ByVal y1, ByVal x2, ByVal y2) As Double
        '**************************************************************************************
        '*   leng()
        '*      computes length between two given x,y points using standard Pythagora's theorem
        '**************************************************************************************
        Dim length As Double

        length = Math.Sqrt((x1 - x2) ^ 2 + (y1 - y2) ^ 2)

        Return length
    End Function

    ''' <summary>
    ''' Copies every attribute row of each active record with a nonzero row 3 rate and returns their
    ''' count. When check_outside is True, records whose row 1/row 2 coordinates fall outside
    ''' xmn..xmx or ymn..ymx are dropped first.
    ''' </summary>
    Function find_active_wells(ByRef weldriftdata(,) As Object, ByRef selected_wells As Object, ByRef maxdrift_w_s As Integer, ByVal check_outside As Boolean) As Integer
        'selected well is a function of the information that was read in ReadinData. It saves only those wells with remediation equal to true and it prints the information.
        'This function would get the active well that is going to be extracted or injected
        Dim TOTdata As Integer   ' total INPUT data
        Dim components As Integer
        TOTdata = weldriftdata.GetUpperBound(1)
        components = weldriftdata.GetUpperBound(0)

        ' The −1 starting value stays in place when no record is selected. Otherwise it becomes
        ' the largest row 5 value among the selected records.
        maxdrift_w_s = -1

        ' components is taken from the input, so the selection keeps however many attribute rows
        ' the source has.
        selected_wells = New Object(components, 0 To 2 ^ 16) {}
        nwell = 0

        For i As Integer = 0 To TOTdata
            If check_outside = True Then

                ' All four comparisons use Or and are evaluated every time. A record on the
                ' boundary itself, such as x equal to xmn, is kept.
                If weldriftdata(1, i) < xmn Or weldriftdata(1, i) > xmx Or weldriftdata(2, i) < ymn Or weldriftdata(2, i) > ymx Then
                    Continue For
                End If
                If weldriftdata(3, i) <> 0 And weldriftdata(0, i) = True Then

                    For j = 0 To components 'this will include the 6 features and one comments for user input
                        selected_wells(j, nwell) = weldriftdata(j, i)
                    Next

                    ' In this layout the R/N marker sits in row 6, and it is normalized exactly as
                    ' in find_event_Addwells.
                    If selected_wells(6, nwell).ToString = "True" Or LCase(selected_wells(6, nwell).ToString) = "r" Then
                        selected_wells(6, nwell) = "R"
                    ElseIf selected_wells(6, nwell).ToString = "False" Or LCase(selected_wells(6, nwell).ToString) = "n" Then
                        selected_wells(6, nwell) = "N"
                    End If

                    ' CInt rounds the row 5 value, so a value of 2.5 counts as 2 under banker's
                    ' rounding.
                    maxdrift_w_s = Math.Max(maxdrift_w_s, CInt(weldriftdata(5, i)))

                    nwell = nwell + 1
                End If
            Else
                If weldriftdata(3, i) <> 0 And weldriftdata(0, i) = True Then

                    For j = 0 To components 'this will include the 6 features and one comments for user input
                        selected_wells(j, nwell) = weldriftdata(j, i)
                    Next

                    If selected_wells(6, nwell).ToString = "True" Or LCase(selected_wells(6, nwell).ToString) = "r" Then
                        selected_wells(6, nwell) = "R"
                    ElseIf selected_wells(6, nwell).ToString = "False" Or LCase(selected_wells(6, nwell).ToString) = "n" Then
                        selected_wells(6, nwell) = "N"
                    End If

                    maxdrift_w_s = Math.Max(maxdrift_w_s, CInt(weldriftdata(5, i)))

                    nwell = nwell + 1
                End If
            End If
        Next i

        ' Shrinks the second dimension to the nwell columns actually filled.
        ReDim Preserve selected_wells(components, 0 To nwell - 1)


        Return nwell
    End Function

    ''' <summary>
    ''' Follows the same pattern as find_active_wells for ponds. Here row 5 is the value that must
    ''' be nonzero, row 4 supplies maxdrift_w_s, and no R/N normalization takes place.
    ''' </summary>
    Function find_active_ponds(ByRef ponddriftdata(,) As Object, ByRef selected_ponds As Object, ByRef maxdrift_w_s As Integer) As Integer
        'selected well is a function of the information that was read in ReadinData. It saves only those wells with remediation equal to true and it prints the information.
        'This function would get the active well that is going to be extracted or injected
        Dim TOTdata As Integer   ' total INPUT data
        Dim components As Integer
        TOTdata = ponddriftdata.GetUpperBound(1)
        components = ponddriftdata.GetUpperBound(0)

        maxdrift_w_s = -1

        selected_ponds = New Object(components, 0 To 2 ^ 16) {}

        ' The pond count is also stored in the module-level nwell, which overwrites any well count
        ' left there by the functions above.
        nwell = 0
        For i As Integer = 0 To TOTdata
            If ponddriftdata(5, i) <> 0 And ponddriftdata(0, i) = True Then
                For j = 0 To components 'this will include the 6 features and one comments for user input
                    selected_ponds(j, nwell) = ponddriftdata(j, i)
                Next
                ' Same as for wells: −1 if no pond is active, otherwise the rounded maximum of row
                ' 4.
                maxdrift_w_s = Math.Max(maxdrift_w_s, CInt(ponddriftdata(4, i)))
                nwell = nwell + 1
            End If
        Next i

        ReDim Preserve selected_ponds(components, 0 To nwell - 1)

        Return nwell
    End Function

#End Region

End Module
