' Builds capture-frequency grids by counting, for each grid cell, how many selected events
' captured it through the chosen wells, then dividing by the number of selected events to get a
' value from 0 to 1. Cell values come either from the icapdata layers checked in mEvOpt's grid
' table or from one ASCII capture grid per event, named after the parameter file. Events are found
' and filtered, wells are picked in dlgSelectWells, and each result is written as an ASCII grid,
' added as a map and grouped. A second routine only labels and shows the area dialog.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Microsoft.Office.Interop

Partial Public Class frmKT3D
	Inherits System.Windows.Forms.Form

#Region "Run Freqency Map per Well"



	Public Sub run_freqMap_perWell()
		Dim outfile As String
		Dim headerfile As String
		Dim filein As String
		Dim igstart As Integer
		Dim igrid As Integer
		Dim j As Integer
		Dim ix As Integer
		Dim nxsect As Integer
		Dim n2 As Integer
		Dim ik As Integer
		Dim ifile As Integer
		Dim SelectedIREM As Integer
		Dim selectedWell As String
		Dim nodata, dxmin, dymin, dx, dy As Double

		Dim parfnam As String = Path.GetFileNameWithoutExtension(parfile)
		' A run needs an active parameter file, and both "noparfile" and an empty name count as
		' none.
		If (xparfile = "noparfile" Or xparfile = "") Then
			MsgBox("No active KT3D_H2O parameter file",
				   MsgBoxStyle.Exclamation, "Warning")
			busy = False
			Exit Sub
		End If

		' The capture grid names built below carry no folder, so File.Exists and the grid reads
		' resolve them against defaultpath.
		Directory.SetCurrentDirectory(defaultpath)

		TSPBar1.Visible = True
		TSPBar1.Value = 0

		busy = True

		do_stsbrtxt("Select events for run")

		'select events
		Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)
		' WellsNames, read below, holds a selection flag in row 0 and a well name in row 1 for
		' each column.
		get_uniquewells()


		Dim f_Wells As New dlgSelectWells
		If f_Wells.ShowDialog = Windows.Forms.DialogResult.Cancel Then
			busy = False
			TSPBar1.Visible = False
			Exit Sub
		End If
		' The checkbox is read before the dialog is closed, and it picks between one combined map
		' and one map per well.
		Dim CombineWells As Boolean = f_Wells.cb_CombWels.Checked
		f_Wells.Close()

		'based on the event numbers, assuming the selected event numbers always start from one...
		ReDim gridfiles(tot_num_event)
		For w As Integer = 1 To tot_num_event
			gridfiles(w) = parfnam & "_" & m_events(w - 1) & "_capture.asc"
		Next

		' The type is set before event_selector runs, and the branch tests below read m_event_type
		' again after it returns.
		m_event_type = event_type.Capturezones
		If Not event_selector(selected_events,
							  tot_num_event,
							  m_events,
							  num_selected_events,
							  breaktimes,
							  maxtime,
							  True) Then
			busy = False
			TSPBar1.Visible = False
			Exit Sub
		End If

		If CombineWells Then
			' These are placeholders that are resized once the grid dimensions are known.
			Dim xtemp(1, 1, 1), XTemp2(1, 1, 1) As Double
			Dim wellIREM() As Integer
			' The array is sized for every well, then trimmed to the ik selected codes; with none
			' selected, the bound -1 leaves it empty and every cell stays 0.
			ReDim wellIREM(WellsNames.GetUpperBound(1))
			For i = 0 To WellsNames.GetUpperBound(1)
				If WellsNames(0, i) = True Then
					wellIREM(ik) = get_newIREM(WellsNames(1, i))
					ik += 1
				End If
			Next
			ReDim Preserve wellIREM(ik - 1)

			If m_event_type = event_type.Importcbf Then
				ReDim xtemp(icx - 1, icy - 1, 0)
				ReDim XTemp2(icx - 1, icy - 1, 0)
				ifile = 0
				For p As Integer = 0 To mEvOpt.DGV_grdfiles.Rows.Count - 1
					' Column 0 holds the checked state, compared as text. The row index p also
					' selects the third dimension of icapdata, so the table's row order must match
					' its layers.
					If mEvOpt.DGV_grdfiles.Rows(p).Cells(0).Value = "True" Then
						Dim ll As Date = CDate(mEvOpt.DGV_grdfiles.Rows(p).Cells(1).Value)
						Try
							For j = 0 To icy - 1
								For ix = 0 To icx - 1
									' Stopping at the first match adds at most one per cell per
									' event, even if wellIREM holds the same code twice.
									For i = 0 To ik - 1
										If icapdata(ix, j, p) = wellIREM(i) Then
											xtemp(ix, j, 0) += 1
											Exit For
										End If
									Next
								Next
							Next
							Application.DoEvents()
						Catch ex As Exception
							do_stsbrtxt(ex.Message)
							MsgBox(ex.Message)
						End Try
					End If
				Next
				' The count becomes a frequency; with 4 selected events and a cell matched in 3,
				' it holds 0.75.
				For j = 0 To icy - 1
					For ix = 0 To icx - 1
						xtemp(ix, j, 0) = xtemp(ix, j, 0) / num_selected_events
					Next
				Next
			Else
				' The first event's grid header fixes the dimensions, origin and cell size that
				' all later grids are read into and that the output uses.
				filein = gridfiles(1)
				If Not File.Exists(filein) Then
					MsgBox("File '" & filein & "' doesn't exist", MsgBoxStyle.Critical)
					Exit Sub
				End If


				FileOpen(1, filein, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
				Try
				' On each header line, the first wordparse returns the label, which is dropped
				' into selectedWell, and the second returns the value. The lines come in the order
				' columns, rows, x origin, y origin and cell size.
				headerfile = LineInput(1)
				selectedWell = wordparse(headerfile, 0, 0)
				igrid = wordparse(headerfile, 0, 0)

				headerfile = LineInput(1)
				selectedWell = wordparse(headerfile, 0, 0)
				n2 = wordparse(headerfile, 0, 0)

				headerfile = LineInput(1)
				selectedWell = wordparse(headerfile, 0, 0)
				rxmn = wordparse(headerfile, 0, 0)

				headerfile = LineInput(1)
				selectedWell = wordparse(headerfile, 0, 0)
				rymn = wordparse(headerfile, 0, 0)

				headerfile = LineInput(1)
				selectedWell = wordparse(headerfile, 0, 0)
				dr = wordparse(headerfile, 0, 0)

				Finally
					' File number 1 is closed even if a header line fails to parse.
					FileClose(1)
				End Try

				ReDim xtemp(igrid - 1, n2 - 1, 0)
				ReDim XTemp2(igrid - 1, n2 - 1, 0)

				For k As Integer = 1 To num_selected_events
					filein = gridfiles(k)
					If Not File.Exists(filein) Then
						MsgBox("File '" & filein & "' doesn't exist", MsgBoxStyle.Critical)
						Exit Sub
					End If

					' The grid reader gets copies of the dimensions, so igrid and n2 stay as read
					' from the header.
					igstart = igrid
					nxsect = n2
					' msg is a fixed-width buffer prefilled with OK and spaces, and its length
					' goes to the routine. Any other content afterwards is treated as an error
					' text and shown trimmed.
					msg = "OK                                                                                            "
					UTL_READASCIIGRD(nodata,
									 igstart,
									 nxsect,
									 XTemp2(0, 0, 0),
									 dxmin,
									 dymin,
									 dx,
									 dy,
									 msg,
									 filein,
									 Len(msg),
									 Len(filein))
					If msg <> "OK                                                                                            " Then
						MsgBox(Trim(msg))
						Exit Sub
					End If

					Try
						For j = 0 To n2 - 1
							For ix = 0 To igrid - 1
								For i = 0 To ik - 1
									If XTemp2(ix, j, 0) = wellIREM(i) Then
										' Rows are mirrored while counting; with n2 = 50, row 0 of
										' the read grid lands in row 49 and row 49 lands in row 0.
										xtemp(ix, n2 - j - 1, 0) += 1
										Exit For
									End If
								Next
							Next
						Next
						Application.DoEvents()
					Catch ex As Exception
						do_stsbrtxt(ex.Message)
						MsgBox(ex.Message)
					End Try
				Next
				'calculate the probability
				For j = 0 To n2 - 1
					For ix = 0 To igrid - 1
						xtemp(ix, j, 0) = xtemp(ix, j, 0) / num_selected_events
					Next
				Next
			End If

			' This path is only the default offered by filehandle; a False return means the prompt
			' was cancelled, so the run stops with er = 1.
			outfile = defaultpath & parfnam & "_combined_frequency.asc"
			Filter = "ASCII grid (*.asc)|*.asc"

			If Not filehandle(outfile, Filter, ("Select the output File")) Then
				er = 1
				busy = False
				TSPBar1.Visible = False
				do_stsbrtxt("Generating Frequency Map Canceled")
				Exit Sub
			End If


			If m_event_type = event_type.Importcbf Then
				msg = "OK                                                                                            "
				' Imported data is written with its own origin and with icdx(0) as both cell
				' sizes.
				UTL_writeASCIIASC(0.0#,
								  icx,
								  icy,
								  1,
								  xtemp(0, 0, 0),
								  icxmin,
								  icymin,
								  icdx(0),
								  icdx(0),
								  1,
								  msg,
								  outfile,
								  Len(msg),
								  Len(outfile))
				If msg <> "OK                                                                                            " Then
					MsgBox(Trim(msg))
					Exit Sub
				End If
			Else
				msg = "OK                                                                                            "
				' Grid-file data is written with the origin and cell size read from the first
				' grid's header.
				UTL_writeASCIIASC(0.0#,
								  igrid,
								  n2,
								  1,
								  xtemp(0, 0, 0),
								  rxmn,
								  rymn,
								  dr,
								  dr,
								  1,
								  msg,
								  outfile,
								  Len(msg),
								  Len(outfile))
				If msg <> "OK                                                                                            " Then
					MsgBox(Trim(msg))
					Exit Sub
				End If
			End If

			' The written file is added as a map and grouped with the parameter file.
			AddMap(outfile)
			Do_groups(outfile, parfile)

		Else 'end of combined area map

			' One output file is made for each flagged well, and cancelling any file prompt also
			' skips the wells after it.
			For i = 0 To WellsNames.GetUpperBound(1)
				If WellsNames(0, i) = True Then
					Dim xtemp(1, 1, 1), xtemp2(1, 1, 1) As Double

					SelectedIREM = get_newIREM(WellsNames(1, i))
					If m_event_type = event_type.Importcbf Then
						ReDim xtemp(icx - 1, icy - 1, 0)
						ReDim xtemp2(icx - 1, icy - 1, 0)

						ifile = 0
						For p As Integer = 0 To mEvOpt.DGV_grdfiles.Rows.Count - 1
							If mEvOpt.DGV_grdfiles.Rows(p).Cells(0).Value = "True" Then
								Dim ll As Date = CDate(mEvOpt.DGV_grdfiles.Rows(p).Cells(1).Value)
								Try
									For j = 0 To icy - 1
										For ix = 0 To icx - 1
											' Only the single code of this well is compared, so no
											' early exit is needed.
											If icapdata(ix, j, p) = SelectedIREM Then
												xtemp(ix, j, 0) += 1
											End If
										Next
									Next
									Application.DoEvents()
								Catch ex As Exception
									do_stsbrtxt(ex.Message)
									MsgBox(ex.Message)
								End Try
							End If
						Next
						For j = 0 To icy - 1
							For ix = 0 To icx - 1
								xtemp(ix, j, 0) = xtemp(ix, j, 0) / num_selected_events
							Next
						Next


					Else
						filein = gridfiles(1)
						If Not File.Exists(filein) Then
							MsgBox("File '" & filein & "' doesn't exist", MsgBoxStyle.Critical)
							Exit Sub
						End If


						' The header is read with the same five-line layout as in the combined
						' branch.
						FileOpen(1, filein, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
						headerfile = LineInput(1)
						selectedWell = wordparse(headerfile, 0, 0)
						igrid = wordparse(headerfile, 0, 0)

						headerfile = LineInput(1)
						selectedWell = wordparse(headerfile, 0, 0)
						n2 = wordparse(headerfile, 0, 0)

						headerfile = LineInput(1)
						selectedWell = wordparse(headerfile, 0, 0)
						rxmn = wordparse(headerfile, 0, 0)

						headerfile = LineInput(1)
						selectedWell = wordparse(headerfile, 0, 0)
						rymn = wordparse(headerfile, 0, 0)

						headerfile = LineInput(1)
						selectedWell = wordparse(headerfile, 0, 0)
						dr = wordparse(headerfile, 0, 0)

						FileClose(1)

						ReDim xtemp(igrid - 1, n2 - 1, 0)
						ReDim xtemp2(igrid - 1, n2 - 1, 0)


						For k As Integer = 1 To num_selected_events
							filein = gridfiles(k)
							If Not File.Exists(filein) Then
								MsgBox("File '" & filein & "' doesn't exist", MsgBoxStyle.Critical)
								Exit Sub
							End If

							igstart = igrid
							nxsect = n2
							msg = "OK                                                                                            "
							UTL_READASCIIGRD(nodata,
											 igstart,
											 nxsect,
											 xtemp2(0, 0, 0),
											 dxmin,
											 dymin,
											 dx,
											 dy,
											 msg,
											 filein,
											 Len(msg),
											 Len(filein))
							If msg <> "OK                                                                                            " Then
								MsgBox(Trim(msg))
								Exit Sub
							End If

							Try
								For j = 0 To n2 - 1
									For ix = 0 To igrid - 1
										If xtemp2(ix, j, 0) = SelectedIREM Then
											' Rows are mirrored here as well, so each well's grid
											' keeps the same orientation as the combined one.
											xtemp(ix, n2 - j - 1, 0) += 1
										End If
									Next
								Next
								Application.DoEvents()
							Catch ex As Exception
								do_stsbrtxt(ex.Message)
								MsgBox(ex.Message)
							End Try
						Next
						For j = 0 To n2 - 1
							For ix = 0 To igrid - 1
								xtemp(ix, j, 0) = xtemp(ix, j, 0) / num_selected_events
							Next
						Next
					End If


					' The default name includes the well name, so each well gets its own file.
					outfile = defaultpath & parfnam & "_" & WellsNames(1, i) & "_frequency.asc"
					Filter = "ASCII grid (*.asc)|*.asc"

					If Not filehandle(outfile, Filter, ("Select the output File")) Then
						er = 1
						busy = False
						TSPBar1.Visible = False
						do_stsbrtxt("Generating Frequency Map Canceled")
						Exit Sub
					End If


					If m_event_type = event_type.Importcbf Then
						msg = "OK                                                                                            "
						UTL_writeASCIIASC(0.0#,
										  icx,
										  icy,
										  1,
										  xtemp(0, 0, 0),
										  icxmin,
										  icymin,
										  icdx(0),
										  icdx(0),
										  1,
										  msg,
										  outfile,
										  Len(msg),
										  Len(outfile))
						If msg <> "OK                                                                                            " Then
							MsgBox(Trim(msg))
							Exit Sub
						End If
					Else
						msg = "OK                                                                                            "
						UTL_writeASCIIASC(0.0#,
										  igrid,
										  n2,
										  1,
										  xtemp(0, 0, 0),
										  rxmn,
										  rymn,
										  dr,
										  dr,
										  1,
										  msg,
										  outfile,
										  Len(msg),
										  Len(outfile))
						If msg <> "OK                                                                                            " Then
							MsgBox(Trim(msg))
							Exit Sub
						End If
					End If
					AddMap(outfile)
					Do_groups(outfile, parfile)
				End If
			Next
		End If
		' The status, progress bar and busy flag are reset only when the run completes.
		do_stsbrtxt("Done")
		Application.DoEvents()
		TSPBar1.Visible = False
		ReportProgress("", 0, "")
		busy = False
	End Sub
	''' <summary>
	''' The area dialog's unit label takes the current length unit from cb_lu. The method ends the
	''' same way whether the dialog is cancelled or accepted, and reads nothing back from it.
	''' </summary>
	Public Sub run_calc_freqMap_area()
		Dim freqm As New dlg_FreqMapArea
		freqm.lbl_unit.Text = "Total Area (square " & cb_lu.Text & ")"
		If freqm.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
			Exit Sub
		End If
	End Sub

#End Region

End Class
