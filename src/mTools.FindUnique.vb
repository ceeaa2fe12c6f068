' Finds the distinct values in columns of the well tables, builds the well-name and color lists
' from them, and picks out the drift rows tied to a chosen event. Find_unique and Find_unique_one
' copy one column or a 1-D array, sort the copy, and return its distinct values with how often
' each occurs. get_uniquewells calls Find_unique on the drift and theis tables and fills the
' module-level WellsNames, UniqueWells, capDescColors and WellsColors. check_event_wells and
' find_event_wells match drift rows to events by comparing column 8 as a date and treat a non-zero
' column 3 as pumping. Both reset the shared counter nwell and leave it set to their own count.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop.Excel


Partial Module mTools

#Region "Releace Excel offject"
    ''' <summary>
    ''' Releases a COM reference through Marshal.ReleaseComObject and swallows any exception from
    ''' the release, so a caller gets no sign that it failed.
    ''' </summary>
    Private Sub NAR(ByVal o As Object)
        Try
            Runtime.InteropServices.Marshal.ReleaseComObject(o)
        Catch
        Finally
            o = Nothing
        End Try
    End Sub
#End Region

#Region "Finding Unique"
    '*****************************************************************
    '*****************************************************************
    '***finding unique value in column of array
    Public Sub Find_unique(ByRef tot_num As Integer, ByRef unique As Object, ByRef unique_count() As Integer, ByVal array As Object, ByVal col As Integer, ByVal header As Boolean)
        ' Rows run along the second dimension, as array(col, row), so bc is the last row index;
        ' unique is sized for the case where every row is distinct and is trimmed later.
        Dim bc As Integer = array.GetUpperBound(1)
        Dim i As Integer
        Dim check As Boolean
        Dim unique_sort() As Object
        Dim temp As Integer
        check = False
        unique = New Object(bc) {}
        tot_num = 1
        ' Row 0 is skipped only when both header_exists and the header argument are True. Otherwise
        ' every row from 0 to bc is read.
        If header_exists And header Then
            unique_sort = New Object(bc - 1) {}
            ' Column 2 values pass through CInt before sorting, so they are compared as whole
            ' numbers: 2.4 and 2.6 become 2 and 3 and stay distinct, while 2.4 and 1.6 both become
            ' 2 and merge.
            If col = 2 Then
                For i = 1 To bc
                    unique_sort(i - 1) = CInt(array(col, i)) ' weldriftdata
                Next
            Else
                For i = 1 To bc
                    unique_sort(i - 1) = array(col, i) ' weldriftdata
                Next
            End If
            ' Sorting puts equal values next to each other; both the distinct pass below and the
            ' counting pass after this block rely on that order in unique_sort.
            array.Sort(unique_sort)
            unique(tot_num - 1) = unique_sort(0)
            ' Each value that differs from the one before it starts a new group, so tot_num ends
            ' as the number of distinct values and unique holds them in ascending order.
            For i = 1 To unique_sort.GetUpperBound(0)
                If unique_sort(i - 1) <> unique_sort(i) Then
                    tot_num = tot_num + 1
                    unique(tot_num - 1) = unique_sort(i)
                End If
            Next
        Else
            unique_sort = New Object(bc) {}

            If col = 2 Then
                For i = 0 To bc
                    unique_sort(i) = CInt(array(col, i))
                Next
            Else
                For i = 0 To bc
                    unique_sort(i) = array(col, i)
                Next
            End If
            array.Sort(unique_sort)
            unique(tot_num - 1) = unique_sort(0)
            For i = 1 To bc
                If unique_sort(i - 1) <> unique_sort(i) Then
                    tot_num = tot_num + 1
                    unique(tot_num - 1) = unique_sort(i)
                End If
            Next
        End If

        ' Trims unique to exactly tot_num entries, so its upper bound is tot_num - 1.
        ReDim Preserve unique(tot_num - 1)
        temp = 1

        unique_count = New Integer(tot_num - 1) {}
        ' Counts run lengths in the sorted copy, with temp marking where the next group's
        ' comparisons start. For sorted 3,3,5,7,7,7 the counts are 2,1,3; meeting 5 at index 2
        ' sets temp to 3, so the next group is checked from the pair at indices 2 and 3.
        For j = 0 To (tot_num - 1)
            unique_count(j) = 1
            For i = temp To unique_sort.GetUpperBound(0)
                If unique_sort(i - 1) = unique_sort(i) Then
                    unique_count(j) = unique_count(j) + 1
                Else
                    temp = i + 1
                    Exit For
                End If
            Next
        Next

    End Sub

#End Region

