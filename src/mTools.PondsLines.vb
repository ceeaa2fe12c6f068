Option Strict Off
Option Explicit On
Imports System.Drawing.Imaging
Imports VB = Microsoft.VisualBasic
Imports System.Resources
Imports System.IO
Imports System.Collections
Imports MapWinUtility
Partial Module mTools

	''' <summary>
	''' Records are stored column-wise: the first index is the field and the second is the record. A
	''' record is copied only when field 5 is nonzero and field 0 equals True. The function returns
	''' the number of records copied.
	''' </summary>
	Public Function find_active_IRRPonds(ByVal driftdata(,) As Object, ByRef selected_IRRPonds(,) As Object) As Integer
		Dim kcount As Integer
		Dim ndata, mdata As Integer

		ndata = driftdata.GetUpperBound(1)
		mdata = driftdata.GetUpperBound(0)
		' This scratch buffer holds at most 65537 records; a further match would raise an
		' index-out-of-range error.
		ReDim selected_IRRPonds(mdata, 65536)
		kcount = 0

		For i As Integer = 0 To ndata
			If (driftdata(5, i) <> 0) And (driftdata(0, i) = True) Then
				For j = 0 To mdata
					selected_IRRPonds(j, kcount) = driftdata(j, i)
				Next j
				kcount = kcount + 1
			End If
		Next i
		' Trims the buffer to the records actually copied, so the upper bound of the second
		' dimension is the returned count minus one.
		ReDim Preserve selected_IRRPonds(mdata, kcount - 1)
		find_active_IRRPonds = kcount

	End Function

	''' <summary>
	''' Applies the same filter as find_active_IRRPonds and also reports the largest field 4 among
	''' the copied records. That value stays -1 when nothing matches.
	''' </summary>
	Public Function find_active_lines(ByRef Linedriftdata(,) As Object, ByRef selected_lines As Object, ByRef maxdrift_l_s As Integer) As Integer
		Dim kcount As Integer
		Dim mdat As Integer
		Dim ndata As Integer

		ndata = Linedriftdata.GetUpperBound(1)
		mdat = Linedriftdata.GetUpperBound(0)
		maxdrift_l_s = -1
		ReDim selected_lines(mdat, 65536)
		kcount = 0

		For i As Integer = 0 To ndata
			If (Linedriftdata(0, i) = True) And (Linedriftdata(5, i) <> 0) Then
				For j = 0 To mdat
					selected_lines(j, kcount) = Linedriftdata(j, i)
				Next j
				' CInt rounds halves to even, so a field 4 value of 2.5 counts as 2 and 3.5 counts
				' as 4.
				maxdrift_l_s = Math.Max(maxdrift_l_s, CInt(Linedriftdata(4, i)))
				kcount = kcount + 1
			End If
		Next i
		ReDim Preserve selected_lines(mdat, kcount - 1)
		find_active_lines = kcount

	End Function
	''' <summary>
	''' Selects records whose field 6 date equals selected_event and whose field 5 is nonzero. Only
	''' fields 0 to 6 are copied. The counter is the module-level nwell, so this call overwrites any
	''' value another routine left there.
	''' </summary>
	Public Function find_event_IRRPonds(ByVal selected_event As Object, ByRef IRRPonddriftdata(,) As Object, ByRef selected_IRRPonds As Object, ByRef maxdrift_IRRP_s As Integer) As Integer

		Dim mdat As Integer

		mdat = IRRPonddriftdata.GetUpperBound(1)
		maxdrift_IRRP_s = -1
		ReDim selected_IRRPonds(6, 10000)
		nwell = 0
		For i As Integer = 0 To mdat
			' Both sides become DateTime values, so a time-of-day part must also match; a
			' date-only event string matches only midnight values.
			If (Convert.ToDateTime(IRRPonddriftdata(6, i)) = Convert.ToDateTime(selected_event) AndAlso (IRRPonddriftdata(5, i) <> 0)) Then
				For j = 0 To 6
					selected_IRRPonds(j, nwell) = IRRPonddriftdata(j, i)
				Next j
				maxdrift_IRRP_s = Math.Max(maxdrift_IRRP_s, CInt(IRRPonddriftdata(4, i)))
				nwell = nwell + 1
			End If
		Next i
		ReDim Preserve selected_IRRPonds(6, nwell - 1)
		find_event_IRRPonds = nwell
	End Function
	''' <summary>
	''' Here the date sits in field 7 and the nonzero test is on field 6, and the record must also
	''' have field 0 True. Because only fields 0 to 6 are copied, the date is not kept in
	''' selected_Ponds.
	''' </summary>
	Public Function find_event_Ponds(ByVal selected_event As Object, ByRef Ponddriftdata(,) As Object, ByRef selected_Ponds As Object, ByRef maxdrift_IRRP_s As Integer) As Integer

		Dim mdat As Integer

		mdat = Ponddriftdata.GetUpperBound(1)
		maxdrift_IRRP_s = -1
		ReDim selected_Ponds(6, 10000)
		nwell = 0
		For i As Integer = 0 To mdat
			If (Convert.ToDateTime(Ponddriftdata(7, i)) = Convert.ToDateTime(selected_event) AndAlso ((Ponddriftdata(6, i) <> 0) And (Ponddriftdata(0, i) = True))) Then
				For j = 0 To 6
					selected_Ponds(j, nwell) = Ponddriftdata(j, i)
				Next j
				maxdrift_IRRP_s = Math.Max(maxdrift_IRRP_s, CInt(Ponddriftdata(4, i)))
				nwell = nwell + 1
			End If
		Next i
		ReDim Preserve selected_Ponds(6, nwell - 1)
		find_event_Ponds = nwell
	End Function
	''' <summary>
	''' Matches on the field 6 date and the field 0 flag only, with no nonzero test, and copies
	''' every field of each matching record.
	''' </summary>
	Public Function find_event_line(ByVal selected_event As Object, ByRef lindedriftdata(,) As Object, ByRef selected_lines As Object, ByRef maxdrift_l_s As Integer) As Integer
		Dim kcount As Integer
		Dim mdat As Integer
		Dim ndata As Integer

		ndata = lindedriftdata.GetUpperBound(1)
		mdat = lindedriftdata.GetUpperBound(0)
		maxdrift_l_s = -1
		ReDim selected_lines(mdat, 65536)
		kcount = 0
		For i As Integer = 0 To ndata
			' Plain And evaluates both sides, so the date conversion runs for every record,
			' including inactive ones.
			If (Convert.ToDateTime(lindedriftdata(6, i)) = Convert.ToDateTime(selected_event) And (lindedriftdata(0, i) = True)) Then
				For j = 0 To mdat
					selected_lines(j, kcount) = lindedriftdata(j, i)
				Next j
				maxdrift_l_s = Math.Max(maxdrift_l_s, CInt(lindedriftdata(4, i)))
				kcount = kcount + 1
			End If
		Next i
		ReDim Preserve selected_lines(mdat, kcount - 1)
		find_event_line = kcount

	End Function

	''' <summary>
	''' Returns the largest value in row driftcol after CInt rounding, or -1 when the array has no
	''' columns.
	''' </summary>
	Public Function find_maxdrift(ByVal array(,) As Object, ByVal driftcol As Integer) As Integer
		Dim ntotal As Integer
		Dim ndata As Integer

		ndata = array.GetUpperBound(1)
		ntotal = -1
		For i As Integer = 0 To array.GetUpperBound(1)
			ntotal = Math.Max(ntotal, CInt(array(driftcol, i)))
		Next i
		find_maxdrift = ntotal

	End Function
	''' <summary>
	''' Reads five keyword/value header lines: column count, row count, x origin, y origin and cell
	''' width. On each line the first wordparse result is treated as the label and the second as the
	''' value.
	''' </summary>
	Public Function get_headerASC(ByRef file As String, ByRef nc As Integer, ByRef nr As Integer, ByRef xm As Double, _
	  ByRef ym As Double, ByRef dx As Double, ByRef dy As Double) As Boolean

		Dim U As String
		Dim fnum As Integer
		Dim line As String
		fnum = FreeFile()

		Try
			FileOpen(fnum, file, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
			line = LineInput(fnum)
			U = wordparse(line, 0, 0)
			nc = wordparse(line, 0, 0)
			line = LineInput(fnum)
			U = wordparse(line, 0, 0)
			nr = wordparse(line, 0, 0)
			line = LineInput(fnum)
			U = wordparse(line, 0, 0)
			xm = wordparse(line, 0, 0)
			line = LineInput(fnum)
			U = wordparse(line, 0, 0)
			ym = wordparse(line, 0, 0)
			line = LineInput(fnum)
			U = wordparse(line, 0, 0)
			dx = wordparse(line, 0, 0)

			' The label checked here is the one on the fifth line; any other label makes a sixth
			' line supply dy.
			If UCase(U) = "CELLSIZE" Then
				dy = dx
			Else
				line = LineInput(fnum)
				U = wordparse(line, 0, 0)
				dy = wordparse(line, 0, 0)
			End If
			FileClose(fnum)
		Catch ex As Exception
			MsgBox(ex.Message)
			FileClose(fnum)
			Return False
		End Try

		Return True
	End Function
	''' <summary>
	''' Collects the distinct dates in row index of marray as "dd-MMM-yyyy" strings, in ascending
	''' order. When header_exists is set, column 0 is skipped. For example, dates 3, 1, 3, 2 give
	''' three events.
	''' </summary>
	Public Sub Find_events(ByRef tot_num_event As Integer, ByRef events As Object, ByVal index As Integer)
		Dim ndata As Integer
		Dim Extra_temp As Boolean
		Dim j As Integer

		ndata = marray.GetUpperBound(1)
		Extra_temp = False
		ReDim events(ndata)
		' Starts at 1 because the first sorted date always begins an event. At least one data
		' column must therefore exist, or datestr(0) fails.
		tot_num_event = 1

		If (header_exists) Then
			Dim datestr(ndata - 1) As Date

			''''find total number of days for frequency and total number of event
			For j = 1 To ndata
				datestr(j - 1) = marray(index, j)
			Next j
			' Sorting puts equal dates next to each other, so comparing neighbours counts each
			' distinct date once.
			Array.Sort(datestr)

			events(tot_num_event - 1) = datestr(0).ToString("dd-MMM-yyyy")
			For j = 1 To ndata - 1
				If (datestr(j - 1) <> datestr(j)) Then
					tot_num_event = tot_num_event + 1
					events(tot_num_event - 1) = datestr(j).ToString("dd-MMM-yyyy")
				End If
			Next j
		Else
			Dim datestr(ndata) As Date

			''''find total number of days for frequency and total number of event
			For j = 0 To ndata
				datestr(j) = marray(index, j)
			Next j
			Array.Sort(datestr)

			events(tot_num_event - 1) = datestr(0).ToString("dd-MMM-yyyy")
			For j = 1 To ndata
				If (datestr(j - 1) <> datestr(j)) Then
					tot_num_event = tot_num_event + 1
					events(tot_num_event - 1) = datestr(j).ToString("dd-MMM-yyyy")
				End If
			Next j
		End If

		ReDim Preserve events(tot_num_event - 1)

	End Sub
	''' <summary>
	''' Parses the same grid header as get_headerASC but into Object outputs, using file number 1.
	''' When the file is missing, only a message is shown and the outputs keep their prior values.
	''' </summary>
	Public Sub read_grid(ByRef nrx As Object, ByRef nry As Object, ByRef rxmn As Object, ByRef rymn As Object, ByRef dx As Object, ByRef dy As Object, ByRef firstgridfile As Object)

		If (Not IO.File.Exists(firstgridfile)) Then
			MsgBox("File '" & firstgridfile & "' doesn't exist", MsgBoxStyle.Critical)
		Else

			' A CELLSIZE keyword means square cells; otherwise a sixth header line gives dy.
			FileOpen(1, firstgridfile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
			' There is no Catch here, so read errors reach the caller; Finally still releases file
			' number 1 first.
			Try
			line = LineInput(1)
			Dim label As String
			label = wordparse(line, 0, 0)
			nrx = wordparse(line, 0, 0)
			line = LineInput(1)
			label = wordparse(line, 0, 0)
			nry = wordparse(line, 0, 0)
			line = LineInput(1)
			label = wordparse(line, 0, 0)
			rxmn = wordparse(line, 0, 0)
			line = LineInput(1)
			label = wordparse(line, 0, 0)
			rymn = wordparse(line, 0, 0)
			line = LineInput(1)
			label = wordparse(line, 0, 0)
			dx = wordparse(line, 0, 0)
			If UCase(label) = "CELLSIZE" Then
				dy = dx
			Else
				line = LineInput(1)
				label = wordparse(line, 0, 0)
				dy = wordparse(line, 0, 0)
			End If

			Finally
				FileClose(1)
			End Try

		End If
	End Sub

	''' <summary>
	''' Writes a title line, a column count and the column names, then one line per record. Records
	''' are separated by spaces, each value carries a leading space, and index 0 is skipped in both
	''' dimensions.
	''' </summary>
	Public Function WriteASCII_datafile_VB(ByVal datafl As Object, ByRef array(,) As Object) As Boolean
		Dim l As Integer

		Try
			FileOpen(2, datafl, OpenMode.Output, OpenAccess.Write, OpenShare.LockWrite)
			PrintLine(2, "Irregular Spaced Water Level Data")

			' The column count comes from the module-level ktype, not from the array width: 3 when
			' ktype is at most 1, otherwise 4.
			If (ktype <= 1) Then
				PrintLine(2, "3")
				PrintLine(2, "Xlocation")
				PrintLine(2, "Ylocation")
				PrintLine(2, "Variable")
			Else
				PrintLine(2, "4")
				PrintLine(2, "Xlocation")
				PrintLine(2, "Ylocation")
				PrintLine(2, "Variable")
				PrintLine(2, "External Variable")
			End If

			' For an array dimensioned (3, 2), this writes two lines, each holding fields 1 to 3.
			For l = 1 To array.GetUpperBound(1)
				line = ""
				For j = 1 To array.GetUpperBound(0)
					line = line + " " & array(j, l)
				Next
				PrintLine(2, line)
			Next
			FileClose(2)
		Catch ex As Exception
			MsgBox(ex.Message)
			FileClose(2)
			Return False
		End Try

		Return True

	End Function
	''' <summary>
	''' Picks random channel values until their bucket key is absent from usedColors, then records
	''' that key. VB's RGB puts bValue in the low byte and rValue in the high byte of the returned
	''' value.
	''' </summary>
	Public Function getRandomColor(ByRef usedColors As Hashtable) As UInteger

		Dim bValue As Integer = Rnd() * 255
		Dim gValue As Integer = Rnd() * 255
		Dim rValue As Integer = Rnd() * 255
		' The key keeps only the first hex digit of each channel: 200, 9 and 45 give "C", "9" and
		' "2", so the key is "C92". A value below 16 contributes its only digit.
		Dim colorStr As String = (Hex(bValue).Substring(0, 1) & Hex(gValue).Substring(0, 1) & Hex(rValue).Substring(0, 1))

		Dim uintColor As UInteger

		uintColor = System.Convert.ToUInt32(RGB(bValue, gValue, rValue))

		' Generate a new color until we come to one we haven't used yet
		Do While usedColors.ContainsKey(colorStr)
			bValue = Rnd() * 255
			gValue = Rnd() * 255
			rValue = Rnd() * 255
			colorStr = (Hex(bValue).Substring(0, 1) & Hex(gValue).Substring(0, 1) & Hex(rValue).Substring(0, 1))
			uintColor = System.Convert.ToUInt32(RGB(bValue, gValue, rValue))
		Loop

		' Add the generated color to the used color list
		usedColors.Add(colorStr, colorStr)

		' Return the generated color
		Return uintColor
	End Function
	''' <summary>
	''' Returns an opaque colour with random red, green and blue channels, without checking it
	''' against any colours used before.
	''' </summary>
	Public Function getRandomColor() As System.Drawing.Color

		Dim aValue As Integer = 255
		Dim rValue As Integer = Rnd() * 255
		Dim gValue As Integer = Rnd() * 255
		Dim bValue As Integer = Rnd() * 255
		Dim colorStr As String = (Hex(rValue).Substring(0, 1) & Hex(gValue).Substring(0, 1) & Hex(bValue).Substring(0, 1))

		Dim uintColor As System.Drawing.Color
		uintColor = System.Drawing.Color.FromArgb(aValue, rValue, gValue, bValue)

		Return uintColor
	End Function
	''' <summary>
	''' Locates the cell containing the point (xx, yy, zz). The column j satisfies mmx(j-1) &lt; xx
	''' &lt;= mmx(j); with mmx = 0, 10, 20, xx = 15 gives j = 2.
	''' </summary>
	Public Sub getIJK(ByRef i, ByRef j, ByRef k, ByVal xx, ByVal yy, ByVal zz, ByVal mmx, ByVal mmy, ByVal botm, ByVal nlay, ByVal nrow, ByVal ncol)
		For j = 1 To ncol
			If ((xx <= mmx(j)) And (xx > mmx(j - 1))) Then
				Exit For
			End If
		Next
		' Rows are counted from the top of mmy. With mmy = 0, 10, 20, 30 and nrow = 3, yy = 25
		' gives i = 1. When no interval matches, i ends at nrow+1 and likewise j at ncol+1.
		For i = 1 To nrow
			If ((yy <= mmy(nrow - i + 1)) And (yy > mmy(nrow - i))) Then
				Exit For
			End If
		Next
		' A point below the bottom surface gets k = 0. A point above botm(1) also ends the
		' downward loop with k = 0, so k = 0 means the point lies outside every layer.
		If (zz < botm(nlay + 1, i, j)) Then
			k = 0
		Else
			For k = nlay To 1 Step -1
				If (zz >= botm(k + 1, i, j)) And (zz < botm(k, i, j)) Then
					Exit For
				End If
			Next
		End If

	End Sub


End Module