#Region "Find Unique Wells"
    '*****************************************************************
    '*****************************************************************

    Public Function get_uniquewells() As Boolean
        Dim j As Integer, k As Integer
        Dim count As Integer, temp_count As Integer
        Dim tot_num As Integer
        Dim uniqueWellCount As Integer
        Dim checkcol As Integer = 7

        uniqueWellCount = -1
        ' WellsNames starts as a 2x2 placeholder so it is never Nothing, even when there is no
        ' drift data.
        WellsNames = New Object(1, 1) {}
        count = 0

        Try
            Dim count_wells() As Integer

            If Not (weldriftdata Is Nothing) Then
                count_wells = New Integer(1) {}
                Dim cc() As Object
                cc = New Object(1) {}

                ' Distinct names come from column 7 of the drift data with no header row skipped;
                ' tot_num below takes the last index of cc, not the count.
                Find_unique(uniqueWellCount, cc, count_wells, weldriftdata, checkcol, False)
                tot_num = cc.GetUpperBound(0)

                '*****************************************************************
                UniqueWells = New Object(8, tot_num) {}
                ' Row 0 of WellsNames holds a False flag for each well and row 1 its name.
                ' UniqueWells gets one column per distinct name, but only the first count columns
                ' are filled.
                WellsNames = New Object(1, tot_num) {}
                For i = 0 To tot_num
                    WellsNames(0, i) = False
                    WellsNames(1, i) = cc(i)
                    ' Only the first drift row with each name is examined, because Exit For runs
                    ' after it whether or not it lies strictly inside the xmn..xmx and ymn..ymx
                    ' window. A name whose first row is outside therefore adds no UniqueWells
                    ' column, even if a later row is inside.
                    For j = 0 To weldriftdata.GetUpperBound(1)
                        If weldriftdata(checkcol, j) = cc(i) Then
                            If weldriftdata(1, j) > xmn And weldriftdata(1, j) < xmx And weldriftdata(2, j) > ymn And weldriftdata(2, j) < ymx Then
                                For k = 0 To 7
                                    UniqueWells(k, count) = weldriftdata(k, j)
                                Next
                                count = count + 1
                            End If
                            Exit For
                        End If
                    Next
                Next
                cc = Nothing
            End If

            If Not (theiswelldata Is Nothing) Then
                '*****************************************************************
                count_wells = New Integer(1) {}
                Dim small() As Object
                Dim small_found As Integer
                small = New Object(1) {}
                checkcol = 4
                ' Names from column 4 of the theis data are appended without checking the names
                ' already taken from the drift data, so a well in both tables is listed twice.
                Find_unique(uniqueWellCount, small, count_wells, theiswelldata, checkcol, False)
                small_found = small.GetUpperBound(0)
                temp_count = WellsNames.GetUpperBound(1)
                ' Without this, the 2x2 placeholder's upper bound of 1 would put the first theis
                ' name at column 2 and leave columns 0 and 1 unnamed.
                If weldriftdata Is Nothing Then temp_count = -1
                ' Theis names from column 4 are appended after the existing names. Example: upper
                ' bounds 4 and 2 give a new upper bound of 7. With no drift data the theis names
                ' start at column 0.
                ReDim Preserve WellsNames(1, temp_count + small_found + 1)
                For i = 0 To small_found
                    WellsNames(0, temp_count + i + 1) = False
                    WellsNames(1, temp_count + i + 1) = small(i)
                Next
                small = Nothing
            End If

            ' Caption colors are built only once, pairing each captDesc entry with a random color;
            ' later calls keep the colors already assigned.
            If capDescColors Is Nothing Then
                Dim iiCount As Integer
                capDescColors = New Object(1, captDesc.GetUpperBound(0)) {}
                For iiCount = 0 To captDesc.GetUpperBound(0)
                    capDescColors(0, iiCount) = captDesc(iiCount)
                    capDescColors(1, iiCount) = getRandomColor()
                Next
            End If

            ' A new WellsColors gives each name in row 1 of WellsNames a random color. An existing
            ' one is left to update_colors, and a False result there returns False through LL.
            If WellsColors Is Nothing Then
                Dim NewEventCount As Integer
                WellsColors = New Object(1, WellsNames.GetUpperBound(1)) {}
                For NewEventCount = 0 To WellsNames.GetUpperBound(1)
                    WellsColors(0, NewEventCount) = WellsNames(1, NewEventCount)
                    WellsColors(1, NewEventCount) = getRandomColor()
                Next
            ElseIf update_colors() = False Then
                GoTo LL
            End If

            Return True

        Catch ex As Exception
            ' Any exception while building the lists makes the function return False; the arrays
            ' keep whatever was assigned before the failure.
            get_uniquewells = False
            GoTo LL
        End Try

LL:
        ' Reached only from the update_colors failure or the Catch block, and get_uniquewells is
        ' never set to True, so this always returns False.
        Return get_uniquewells

    End Function

#End Region

#Region "Find Unique One Dimension"

    ''' <summary>
    ''' Uses the same sort, distinct and count method as Find_unique on a 1-D array indexed from 0,
    ''' with no CInt conversion of the values.
    ''' </summary>
    Public Sub Find_unique_one(ByRef tot_num As Integer,
        ByRef unique As Object,
        ByRef unique_count() As Integer,
        ByVal array As Object,
        ByVal header As Boolean)
        Dim bb As Integer = array.GetUpperBound(0)
        Dim i As Integer
        Dim check As Boolean
        Dim unique_sort() As Object
        Dim temp As Integer
        check = False
        unique = New Object(bb) {}
        tot_num = 1
        ' When header_exists and header are both True, element 0 is treated as a header and left
        ' out, so unique_sort has bb entries instead of bb + 1.
        If header_exists And header Then
            unique_sort = New Object(bb - 1) {}

            For i = 1 To bb
                unique_sort(i - 1) = array(i) ' weldriftdata
            Next

            array.Sort(unique_sort)
            unique(tot_num - 1) = unique_sort(0)
            For i = 1 To unique_sort.GetUpperBound(0)
                If unique_sort(i - 1) <> unique_sort(i) Then
                    tot_num = tot_num + 1
                    unique(tot_num - 1) = unique_sort(i)
                End If
            Next
        Else
            unique_sort = New Object(bb) {}
            For i = 0 To bb
                unique_sort(i) = array(i)
                If unique_sort(i) = 0 Then
                End If


            Next
            ' Sorting groups equal values, which both the distinct pass and the counting pass
            ' below depend on.
            array.Sort(unique_sort)
            unique(tot_num - 1) = unique_sort(0)
            For i = 1 To bb
                If unique_sort(i - 1) <> unique_sort(i) Then
                    tot_num = tot_num + 1
                    unique(tot_num - 1) = unique_sort(i)
                End If
            Next
        End If

        ReDim Preserve unique(tot_num - 1)
        temp = 1

        unique_count = New Integer(tot_num - 1) {}
        ' Counts each run of equal neighbours in the sorted copy; for example, sorted a,a,b gives
        ' unique a,b and counts 2,1.
        For j = 0 To (tot_num - 1)
            unique_count(j) = 1
            For i = temp To unique_sort.GetUpperBound(0)
                If unique_sort(i - 1) = unique_sort(i) Then
                    unique_count(j) = unique_count(j) + 1
                Else
                    temp = i + 1
                    Exit For
                End If
            Next
        Next

    End Sub

#End Region

#Region "Check Selected Events"
    ' ************************************************************
    '     check event wells data
    ' ************************************************************

    Public Function check_event_wells(ByVal selected_events() As Object,
                                      ByRef weldriftdata As Object(,)) As Boolean

        ' check if wells have pumping data also 
        ' then store selected events with no non-zero pumping rates
        Dim weldriftchk As Boolean
        Dim weldriftrow As Integer
        Dim maxDriftRow As Integer
        Dim event_without_pumping() As Object, promptstring As String, prompttitle As String
        Dim response As Microsoft.VisualBasic.MsgBoxResult


        ' Rows run along the second dimension of weldriftdata, so maxDriftRow is the last row
        ' index.
        maxDriftRow = weldriftdata.GetUpperBound(1)
        ' Entries are stored from index 1 and index 0 is left unused. One slot per selected event
        ' is enough, because at most one entry is added per event and events are read from index
        ' 1.
        event_without_pumping = New Object(selected_events.GetUpperBound(0)) {}
        nwell = 0
        weldriftchk = False
        ' we have already checked if pumping data exist
        ' the action executed here only done if
        ' if both pumping data and well drift data exist for all events
        For j = 1 To selected_events.GetUpperBound(0)
            For weldriftrow = 0 To maxDriftRow

                If System.Convert.ToDateTime(weldriftdata(8, weldriftrow)) = System.Convert.ToDateTime(selected_events(j)) Then
                    If weldriftdata(3, weldriftrow) <> 0 Then
                        weldriftchk = True
                        Exit For
                    End If
                End If
            Next
            If Not weldriftchk Then
                ' nwell is shared outside this function and afterwards holds the number of events
                ' with no pumping row.
                nwell = nwell + 1
                event_without_pumping(nwell) = selected_events(j)
            End If

            weldriftchk = False
        Next

        If nwell > 0 Then
            m_summary = m_summary & "Checking 2D Well Drift data: <Warning>." & vbNewLine
            promptstring = "You are running MultiEvent projects with included 2DWell Drift, " & vbNewLine &
                "There are total of " & nwell & " events  without well pumping data or all pumping rates are 0 (zero) " & vbNewLine &
                "List of Events ("

            For m = 1 To nwell
                promptstring = promptstring & (event_without_pumping(m))
                If m < nwell Then
                    promptstring = promptstring & ", "
                End If
            Next m

            ' The summary gets the event list before the closing parenthesis and the OK/Cancel
            ' instructions are appended to the prompt.
            m_summary = m_summary & promptstring & vbNewLine
            promptstring = promptstring & ")" & vbNewLine &
                "To continue without updating well drift data select " & Chr(34) & "OK" & Chr(34) & " " & vbNewLine &
                "To update your well drift data select " & Chr(34) & "Cancel" & Chr(34) & " "

            event_without_pumping = Nothing
            prompttitle = "Warning"
            ' OK means carry on and returns True. Cancel, or closing the box, returns False so the
            ' caller can stop and let the drift data be updated.
            response = MsgBox(promptstring, MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, prompttitle)


            If response = MsgBoxResult.Ok Then

                m_summary = m_summary & "Option <Continue without updating well drift data> selected." & vbNewLine
                Return True ' yes
            Else
                m_summary = m_summary & "Option <Canceled to update well drift data> selected." & vbNewLine
                Return False
            End If
        Else
            m_summary = m_summary & "Checking 2D Well Drift data: <Passed>." & vbNewLine
            Return True
        End If


    End Function
#End Region

#Region "Find the event related wells"
    'find the event related wells based on pumping rate and emptying checks
    Public Function find_event_wells(ByVal selected_event As Object,
                                     ByRef weldriftdata As Object(,),
                                     ByRef selected_wells As Object,
                                     ByRef maxdrift_w_s As Integer,
                                     ByVal check_outside As Boolean) As Integer
        Dim weldriftrow As Integer

        Dim maxDriftRow As Integer
        maxDriftRow = weldriftdata.GetUpperBound(1)
        maxdrift_w_s = -1
        ' Room for 65537 wells of 9 columns each; the array is trimmed to nwell columns at the
        ' end.
        selected_wells = New Object(8, 65536) {}
        nwell = 0
        For weldriftrow = 0 To maxDriftRow
            ' A row is kept when its column 8 date equals the event, its column 3 is non-zero and
            ' its column 0 is True.
            If System.Convert.ToDateTime(weldriftdata(8, weldriftrow)) = System.Convert.ToDateTime(selected_event) Then
                If weldriftdata(3, weldriftrow) <> 0 And weldriftdata(0, weldriftrow) = True Then
                    ' With check_outside, a row is skipped when column 1 lies outside xmn..xmx or
                    ' column 2 outside ymn..ymx. These bounds are inclusive, unlike the strict
                    ' test in get_uniquewells, and GoTo LL jumps to Next like a continue.
                    If check_outside = True Then
                        If (weldriftdata(1, weldriftrow) < xmn) Or (weldriftdata(1, weldriftrow) > xmx) Or (weldriftdata(2, weldriftrow) < ymn) Or (weldriftdata(2, weldriftrow) > ymx) Then
                            GoTo LL
                        End If
                    End If

                    For j = 0 To 8
                        selected_wells(j, nwell) = weldriftdata(j, weldriftrow)
                    Next j

                    ' Column 6 is normalized so "True", "r" or "R" become "R" and "False", "n" or
                    ' "N" become "N"; any other value is kept as it is.
                    If (selected_wells(6, nwell).ToString = "True") Or (LCase(selected_wells(6, nwell).ToString) = "r") Then
                        selected_wells(6, nwell) = "R"
                    ElseIf selected_wells(6, nwell).ToString = "False" Or (LCase(selected_wells(6, nwell).ToString) = "n") Then
                        selected_wells(6, nwell) = "N"
                    End If
                    ' maxdrift_w_s ends as the largest column 5 value among the kept rows,
                    ' converted with CInt, or -1 when no row is kept.
                    maxdrift_w_s = Math.Max(maxdrift_w_s, CInt(weldriftdata(5, weldriftrow)))
                    nwell = nwell + 1

                End If
            End If
LL:
        Next
        ' Trims the array to nwell columns, so with no match its last dimension becomes empty.
        ' Both the return value and the shared nwell equal the number of kept rows.
        ReDim Preserve selected_wells(8, nwell - 1)
        find_event_wells = nwell
    End Function

#End Region

End Module
