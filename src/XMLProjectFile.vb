Imports System.IO
Imports System.Xml

Module XmlProjectFile

    ''' <summary>
    ''' The module keeps one save document and replaces it on every call to CreateXMLPar.
    ''' </summary>
    Dim p_Doc As New System.Xml.XmlDocument
    Dim m_ErrorOccured As Boolean

    ''' <summary>
    ''' Attributes.Item("name") in this module reads the attribute by its name.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Private Function Item(ByVal attributes As XmlAttributeCollection, ByVal name As String) As XmlAttribute
        ' XmlAttributeCollection.ItemOf matches the name exactly and case-sensitively, and returns
        ' Nothing when no attribute has it. That Nothing is what the Is Nothing checks in
        ' LoadXMLPar test for. It is also why reading InnerText on a missing attribute throws a
        ' NullReferenceException instead of giving an empty string.
        Return attributes.ItemOf(name)
    End Function

    ''' <summary>
    ''' Returns True only when the file parses and its FileType equals filetype; inputGridFile then
    ''' receives UsedGridFile. Any failure, including a missing FileProperties or FileType element,
    ''' returns False with inputGridFile unchanged.
    ''' </summary>
    Public Function check_filetype(ByRef xmlfile As String, ByVal filetype As String, ByRef inputGridFile As String) As Boolean
        Dim m_Doc As New System.Xml.XmlDocument
        m_Doc = New XmlDocument
        ' With XmlResolver set to Nothing, Load does not fetch external DTDs or entities that the
        ' file refers to.
        m_Doc.XmlResolver = Nothing
        Try
            ' Load opens the path and parses the whole file. A missing file, an unreadable path or
            ' malformed XML throws, and the Catch below turns that into False instead of a
            ' message.
            m_Doc.Load(xmlfile)
            Dim FileProps As XmlElement
            Dim m_ParentNode As XmlElement = m_Doc.DocumentElement
            ' Item on an element returns its first child element with that name, or Nothing. If
            ' FileProperties or FileType is missing, the next line throws on Nothing, and the
            ' result is False rather than an error shown to the user.
            FileProps = m_ParentNode.Item("FileProperties")
            ' The element text is compared with filetype as it stands, with no trimming.
            ' Whitespace or line breaks around the FileType text therefore make an otherwise
            ' matching file fail the check.
            If filetype = FileProps.Item("FileType").InnerText Then
                inputGridFile = FileProps.Item("UsedGridFile").InnerText
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
        ' Reached when the file parses and FileType is present but differs from filetype.
        ' inputGridFile is not touched on this path.
        Return False
    End Function

    ''
    ''The following section of code contains read/write functionality 
    ''for an xml version of the parfile. It is also the default 
    ''project file. The project contains information about one 
    ''execution of KT3D_H2O
    ''
    Public Sub LoadXMLPar(ByRef xmlfile As String)
        ' Loads a project file into the shared globals: file properties, run parameters, data
        ' points and the drift and well sections. Sections are found by element name, not
        ' position.
        Dim m_Doc As New System.Xml.XmlDocument
        m_Doc = New XmlDocument
        ' With XmlResolver set to Nothing, Load does not fetch external DTDs or entities that the
        ' file refers to.
        m_Doc.XmlResolver = Nothing

        ' Any error not handled inside this Try ends the load and is shown in a message box. Values
        ' assigned before the failing element stay set, and later ones keep what they held. Every
        ' element read without a Nothing check or its own Try is required.
        Try
            'Open our xml file
            m_Doc.Load(xmlfile)

            Dim sstr As String  'test string to get 
            ' InnerXml serializes the whole document, the XML declaration included. The version
            ' attribute on the root element therefore appears near the start of the text, inside
            ' the window that get_fileversion searches.
            sstr = m_Doc.InnerXml
            Try
                ' Version errors are discarded, so a file without a readable version still loads.
                get_fileversion(sstr, m_MajorPart, m_MinorPart, m_BuildPart) 'gets the version of the parfile
            Catch ex As Exception
            End Try


            Dim m_ParentNode As XmlElement
            m_ParentNode = m_Doc.DocumentElement
            ' FileProperties, UsedParfile and UsedGridFile are read with no Nothing checks, so
            ' each is required. A file missing any of them ends the load here, before any run
            ' parameter, data point or drift section is read. Only the version parts may already
            ' have changed.
            Dim FileProps As XmlElement = m_ParentNode.Item("FileProperties")
            ' The UsedParfile text is kept only in this local, but reading it still makes the
            ' element required for the load to go on.
            Dim usedparfl As String = FileProps.Item("UsedParfile").InnerText
            ' UsedGridFile is also the element that check_filetype returns through inputGridFile,
            ' so both readers depend on the same element and its exact name.
            UsedGridFile = FileProps.Item("UsedGridFile").InnerText

            ' Project name, units and notes are optional. Each read is wrapped on its own, so a
            ' missing element keeps the previous value and does not stop the load.
            Try
                prjName = FileProps.Item("ProjectName").InnerText
            Catch ex As Exception
            End Try
            Try
                linunit = FileProps.Item("LinearUnits").InnerText
            Catch ex As Exception
            End Try
            Try
                volunit = FileProps.Item("VolumeUnits").InnerText
            Catch ex As Exception
            End Try
            Try
                timeunit = FileProps.Item("TimeUnits").InnerText
            Catch ex As Exception
            End Try
            Try
                m_notes = FileProps.Item("ProjectNotes").InnerText
            Catch ex As Exception
            End Try

            ' Parfile holds the run parameters that AddParElements writes. If it is missing, pf is
            ' Nothing, the first lookup below throws, and only the file properties read above stay
            ' applied.
            Dim pf As XmlElement = m_ParentNode.Item("Parfile")

            ' The well and line drift file paths are required, unlike the pond paths that follow.
            ' A missing element ends the load before the data columns are read.
            q2dfile = pf.Item("Well_Drift_File").InnerText
            ls2dfile = pf.Item("TwoDLine_Drift_File").InnerText

            ' The pond drift file elements are optional and default to empty paths.
            If (pf.Item("TwoDPond_Drift_File") Is Nothing) Then
                ' An empty path here is also what AddParElements writes when p2dfile is empty, so
                ' a missing element and an empty one load the same way.
                p2dfile = ""
            Else
                p2dfile = pf.Item("TwoDPond_Drift_File").InnerText
            End If

            If (pf.Item("IRRPond_Drift_File") Is Nothing) Then
                IRRpfile = ""
            Else
                IRRpfile = pf.Item("IRRPond_Drift_File").InnerText
            End If

            datafl = pf.Item("DataFile").InnerText '                          "_DATAFL"
            ' Each attribute text is assigned straight to its global, so Visual Basic converts it
            ' to that global's type. Text that cannot be converted throws and ends the load at
            ' that attribute. DataCols is looked up again for every attribute, and a missing
            ' DataCols element throws at IXL.
            ixl = pf.Item("DataCols").Attributes.Item("IXL").InnerText '      "_IXL"
            iyl = pf.Item("DataCols").Attributes.Item("IYL").InnerText '     "_IYL"
            izl = pf.Item("DataCols").Attributes.Item("IZL").InnerText '     "_IZL"
            ivrl = pf.Item("DataCols").Attributes.Item("IVRL").InnerText '    "_IVRL"
            iextv = pf.Item("DataCols").Attributes.Item("IEXTV").InnerText '   "_IEXTV"
            ' The trimming limits come from two attributes of one element. A missing
            ' Triming_Limits element throws at tmin, before tmax and every later value, so those
            ' keep what they held before the load.
            tmin = pf.Item("Triming_Limits").Attributes.Item("tmin").InnerText '                "_TMIN"
            tmax = pf.Item("Triming_Limits").Attributes.Item("tmax").InnerText '                "_TMAX"
            ' Only these four texts are recognized, and they must match AddParElements exactly.
            ' Any other text leaves koption at its previous value.
            If pf.Item("Kriging_Options").InnerText = "Grid of Points" Then
                koption = 0
            ElseIf pf.Item("Kriging_Options").InnerText = "Cross Validation" Then
                koption = 1
            ElseIf pf.Item("Kriging_Options").InnerText = "Jackknife" Then
                koption = 2
            ElseIf pf.Item("Kriging_Options").InnerText = "Calculate Residuals" Then
                koption = 3
            End If

            ' The jackknife file and its five column attributes are required for every koption,
            ' not only for Jackknife; AddParElements writes them for every save, which keeps that
            ' requirement satisfied.
            jackfl = pf.Item("Jackknife_file").InnerText '                  "_JACKFL"
            ixlj = pf.Item("JackknifeCols").Attributes.Item("IXLJ").InnerText '     "_IXLJ"
            iylj = pf.Item("JackknifeCols").Attributes.Item("IYLJ").InnerText '     "_IYLJ"
            izlj = pf.Item("JackknifeCols").Attributes.Item("IZLJ").InnerText '     "_IZLJ"
            ivrlj = pf.Item("JackknifeCols").Attributes.Item("IVRLJ").InnerText '   "_IVRLJ"
            iextvj = pf.Item("JackknifeCols").Attributes.Item("IEXTVJ").InnerText ' "_IEXTVJ"
            ' Debug level, debug file and output file are plain element texts rather than
            ' attributes, so each is read from InnerText of its own element.
            idbg = pf.Item("Debuging_Level").InnerText '                        "_IDBG"
            dbgfl = pf.Item("Debuging_File").InnerText '                    "_DBGFL"
            outfl = pf.Item("Output_File").InnerText '                     "_OUTFL"
            ' Each grid axis comes from one element holding the cell count, the origin and the
            ' cell size. The attribute names are lower case, and the xmin, ymin and zmin
            ' attributes go into the globals xmn, ymn and zmn.
            nx = pf.Item("X_Grid_Def").Attributes.Item("nx").InnerText
            xmn = pf.Item("X_Grid_Def").Attributes.Item("xmin").InnerText
            xsiz = pf.Item("X_Grid_Def").Attributes.Item("xsiz").InnerText
            ny = pf.Item("Y_Grid_Def").Attributes.Item("ny").InnerText
            ymn = pf.Item("Y_Grid_Def").Attributes.Item("ymin").InnerText
            ysiz = pf.Item("Y_Grid_Def").Attributes.Item("ysiz").InnerText
            nz = pf.Item("Z_Grid_Def").Attributes.Item("nz").InnerText
            zmn = pf.Item("Z_Grid_Def").Attributes.Item("zmin").InnerText
            zsiz = pf.Item("Z_Grid_Def").Attributes.Item("zsiz").InnerText
            ' Block discretization counts, the minimum and maximum point numbers and the octant
            ' limit are read next. Each is required, and the octant limit is element text rather
            ' than an attribute.
            nxdis = pf.Item("Block_Discret_Points").Attributes.Item("nxdis").InnerText
            nydis = pf.Item("Block_Discret_Points").Attributes.Item("nydis").InnerText
            nzdis = pf.Item("Block_Discret_Points").Attributes.Item("nzdis").InnerText
            ndmin = pf.Item("Number_Points_Krig").Attributes.Item("ndmin").InnerText
            ndmax = pf.Item("Number_Points_Krig").Attributes.Item("ndmax").InnerText
            noct = pf.Item("Max_Points_Per_Octant").InnerText
            ' The three search radii and the three search-ellipsoid angles are attributes of two
            ' elements. The element name Angles_for_search_elispoid must keep the spelling that
            ' AddParElements writes, since the lookup is exact.
            radius = pf.Item("Search_Radius").Attributes.Item("radius").InnerText
            radius1 = pf.Item("Search_Radius").Attributes.Item("radius1").InnerText
            radius2 = pf.Item("Search_Radius").Attributes.Item("radius2").InnerText
            sang1 = pf.Item("Angles_for_search_elispoid").Attributes.Item("sang1").InnerText
            sang2 = pf.Item("Angles_for_search_elispoid").Attributes.Item("sang2").InnerText
            sang3 = pf.Item("Angles_for_search_elispoid").Attributes.Item("sang3").InnerText

            ' ktype must be set before read_data runs, since values above 1 add the ExternalValue
            ' column. Unrecognized text leaves ktype unchanged.
            If pf.Item("Kriging_type").InnerText = "Stationary Simple Kriging" Then
                ktype = 0
            ElseIf pf.Item("Kriging_type").InnerText = "Ordinary Kriging" Then
                ktype = 1
            ElseIf pf.Item("Kriging_type").InnerText = "Non-Stationary Simple Kriging" Then
                ktype = 2
            ElseIf pf.Item("Kriging_type").InnerText = "Kriging with External Drift" Then
                ktype = 3
            ElseIf pf.Item("Kriging_type").InnerText = "Ordinary Kriging with External Drift" Then
                ktype = 4
            ElseIf pf.Item("Kriging_type").InnerText = "Indicator Kriging" Then
                ktype = 5
            End If

            ' skmean is read for every kriging type, whichever ktype value was just chosen, so the
            ' element is required even when simple kriging is not used.
            skmean = pf.Item("Simple_Krig_Mean").InnerText
            ' The first eleven drift flags are required attributes of Drifts. Only TwoD_Pond and
            ' TwoD_IRRPond, checked below, may be missing without ending the load.
            idrif1 = pf.Item("Drifts").Attributes.Item("Linear_Drift_X").InnerText             '"_IDRIF1"
            idrif2 = pf.Item("Drifts").Attributes.Item("Linear_Drift_Y").InnerText             '"_IDRIF2"
            idrif3 = pf.Item("Drifts").Attributes.Item("Linear_Drift_Z").InnerText             '"_IDRIF3"

            idrif4 = pf.Item("Drifts").Attributes.Item("Quadratic_Drift_X").InnerText          '"_IDRIF4"
            idrif5 = pf.Item("Drifts").Attributes.Item("Quadratic_Drift_Y").InnerText          '"_IDRIF5"
            idrif6 = pf.Item("Drifts").Attributes.Item("Quadratic_Drift_Z").InnerText          '"_IDRIF6"

            idrif7 = pf.Item("Drifts").Attributes.Item("CrossQuadratic_Drift_XY").InnerText ' "_IDRIF7"
            idrif8 = pf.Item("Drifts").Attributes.Item("CrossQuadratic_Drift_XZ").InnerText ' "_IDRIF8"
            idrif9 = pf.Item("Drifts").Attributes.Item("CrossQuadratic_Drift_ZY").InnerText ' "_IDRIF9"
            idrif10 = pf.Item("Drifts").Attributes.Item("TwoD_Well_Function").InnerText
            idrif11 = pf.Item("Drifts").Attributes.Item("TwoD_Line_Sink").InnerText

            ' Missing pond drift flags default to 0, so files without these attributes still load.
            If (pf.Item("Drifts").Attributes.Item("TwoD_Pond") Is Nothing) Then
                ' Example: a Drifts element without TwoD_Pond sets idrif12 to 0, and that 0 then
                ' goes into idrif(12, 1) below.
                idrif12 = 0
            Else
                idrif12 = pf.Item("Drifts").Attributes.Item("TwoD_Pond").InnerText
            End If

            If (pf.Item("Drifts").Attributes.Item("TwoD_IRRPond") Is Nothing) Then
                idrif13 = 0
            Else
                idrif13 = pf.Item("Drifts").Attributes.Item("TwoD_IRRPond").InnerText
            End If

            ' Column 1 of idrif receives the 13 drift flags, in the same order as the Drifts
            ' attributes.
            idrif(1, 1) = idrif1                                        '"_IDRIF1"
            idrif(2, 1) = idrif2                                        '"_IDRIF2"
            idrif(3, 1) = idrif3                                        '"_IDRIF3"

            idrif(4, 1) = idrif4                                        '"_IDRIF4"
            idrif(5, 1) = idrif5                                        '"_IDRIF5"
            idrif(6, 1) = idrif6                                        '"_IDRIF6"

            idrif(7, 1) = idrif7                                        '"_IDRIF7"
            idrif(8, 1) = idrif8                                        '"_IDRIF8"
            idrif(9, 1) = idrif9                                        '"_IDRIF9"
            idrif(10, 1) = idrif10
            idrif(11, 1) = idrif11
            idrif(12, 1) = idrif12
            idrif(13, 1) = idrif13

            ' Any other text leaves itrend unchanged. AddParElements writes Estimate Trend for
            ' every value except 0.
            If pf.Item("Trend_Indicator").InnerText = "Estimate Variable" Then
                itrend = 0
            ElseIf pf.Item("Trend_Indicator").InnerText = "Estimate Trend" Then
                itrend = 1
            End If

            ' Drift_File and Drift_Column are required elements for every ktype, even those
            ' without an external drift; AddParElements writes both on every save.
            extfl = pf.Item("Drift_File").InnerText '       "_EXTFL"
            iextve = pf.Item("Drift_Column").InnerText '        "_IEXTVE"
            ' The nugget value is stored under the element name NudgetConst, and that spelling has
            ' to match AddParElements exactly.
            c0 = pf.Item("NudgetConst").InnerText '             "_C0"

            ' Only the first nested structure is stored. The lines below read index 1 of it, cc,
            ' ang1, ang2, ang3, aa, aa1 and aa2, whatever count nst holds, and AddParElements
            ' writes only index 1 as well. Example: with nst 2, the second structure is neither
            ' saved nor restored.
            nst = pf.Item("Num_of_Nested_Structures").InnerText '      "_NST"

            ' These assignments need each variogram array to have index 1 allocated. Without it
            ' they throw, and the outer handler ends the load here.
            it(1) = pf.Item("Variogram_Definition").Attributes.Item("Type_of_Semivariogram").InnerText '               "_IT(1)"
            cc(1) = pf.Item("Variogram_Definition").Attributes.Item("Variance_Contribution").InnerText '               "_CC(1)"
            ang1(1) = pf.Item("Variogram_Definition").Attributes.Item("Angle_of_Azimut_Correction").InnerText '        "_ANG1(1)"
            ang2(1) = pf.Item("Variogram_Definition").Attributes.Item("Angle_of_Dip_Correction").InnerText '           "_ANG2(1)"
            ang3(1) = pf.Item("Variogram_Definition").Attributes.Item("Angle_of_Plunge_Correction").InnerText '        "_ANG3(1)"
            aa(1) = pf.Item("Variogram_Definition").Attributes.Item("Max_Horiz_Range").InnerText '                _"AA(1)"
            aa1(1) = pf.Item("Variogram_Definition").Attributes.Item("Min_Horiz_Range").InnerText '                       "_AA1(1)"
            aa2(1) = pf.Item("Variogram_Definition").Attributes.Item("Verical_Range").InnerText '                       "_AA2(1)"

            ' Any other text leaves iback unchanged. AddParElements writes Backward only for -1
            ' and Forward for every other value.
            If pf.Item("Part_Track_Param").Attributes.Item("Track_Direction").InnerText = "Backward" Then
                iback = -1
            ElseIf pf.Item("Part_Track_Param").Attributes.Item("Track_Direction").InnerText = "Forward" Then
                iback = 1
            End If
            ' Part_Track_Param is looked up again for each attribute. All attributes from
            ' Num_of_Time_Steps through vsmall are required, and a missing element throws at
            ' Track_Direction above.
            nptp = pf.Item("Part_Track_Param").Attributes.Item("Num_of_Time_Steps").InnerText '       "_NPTP"
            cond = pf.Item("Part_Track_Param").Attributes.Item("Conductivity").InnerText '            "_COND"
            porosity = pf.Item("Part_Track_Param").Attributes.Item("Porosity").InnerText '            "_POROSITY"
            stepsize = pf.Item("Part_Track_Param").Attributes.Item("Step_Size").InnerText '           "_XSTEP"
            nparticles = pf.Item("Part_Track_Param").Attributes.Item("Num_of_Part").InnerText '       "_NPART"
            xprad = pf.Item("Part_Track_Param").Attributes.Item("Envelope_Radius").InnerText '        "_XPRAD"
            nrads = pf.Item("Part_Track_Param").Attributes.Item("Num_of_Envelopes").InnerText '       "_NRADS"
            nout = pf.Item("Part_Track_Param").Attributes.Item("Output_Frequency").InnerText '        "_NOUT"
            ' The Aqufer_Thickness attribute is stored in courant, and AddParElements writes
            ' courant back under that same name, so the pair round-trips unchanged.
            courant = pf.Item("Part_Track_Param").Attributes.Item("Aqufer_Thickness").InnerText '        "_COURANT"
            maxtime = pf.Item("Part_Track_Param").Attributes.Item("Maximum_Time").InnerText '         "_MAXTIME"

            ' roerr, tiny, safety, eps and vsmall are required attributes whose names equal the
            ' globals they fill.
            roerr = pf.Item("Part_Track_Param").Attributes.Item("roerr").InnerText 'roerr 

            tiny = pf.Item("Part_Track_Param").Attributes.Item("tiny").InnerText 'tiny
            safety = pf.Item("Part_Track_Param").Attributes.Item("safety").InnerText 'safety
            eps = pf.Item("Part_Track_Param").Attributes.Item("eps").InnerText 'eps
            vsmall = pf.Item("Part_Track_Param").Attributes.Item("vsmall").InnerText 'vsmall

            ' Missing dispersivity, PorZ and SinkS attributes default to zero.
            If pf.Item("Part_Track_Param").Attributes.Item("AlpL") Is Nothing Then
                alpl = 0.0
            Else
                alpl = pf.Item("Part_Track_Param").Attributes.Item("AlpL").InnerText
            End If

            If pf.Item("Part_Track_Param").Attributes.Item("AlpT") Is Nothing Then
                alpt = 0.0
            Else
                alpt = pf.Item("Part_Track_Param").Attributes.Item("AlpT").InnerText
            End If

            If pf.Item("Part_Track_Param").Attributes.Item("PorZ") Is Nothing Then
                PorZ = 0
            Else
                PorZ = pf.Item("Part_Track_Param").Attributes.Item("PorZ").InnerText
            End If

            If pf.Item("Part_Track_Param").Attributes.Item("SinkS") Is Nothing Then
                SinkS = 0
            Else
                SinkS = pf.Item("Part_Track_Param").Attributes.Item("SinkS").InnerText
            End If

            ' CondFile is written only when cond is 0 or less. After reloading a project with
            ' positive conductivity, condfile is therefore empty.
            If pf.Item("Part_Track_Param").Attributes.Item("CondFile") Is Nothing Then
                condfile = ""
            Else
                condfile = pf.Item("Part_Track_Param").Attributes.Item("CondFile").InnerText 'Conductivity file
            End If

            ' AddWell is optional here; when it is absent, the add-well globals keep their
            ' previous values. AddParElements always writes it.
            If pf.Item("AddWell") IsNot Nothing Then
                lX1_s = pf.Item("AddWell").Attributes.Item("lX1_s").InnerText
                lX1_e = pf.Item("AddWell").Attributes.Item("lX1_e").InnerText
                lY1_s = pf.Item("AddWell").Attributes.Item("lY1_s").InnerText
                lY1_e = pf.Item("AddWell").Attributes.Item("lY1_e").InnerText
                lX2_s = pf.Item("AddWell").Attributes.Item("lX2_s").InnerText
                lX2_e = pf.Item("AddWell").Attributes.Item("lX2_e").InnerText
                lY2_s = pf.Item("AddWell").Attributes.Item("lY2_s").InnerText
                lY2_e = pf.Item("AddWell").Attributes.Item("lY2_e").InnerText
                bundLine1 = pf.Item("AddWell").Attributes.Item("bundLine1").InnerText
                bundLine2 = pf.Item("AddWell").Attributes.Item("bundLine2").InnerText
                transm = pf.Item("AddWell").Attributes.Item("transm").InnerText
                storage = pf.Item("AddWell").Attributes.Item("storage").InnerText
                If (pf.Item("AddWell").Attributes.Item("pumptime") IsNot Nothing) Then
                    pumptime = pf.Item("AddWell").Attributes.Item("pumptime").InnerText
                Else
                    ' Without a pumptime attribute, the pump time defaults to 10000.
                    pumptime = 10000
                End If
            End If

            ' If DataPoints is missing, pointsnode is Nothing. Outside stochastic mode,
            ' read_data's first lookup throws inside its own handler, which leaves marray with
            ' only the label column. In stochastic mode the child count is read before that
            ' handler, so the exception reaches the outer Catch here and no well, line or pond
            ' section is loaded.
            Dim pointsnode As XmlElement = m_ParentNode.Item("DataPoints")
            ' read_data sizes marray and sets lrow and lcol from ktype, so ktype has to be loaded
            ' first, as it is above.
            read_data(pointsnode)

            ''read drift data
            Dim wellnode As XmlElement = m_ParentNode.Item("Well_Drift_Data")
            Dim tmpWellNode As XmlElement
            ' When a section is absent, the matching global array keeps whatever it held before
            ' this load.
            ' An empty section, as a save writes when no rows are selected, counts as absent.
            If Not wellnode Is Nothing AndAlso wellnode.ChildNodes.Count > 0 Then
                ' nwell is the child count, and each Well-k element is looked up by name. Names
                ' must therefore run from Well-1 to Well-nwell. A missing name makes tmpWellNode
                ' Nothing; that column is reported and left empty, and reading continues.
                nwell = wellnode.ChildNodes.Count
                Dim nw_attrib As Integer = wellnode.ChildNodes.Item(0).Attributes.Count
                If mPublics.stochastic Then
                    ' Row 8 holds the event and exists only in stochastic mode. Rows 0-7 are
                    ' Selected, X, Y, pumping rate, radius, drift, type and name.
                    ReDim weldriftdata(0 To 8, 0 To nwell - 1)
                Else

                    ' ReDim without Preserve discards whatever weldriftdata held, so the loaded
                    ' wells fully replace the previous set. Any column that a failing well leaves
                    ' unfilled stays empty.
                    ReDim weldriftdata(0 To 7, 0 To nwell - 1)
                End If

                For i As Integer = 0 To nwell - 1
                    Try
                        tmpWellNode = wellnode.Item("Well-" & i + 1)
                        ' A missing Selected attribute counts as selected. Ponds and IRR ponds
                        ' have no such default: Selected is required there.
                        If (tmpWellNode.Attributes.Item("Selected") Is Nothing) Then
                            weldriftdata(0, i) = True
                        Else
                            weldriftdata(0, i) = tmpWellNode.Attributes.Item("Selected").InnerText
                        End If
                        ' Attribute names include the trailing period, as in X_Coord.; the lookup
                        ' is exact, so a name without the period counts as missing and throws for
                        ' this well.
                        weldriftdata(1, i) = tmpWellNode.Attributes.Item("X_Coord.").InnerText
                        weldriftdata(2, i) = tmpWellNode.Attributes.Item("Y_Coord.").InnerText
                        weldriftdata(3, i) = tmpWellNode.Attributes.Item("Pumping_Rate").InnerText
                        weldriftdata(4, i) = tmpWellNode.Attributes.Item("Well_Radius").InnerText
                        weldriftdata(5, i) = tmpWellNode.Attributes.Item("Drift").InnerText
                        weldriftdata(6, i) = tmpWellNode.Attributes.Item("Type").InnerText
                        weldriftdata(7, i) = tmpWellNode.Attributes.Item("Well_Name").InnerText
                        If mPublics.stochastic Then
                            ' A well without Event is reported, but its rows 0-7 are already
                            ' filled and stay.
                            weldriftdata(8, i) = tmpWellNode.Attributes.Item("Event").InnerText
                        End If
                    Catch ex As Exception
                        ' The error for one well is shown and the loop goes on with the next well,
                        ' so each failing well raises its own message box.
                        MsgBox(ex.Message)
                    End Try
                Next
            End If

            ''read theis well  data
            Dim theiswellnode As XmlElement = m_ParentNode.Item("Theis_Well_Data")
            Dim tmpTNode As XmlElement
            ' Theis wells follow the drift-well rules: an absent or empty section keeps the
            ' previous theiswelldata, and a missing Selected attribute counts as selected.
            If Not theiswellnode Is Nothing AndAlso theiswellnode.ChildNodes.Count > 0 Then
                ' nwell is reused here. When both well sections exist, it ends up holding the
                ' Theis-well count.
                nwell = theiswellnode.ChildNodes.Count
                Dim nw_attrib As Integer = theiswellnode.ChildNodes.Item(0).Attributes.Count
                If mPublics.stochastic Then
                    ' Theis wells have no radius or drift attributes, so the rows stop at 5, with
                    ' row 6 for Event only in stochastic mode. ReDim without Preserve replaces the
                    ' previous contents.
                    ReDim theiswelldata(0 To 6, 0 To nwell - 1)
                Else
                    ReDim theiswelldata(0 To 5, 0 To nwell - 1)
                End If
                For i As Integer = 0 To nwell - 1
                    Try
                        ' Theis wells use the same Well-k names as drift wells, but inside their
                        ' own Theis_Well_Data element, so the two sets never collide in the
                        ' lookup.
                        tmpTNode = theiswellnode.Item("Well-" & i + 1)
                        If (tmpTNode.Attributes.Item("Selected") Is Nothing) Then
                            theiswelldata(0, i) = True
                        Else
                            theiswelldata(0, i) = tmpTNode.Attributes.Item("Selected").InnerText
                        End If

                        theiswelldata(1, i) = tmpTNode.Attributes.Item("X_Coord.").InnerText
                        theiswelldata(2, i) = tmpTNode.Attributes.Item("Y_Coord.").InnerText
                        theiswelldata(3, i) = tmpTNode.Attributes.Item("Pumping_Rate").InnerText
                        ' Theis rows keep Name in 4 and Type in 5, the reverse of the drift-well
                        ' order. AddTheisWellElements writes them in the same order.
                        theiswelldata(4, i) = tmpTNode.Attributes.Item("Well_Name").InnerText
                        theiswelldata(5, i) = tmpTNode.Attributes.Item("Type").InnerText
                        If mPublics.stochastic Then
                            theiswelldata(6, i) = tmpTNode.Attributes.Item("Event").InnerText
                        End If
                    Catch ex As Exception
                        ' As with drift wells, a failing Theis well is reported and skipped, and
                        ' the later wells are still read.
                        MsgBox(ex.Message)
                    End Try
                Next
            End If

            Dim linenode As XmlElement = m_ParentNode.Item("Line_Drift_Data")
            Dim tmpLineNode As XmlElement
            If Not linenode Is Nothing AndAlso linenode.ChildNodes.Count > 0 Then
                ' nline is the number of child elements and sets the column count. Each
                ' LinePoint-k is then found by name, not by position.
                Dim nline As Integer = linenode.ChildNodes.Count
                Dim nLine_attrib As Integer = linenode.ChildNodes.Item(0).Attributes.Count
                If mPublics.stochastic Then
                    ' Rows 0-5 are Selected, X, Y, LineID, Drift and HeadorFlux; stochastic mode
                    ' adds row 6 for Event.
                    ReDim Linedriftdata(0 To 6, 0 To nline - 1)
                Else
                    ReDim Linedriftdata(0 To 5, 0 To nline - 1)
                End If
                mPublics.n_linepoints = 1
                For ip As Integer = 0 To nline - 1
                    Try
                        ' LinePoint-1 to LinePoint-nline must all exist. A missing name makes
                        ' tmpLineNode Nothing, the first attribute read throws, and reading stops
                        ' at that point.
                        tmpLineNode = linenode.Item("LinePoint-" & ip + 1)
                        If (tmpLineNode.Attributes.Item("Selected") Is Nothing) Then
                            ' A missing Selected attribute counts as selected for line points, as
                            ' it does for wells.
                            Linedriftdata(0, ip) = True
                        Else
                            Linedriftdata(0, ip) = tmpLineNode.Attributes.Item("Selected").InnerText
                        End If
                        Linedriftdata(1, ip) = tmpLineNode.Attributes.Item("X_Coord.").InnerText
                        Linedriftdata(2, ip) = tmpLineNode.Attributes.Item("Y_Coord.").InnerText
                        ' Row 4 is filled before row 3 because the LineID fallback below copies
                        ' the Drift text into row 3.
                        Linedriftdata(4, ip) = tmpLineNode.Attributes.Item("Drift").InnerText
                        ' With an Event attribute present, a missing LineID falls back to the
                        ' Drift value. Without Event, LineID is required, and its absence ends the
                        ' read of line points.
                        If Not tmpLineNode.Attributes.Item("Event") Is Nothing Then
                            If (tmpLineNode.Attributes.Item("LineID") Is Nothing) Then
                                Linedriftdata(3, ip) = tmpLineNode.Attributes.Item("Drift").InnerText
                            Else
                                Linedriftdata(3, ip) = tmpLineNode.Attributes.Item("LineID").InnerText
                            End If
                        Else
                            Linedriftdata(3, ip) = tmpLineNode.Attributes.Item("LineID").InnerText
                        End If

                        ' HeadorFlux is required for every line point; its absence throws and ends
                        ' the line read at this point.
                        Linedriftdata(5, ip) = tmpLineNode.Attributes.Item("HeadorFlux").InnerText
                        If mPublics.stochastic Then
                            ' A point without Event leaves row 6 empty. The expansion below fills
                            ' it only when the last node read lacks Event.
                            If Not tmpLineNode.Attributes.Item("Event") Is Nothing Then
                                Linedriftdata(6, ip) = tmpLineNode.Attributes.Item("Event").InnerText
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message)
                        ' Unlike the well sections, an error here stops reading any further line
                        ' points. Points already read stay in the array, and the remaining columns
                        ' stay empty.
                        Exit For
                    End Try
                Next
                ' In stochastic mode, a line file whose points carry no Event is expanded to one
                ' copy of every point per event. Only the last node read is tested for Event.
                ' Example: 3 points and 2 events give 6 columns. Columns 0-2 get m_events(0), and
                ' columns 3-5 repeat columns 0-2 with m_events(1).
                If mPublics.stochastic And tmpLineNode.Attributes.Item("Event") Is Nothing Then
                    ' After this call, tot_num_event is used as the number of events, and
                    ' m_events(0) to m_events(tot_num_event - 1) are used as their values.
                    Find_events(tot_num_event, m_events, 5)
                    ' ReDim Preserve may only change the last dimension. The first dimension stays
                    ' 0 To 6, which matches the stochastic allocation above, so the existing rows
                    ' survive.
                    ReDim Preserve Linedriftdata(0 To 6, 0 To nline * tot_num_event - 1)
                    ' The original columns become the first event block. Row 6 is overwritten here
                    ' even for points that carried their own Event, since only the last node read
                    ' decided that the expansion runs.
                    For i As Integer = 0 To nline - 1
                        Linedriftdata(6, i) = m_events(0)
                    Next
                    Dim ii As Integer
                    ' ii starts at the last original column, so the first copy lands in column
                    ' nline.
                    ii = nline - 1
                    ' Each j from 1 adds one block of nline columns. Example: with nline 3 and
                    ' three events, j = 1 fills columns 3-5 and j = 2 fills columns 6-8, after the
                    ' resize to 0 To 8.
                    For j As Integer = 1 To (tot_num_event - 1)
                        For i As Integer = 0 To nline - 1
                            ii = ii + 1
                            ' Copies always read the source columns 0 to nline - 1, which this
                            ' loop never writes. Each block therefore repeats the originals
                            ' exactly, except for the event in row 6.
                            Linedriftdata(0, ii) = Linedriftdata(0, i)
                            Linedriftdata(1, ii) = Linedriftdata(1, i)
                            Linedriftdata(2, ii) = Linedriftdata(2, i)
                            Linedriftdata(3, ii) = Linedriftdata(3, i)
                            Linedriftdata(4, ii) = Linedriftdata(4, i)
                            Linedriftdata(5, ii) = Linedriftdata(5, i)
                            Linedriftdata(6, ii) = m_events(j)
                        Next
                    Next
                End If
            End If

            Dim pondnode As XmlElement = m_ParentNode.Item("Pond_Drift_Data")
            Dim tmpPondNode As XmlElement
            If Not pondnode Is Nothing AndAlso pondnode.ChildNodes.Count > 0 Then
                ' npond is the child count, and each Pond-k is found by name, as for line points.
                Dim npond As Integer = pondnode.ChildNodes.Count
                Dim pond_attrib As Integer = pondnode.ChildNodes.Item(0).Attributes.Count
                If mPublics.stochastic Then
                    ' Pond rows 0-6 are Selected, X, Y, PondID, Drift, Strength and Radius;
                    ' stochastic mode adds Event as row 7.
                    ReDim Ponddriftdata(0 To 7, 0 To npond - 1)
                Else
                    ReDim Ponddriftdata(0 To 6, 0 To npond - 1)
                End If
                mPublics.n_linepoints = 1
                For ip As Integer = 0 To npond - 1
                    Try
                        ' A missing Pond-k name leaves tmpPondNode Nothing, so the first attribute
                        ' read throws and the pond read stops there.
                        tmpPondNode = pondnode.Item("Pond-" & ip + 1)
                        ' Selected is required for ponds. A missing attribute throws, and Exit For
                        ' ends the pond read at that point.
                        Ponddriftdata(0, ip) = tmpPondNode.Attributes.Item("Selected").InnerText
                        Ponddriftdata(1, ip) = tmpPondNode.Attributes.Item("X_Coord.").InnerText
                        Ponddriftdata(2, ip) = tmpPondNode.Attributes.Item("Y_Coord.").InnerText
                        Ponddriftdata(3, ip) = tmpPondNode.Attributes.Item("PondID").InnerText
                        Ponddriftdata(4, ip) = tmpPondNode.Attributes.Item("Drift").InnerText
                        Ponddriftdata(5, ip) = tmpPondNode.Attributes.Item("Strength").InnerText
                        ' Radius goes into row 6, the last row of a non-stochastic pond array,
                        ' which is why Event needs row 7.
                        Ponddriftdata(6, ip) = tmpPondNode.Attributes.Item("Radius").InnerText
                        If mPublics.stochastic Then
                            Ponddriftdata(7, ip) = tmpPondNode.Attributes.Item("Event").InnerText
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message)
                        Exit For
                    End Try
                Next
            End If

            Dim irrpondnode As XmlElement = m_ParentNode.Item("IRRPond_Drift_Data")
            Dim tmpIPondNode As XmlElement
            If Not irrpondnode Is Nothing AndAlso irrpondnode.ChildNodes.Count > 0 Then
                Dim nIpond As Integer = irrpondnode.ChildNodes.Count
                Dim irrpond_attrib As Integer = irrpondnode.ChildNodes.Item(0).Attributes.Count
                ' The row count follows the first IPond's attribute count, not the stochastic
                ' flag. 6 attributes give rows 0-5 and 7 give rows 0-6. Writing row 6 below
                ' therefore needs the first IPond to carry Event.
                ReDim IRRPonddriftdata(0 To irrpond_attrib - 1, 0 To nIpond - 1)
                mPublics.n_linepoints = 1
                For ip As Integer = 0 To nIpond - 1
                    Try
                        ' IPond-k names are looked up in order. IRR ponds have no Radius
                        ' attribute, so six values fill rows 0-5.
                        tmpIPondNode = irrpondnode.Item("IPond-" & ip + 1)
                        IRRPonddriftdata(0, ip) = tmpIPondNode.Attributes.Item("Selected").InnerText
                        IRRPonddriftdata(1, ip) = tmpIPondNode.Attributes.Item("X_Coord.").InnerText
                        IRRPonddriftdata(2, ip) = tmpIPondNode.Attributes.Item("Y_Coord.").InnerText
                        IRRPonddriftdata(3, ip) = tmpIPondNode.Attributes.Item("PondID").InnerText
                        IRRPonddriftdata(4, ip) = tmpIPondNode.Attributes.Item("Drift").InnerText
                        IRRPonddriftdata(5, ip) = tmpIPondNode.Attributes.Item("Strength").InnerText
                        If mPublics.stochastic Then
                            ' Example: if the first IPond has six attributes, the array has rows
                            ' 0-5. In stochastic mode, IRRPonddriftdata(6, 0) then throws, the
                            ' message is shown, and Exit For leaves only rows 0-5 of IPond-1
                            ' filled.
                            IRRPonddriftdata(6, ip) = tmpIPondNode.Attributes.Item("Event").InnerText
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message)
                        Exit For
                    End Try
                Next
            End If
        Catch ex As Exception
            ' Errors not caught by an inner handler end here with one message box. LoadXMLPar
            ' returns nothing that reports the failure, and the globals keep whatever mix of old
            ' and new values they had reached.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills marray from Point-1, Point-2, and so on, until a name is missing. Row 0 of marray
    ''' holds the column labels, so data start at column 1. Rows are 0 Selected, 1 X, 2 Y, 3
    ''' Variable and 4 Well_Name. Row 5 is ExternalValue when ktype is above 1, or Event in
    ''' stochastic mode.
    ''' </summary>
    Public Sub read_data(ByVal kt3d_data As XmlElement)
        Dim tmpnode As XmlElement
        ' lrow is both the next Point number to look up and the marray column to fill. It starts
        ' at 1 because column 0 holds the labels. After the loop it is the index of the last
        ' filled column, and 0 when no point was read.
        lrow = 1
        ' Kriging types above 1 carry an external value per point, stored in row 5.
        If ktype > 1 Then
            ' lcol is the highest row index of marray: 5 when the ExternalValue row is present,
            ' otherwise 4.
            lcol = 5
        Else
            lcol = 4
        End If
        If Not mPublics.stochastic Then
            ' There is room for 65536 points after the label column. A 65537th point throws on
            ' assignment and is cut off by the trim in the handler, like a missing node.
            ReDim marray(0 To lcol, 0 To 65536)
            ' Column 0 is the label column. Its row 0 holds the Boolean True rather than a label,
            ' in the row that holds each point's selection flag.
            marray(0, 0) = True
            marray(1, 0) = "X_Coord."
            marray(2, 0) = "Y_Coord."
            marray(3, 0) = "Variable"
            marray(4, 0) = "Well_Name"
            If (ktype > 1) Then
                marray(5, 0) = "ExternalValue"
            End If
            ' The loop has no counter limit; it ends only through Exit Do, on an empty X_Coord or
            ' on any exception.
            Do While True
                Try
                    ' Points are found by name, so they must be numbered without gaps. Example:
                    ' with Point-1, Point-2 and Point-4 present, Point-3 returns Nothing, the next
                    ' line throws, and only two points are kept.
                    tmpnode = kt3d_data.Item("Point-" & lrow)
                    ' An empty X_Coord ends the loop, and marray is trimmed to the last point read,
                    ' as in the handler.
                    If tmpnode.Attributes.Item("X_Coord.").InnerText = vbNullString Then
                        ' The empty point itself is not counted: lrow steps back to the last
                        ' filled column before the trim.
                        lrow = lrow - 1
                        ReDim Preserve marray(0 To lcol, 0 To lrow)
                        Exit Do
                    End If
                    ' A missing Selected attribute counts as selected.
                    Try
                        ' A missing Selected attribute makes ItemOf return Nothing, so reading
                        ' InnerText throws and the handler below stores True.
                        marray(0, lrow) = tmpnode.Attributes.Item("Selected").InnerText
                    Catch ex As Exception
                        marray(0, lrow) = True
                    End Try
                    marray(1, lrow) = tmpnode.Attributes.Item("X_Coord.").InnerText
                    marray(2, lrow) = tmpnode.Attributes.Item("Y_Coord.").InnerText
                    marray(3, lrow) = tmpnode.Attributes.Item("Variable").InnerText
                    marray(4, lrow) = tmpnode.Attributes.Item("Well_Name").InnerText
                    If (ktype > 1) Then
                        ' ExternalValue is required when ktype is above 1. If it is missing, this
                        ' throws after rows 0-4 of the point are filled, and the trim in the
                        ' handler removes that whole column, so the point is dropped.
                        marray(5, lrow) = tmpnode.Attributes.Item("ExternalValue").InnerText
                    End If
                    ' lrow advances only after every required attribute of the point has been
                    ' read, so a failing point never counts.
                    lrow = lrow + 1
                Catch ex As Exception
                    ' lrow is the number of the point that failed, so stepping back one gives the
                    ' last complete column. Example: after three good points lrow is 4; Point-4 is
                    ' missing, lrow becomes 3, and marray keeps columns 0-3, the labels plus three
                    ' points.
                    lrow = lrow - 1 ''ADDED TO REDUCE BY ONE
                    ReDim Preserve marray(0 To lcol, 0 To lrow)
                    Exit Do
                End Try
            Loop
        Else
            ' Stochastic data always use six rows, with Event in row 5, regardless of ktype. A
            ' point missing Event throws, the read ends, and that point is dropped by the trim.
            ReDim marray(0 To 5, 0 To 65536)
            ' lcol is set to 5 in stochastic mode so that later code, such as the no-header point
            ' writer, sees the Event row.
            lcol = 5
            marray(0, 0) = True
            marray(1, 0) = "X_Coord."
            marray(2, 0) = "Y_Coord."
            marray(3, 0) = "Variable"
            marray(4, 0) = "Well_Name"
            marray(5, 0) = "Event"
            ' ntot counts every child node of DataPoints and serves only as the progress total. It
            ' cannot be 0 while a point is read, since then Point-1 is missing and the loop ends
            ' before progress is reported.
            Dim ntot As Integer = kt3d_data.ChildNodes.Count
            ' The progress bar is shown here and not hidden by this method.
            mKT3D.TSPBar1.Visible = True
            ' Same loop as above, except that Event is required, there is no ExternalValue row,
            ' and progress is reported after each point.
            Do While (1 > 0)
                Try
                    tmpnode = kt3d_data.Item("Point-" & lrow)
                    If tmpnode.Attributes.Item("X_Coord.").InnerText = vbNullString Then
                        lrow = lrow - 1
                        ReDim Preserve marray(0 To 5, 0 To lrow)
                        Exit Do
                    End If
                    Try
                        marray(0, lrow) = tmpnode.Attributes.Item("Selected").InnerText
                    Catch ex As Exception
                        marray(0, lrow) = True
                    End Try
                    marray(1, lrow) = tmpnode.Attributes.Item("X_Coord.").InnerText
                    marray(2, lrow) = tmpnode.Attributes.Item("Y_Coord.").InnerText
                    marray(3, lrow) = tmpnode.Attributes.Item("Variable").InnerText
                    marray(4, lrow) = tmpnode.Attributes.Item("Well_Name").InnerText
                    ' Event is required. A missing attribute throws after rows 0-4 are filled, and
                    ' the trim in the handler drops the point.
                    marray(5, lrow) = tmpnode.Attributes.Item("Event").InnerText
                    lrow = lrow + 1

                    ' Progress compares lrow, after the increment, with the total child count.
                    ' Example: with 250 points, after the 125th point lrow is 126, and CInt(50.4)
                    ' gives 50.
                    mKT3D.ReportProgress("", (CInt(lrow / ntot * 100)), "")
                    ' DoEvents lets the form repaint and handle input while a long point list is
                    ' read.
                    Application.DoEvents()


                Catch ex As Exception
                    ' Same trim as in the other branch: stepping back one removes the failing
                    ' point's column.
                    lrow = lrow - 1 ''ADDED TO REDUCE BY ONE
                    ReDim Preserve marray(0 To 5, 0 To lrow)


                    Exit Do
                End Try
            Loop

        End If
    End Sub
    ''' <summary>
    ''' Reads the three parts of the KT3D_H2O_version attribute from serialized document text by
    ''' string search, not by XML parsing. The ByRef arguments are assigned only in the last three
    ''' statements, so an error before them leaves all three unchanged, while an error at MinorPart
    ''' leaves MajorPart already set.
    ''' </summary>
    Public Sub get_fileversion(ByVal sstr As String, ByRef MajorPart As Integer, ByRef MinorPart As Integer, ByRef BuildPart As Integer)
        ' Only the first 1000 characters are searched. The version attribute sits on the root
        ' element, which CreateXMLPar writes right after the declaration.
        sstr = Left(sstr, 1000)
        ' InStr returns 0 when the marker is not inside the window. The cut below then drops only
        ' the first 17 characters and works on whatever text follows.
        Dim i As Integer = InStr(sstr, "KT3D_H2O_version=")
        ' The marker "KT3D_H2O_version=" is 17 characters long and InStr counts from 1, so
        ' dropping i + 17 characters removes everything up to and including the opening quote.
        ' Example: with the marker starting at i = 30, it ends at 46, the quote is at 47, and the
        ' text left begins with the first version digit at 48.
        sstr = Right(sstr, Len(sstr) - i - 17)
        ' The value ends at the next double quote, the quote used around attribute values in the
        ' serialized document, even though CreateXMLPar builds the root with single quotes. The
        ' text "1.4.2" then splits into 1, 4 and 2.
        sstr = Left(sstr, InStr(sstr, """") - 1)
        Dim parts() As Object = New Object(2) {}
        parts = Split(sstr, ".")
        ' A version with fewer than three dot-separated parts throws here. LoadXMLPar discards
        ' that error and goes on reading the rest of the file.
        MajorPart = parts(0)
        MinorPart = parts(1)
        BuildPart = parts(2)
    End Sub

    ''' <summary>
    ''' Builds the project document in p_Doc and saves it under the current directory, with an
    ''' extension chosen by filetype. Returns False for an empty parfile name, before any global is
    ''' touched, or for any error, which is also shown in a message box.
    ''' </summary>
    Public Function CreateXMLPar(ByVal MWprjName As String, ByVal parfile As String, ByVal filename As String, ByVal gridfilename As String, ByVal filetype As String) As Boolean
        ' Len of Nothing is 0 in Visual Basic, so a Nothing parfile also returns False here,
        ' before p_Doc is replaced.
        If Len(parfile) = 0 Then
            Return False
        End If
        Try
            Dim v As String = App.VersionString
            Dim p_Parent As XmlElement
            ' Each call starts a new document, so nothing from an earlier save carries over. The
            ' module field keeps this document after the method ends.
            p_Doc = New System.Xml.XmlDocument
            Dim xmlDeclaration As XmlDeclaration
            ' The declaration names UTF-8, and Save uses that encoding when it writes the file.
            xmlDeclaration = p_Doc.CreateXmlDeclaration("1.0", "UTF-8", "")
            ' An empty project name is saved as Unknown, and that value stays in prjName.
            If prjName = "" Then
                prjName = "Unknown"
            End If
            ' The root element is parsed from text with single-quoted attributes. Apostrophes are
            ' removed from the global prjName itself, so the ProjectName element and later saves
            ' also lack them.
            prjName = prjName.Replace("'", "")
            ' Escape handles angle brackets, ampersands and quotes in the name. v is inserted as
            ' it stands, and get_fileversion later reads it back as three dot-separated numbers.
            p_Doc.LoadXml("<KT3D_H2O ProjectName='" & System.Security.SecurityElement.Escape(prjName) & "' KT3D_H2O_version='" & v & "'></KT3D_H2O>")
            ' The declaration has to precede the root element. With an empty standalone value, no
            ' standalone attribute is written.
            p_Doc.InsertBefore(xmlDeclaration, p_Doc.DocumentElement)
            ' Every section built below is appended under this root element, after the declaration
            ' inserted above it.
            p_Parent = p_Doc.DocumentElement
            Dim fileProps As System.Xml.XmlElement
            fileProps = p_Doc.CreateElement("FileProperties")
            Dim uPj As System.Xml.XmlElement
            uPj = p_Doc.CreateElement("ProjectName")
            ' InnerText escapes markup characters itself, so ProjectName needs no Escape call,
            ' unlike the root attribute that is built from text.
            uPj.InnerText = prjName
            fileProps.AppendChild(uPj)
            Dim ft As System.Xml.XmlElement
            ft = p_Doc.CreateElement("FileType")
            ' check_filetype later compares this exact text, so the filetype passed here decides
            ' which later checks accept the file.
            ft.InnerText = filetype
            fileProps.AppendChild(ft)

            ' The tracking direction is repeated in FileProperties only for particle-track shape
            ' files.
            If (filetype = fltype.KT3D_parttrack_shape) Then
                Dim trackingdirection As System.Xml.XmlElement
                trackingdirection = p_Doc.CreateElement("TrackingDirection")
                ' Only iback 1 is written as Forward here; any other value, including 0, is
                ' written as Backward.
                If (iback = 1) Then
                    trackingdirection.InnerText = "Forward"
                Else
                    trackingdirection.InnerText = "Backward"
                End If
                fileProps.AppendChild(trackingdirection)
            End If

            Dim cd As System.Xml.XmlElement
            cd = p_Doc.CreateElement("CurentPath")
            ' CurentPath and User record the working directory and the Windows user name at save
            ' time. LoadXMLPar does not read them back.
            cd.InnerText = Directory.GetCurrentDirectory
            fileProps.AppendChild(cd)

            Dim usr As System.Xml.XmlElement
            usr = p_Doc.CreateElement("User")
            usr.InnerText = Environment.UserName
            fileProps.AppendChild(usr)

            Dim usedparfl As System.Xml.XmlElement
            usedparfl = p_Doc.CreateElement("UsedParfile")
            ' UsedParfile stores the parfile argument, which was checked above to be non-empty.
            ' LoadXMLPar requires this element.
            usedparfl.InnerText = parfile
            fileProps.AppendChild(usedparfl)

            Dim usedgridfl As System.Xml.XmlElement
            usedgridfl = p_Doc.CreateElement("UsedGridFile")
            ' UsedGridFile is required by LoadXMLPar and is what check_filetype hands back, so an
            ' empty gridfilename still writes an empty element rather than omitting it.
            usedgridfl.InnerText = gridfilename
            fileProps.AppendChild(usedgridfl)

            Dim linunit_ As System.Xml.XmlElement
            linunit_ = p_Doc.CreateElement("LinearUnits")
            ' The three unit texts and the notes are written even when empty; LoadXMLPar reads
            ' each back inside its own handler.
            linunit_.InnerText = linunit
            fileProps.AppendChild(linunit_)

            Dim volunit_ As System.Xml.XmlElement
            volunit_ = p_Doc.CreateElement("VolumeUnits")
            volunit_.InnerText = volunit
            fileProps.AppendChild(volunit_)

            Dim timeunit_ As System.Xml.XmlElement
            timeunit_ = p_Doc.CreateElement("TimeUnits")
            timeunit_.InnerText = timeunit
            fileProps.AppendChild(timeunit_)


            Dim m_notes_ As System.Xml.XmlElement
            m_notes_ = p_Doc.CreateElement("ProjectNotes")
            m_notes_.InnerText = m_notes
            fileProps.AppendChild(m_notes_)

            ' FileProperties is appended only after all its children exist, and it is the first
            ' child of the root, ahead of Parfile and DataPoints.
            p_Parent.AppendChild(fileProps)

            Dim parfl As System.Xml.XmlElement
            parfl = p_Doc.CreateElement("Parfile")

            ' AddParElements fills Parfile before it is attached to the root. It has no handler of
            ' its own, so any error there reaches the Catch below and no file is saved.
            AddParElements(p_Doc, parfl)

            p_Parent.AppendChild(parfl)
            Dim pointData As System.Xml.XmlElement
            pointData = p_Doc.CreateElement("DataPoints")
            ' Stochastic points carry an Event attribute and may come from a different array; see
            ' AddPointElements_st.
            If Not stochastic Then
                AddPointElements(p_Doc, pointData)
            Else
                AddPointElements_st(p_Doc, pointData, filetype)
            End If


            ' DataPoints is appended even when no point was written, for example when marray is
            ' Nothing. LoadXMLPar then reads zero points from it.
            p_Parent.AppendChild(pointData)
            Dim welldriftdata_ As System.Xml.XmlElement
            ' A section is written only when its array exists. LoadXMLPar finds each section by
            ' name, so their order in the file does not matter to it.
            If Not weldriftdata Is Nothing Then
                welldriftdata_ = p_Doc.CreateElement("Well_Drift_Data")
                ' filetype is passed on because each section writer uses it to choose between the
                ' full arrays and the selected subsets.
                AddWellDriftElements(p_Doc, welldriftdata_, filetype)
                p_Parent.AppendChild(welldriftdata_)
            End If

            Dim theiswelldata_ As System.Xml.XmlElement
            If Not theiswelldata Is Nothing Then
                theiswelldata_ = p_Doc.CreateElement("Theis_Well_Data")
                AddTheisWellElements(p_Doc, theiswelldata_, filetype)
                p_Parent.AppendChild(theiswelldata_)
            End If

            Dim linedriftdata_ As System.Xml.XmlElement
            If Not Linedriftdata Is Nothing Then
                linedriftdata_ = p_Doc.CreateElement("Line_Drift_Data")
                AddLineDriftElements(p_Doc, linedriftdata_, filetype)
                p_Parent.AppendChild(linedriftdata_)
            End If

            Dim ponddriftdata_ As System.Xml.XmlElement
            If Not Ponddriftdata Is Nothing Then
                ponddriftdata_ = p_Doc.CreateElement("Pond_Drift_Data")
                AddPondDriftElements(p_Doc, ponddriftdata_, filetype)
                p_Parent.AppendChild(ponddriftdata_)
            End If

            Dim IRRponddriftdata_ As System.Xml.XmlElement
            If Not IRRPonddriftdata Is Nothing Then
                IRRponddriftdata_ = p_Doc.CreateElement("IRRPond_Drift_Data")
                AddIRRPondDriftElements(p_Doc, IRRponddriftdata_, filetype)
                p_Parent.AppendChild(IRRponddriftdata_)
            End If

            ' The extension follows filetype: both grid types get .xasc, the two parfile types get
            ' .xpar and .xpars, and every other value gets .xshp.
            If (filetype = mPublics.fltype.KT3D_ASCII_grid) Or (filetype = mPublics.fltype.KT3D_capture_grid) Then
                ' Only the file name without extension is kept. "C:\runs\site.par" is saved as
                ' "site.xasc" in the current directory, not in C:\runs.
                p_Doc.Save(Path.GetFileNameWithoutExtension(filename) + ".xasc")
            ElseIf (filetype = mPublics.fltype.KT3D_parfile) Then
                p_Doc.Save(Path.GetFileNameWithoutExtension(filename) + ".xpar")
            ElseIf (filetype = mPublics.fltype.KT3D_parfile_st) Then
                p_Doc.Save(Path.GetFileNameWithoutExtension(filename) + ".xpars")
            Else
                p_Doc.Save(Path.GetFileNameWithoutExtension(filename) + ".xshp")
            End If

            ' True is returned even when a section or point writer caught an error of its own,
            ' since those writers handle their errors internally.
            Return True
        Catch ex As Exception
            ' Errors from building the document, from AddParElements or from Save, such as a
            ' directory that cannot be written, are shown here and give False.
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes one Well-k element per column of the chosen well array. Errors are caught and shown
    ''' inside this method, so CreateXMLPar still saves the file with the wells appended before the
    ''' failure.
    ''' </summary>
    Private Sub AddWellDriftElements(ByRef m_Doc As System.Xml.XmlDocument, ByVal Parent As XmlElement, ByVal filetype As String)
        ' For an ASCII grid, or a capture grid in stochastic mode, selected_wells is written
        ' instead of the full weldriftdata. It must use the same row layout, with row 8 holding
        ' Event in stochastic mode.
        If ((filetype = mPublics.fltype.KT3D_ASCII_grid) Or (filetype = mPublics.fltype.KT3D_capture_grid And mPublics.stochastic)) Then
            Try
                ' When selected_wells is Nothing, CreateXMLPar still appends Well_Drift_Data, but
                ' with no children.
                If Not selected_wells Is Nothing Then
                    Dim i As Integer
                    Dim welli As System.Xml.XmlElement
                    Dim sel As System.Xml.XmlAttribute
                    Dim pump As System.Xml.XmlAttribute
                    Dim rad As System.Xml.XmlAttribute
                    Dim drift As System.Xml.XmlAttribute
                    Dim typ As System.Xml.XmlAttribute
                    Dim name As System.Xml.XmlAttribute
                    Dim ev As System.Xml.XmlAttribute
                    Dim x_coord As System.Xml.XmlAttribute
                    Dim y_coord As System.Xml.XmlAttribute
                    ' GetUpperBound(1) is the last column index, so each column becomes one well.
                    ' Example: columns 0-2 give Well-1, Well-2 and Well-3.
                    For i = 0 To selected_wells.GetUpperBound(1)
                        ' Names start at Well-1 because LoadXMLPar looks up Well-(i + 1) for
                        ' column i.
                        welli = m_Doc.CreateElement("Well-" & i + 1)
                        sel = m_Doc.CreateAttribute("Selected")
                        x_coord = m_Doc.CreateAttribute("X_Coord.")
                        y_coord = m_Doc.CreateAttribute("Y_Coord.")
                        pump = m_Doc.CreateAttribute("Pumping_Rate")
                        rad = m_Doc.CreateAttribute("Well_Radius")
                        drift = m_Doc.CreateAttribute("Drift")
                        typ = m_Doc.CreateAttribute("Type")
                        name = m_Doc.CreateAttribute("Well_Name")
                        ' Each cell is converted to text on assignment. A Boolean True in row 0 is
                        ' written as True, and LoadXMLPar reads that text back into row 0.
                        sel.InnerText = selected_wells(0, i)
                        x_coord.InnerText = selected_wells(1, i)
                        y_coord.InnerText = selected_wells(2, i)
                        pump.InnerText = selected_wells(3, i)
                        rad.InnerText = selected_wells(4, i)
                        drift.InnerText = selected_wells(5, i)
                        typ.InnerText = selected_wells(6, i)
                        name.InnerText = selected_wells(7, i)
                        welli.Attributes.Append(sel)
                        welli.Attributes.Append(x_coord)
                        welli.Attributes.Append(y_coord)
                        welli.Attributes.Append(pump)
                        welli.Attributes.Append(rad)
                        welli.Attributes.Append(drift)
                        welli.Attributes.Append(typ)
                        welli.Attributes.Append(name)
                        ' In stochastic mode row 8 must exist. An array with only rows 0-7 throws
                        ' here, after this well's other attributes are set but before it is
                        ' appended, so that well and all later ones are left out.
                        If mPublics.stochastic Then
                            ev = m_Doc.CreateAttribute("Event")
                            ev.InnerText = selected_wells(8, i)
                            welli.Attributes.Append(ev)
                        End If
                        Parent.AppendChild(welli)

                    Next
                End If
            Catch ex As Exception
                FileClose(1)
                MsgBox(ex.Message)
            End Try

        Else
            Try
                If Not weldriftdata Is Nothing Then
                    Dim i As Integer
                    Dim welli As System.Xml.XmlElement
                    Dim sel As System.Xml.XmlAttribute
                    Dim pump As System.Xml.XmlAttribute
                    Dim rad As System.Xml.XmlAttribute
                    Dim drift As System.Xml.XmlAttribute
                    Dim typ As System.Xml.XmlAttribute
                    Dim name As System.Xml.XmlAttribute
                    Dim ev As System.Xml.XmlAttribute
                    Dim x_coord As System.Xml.XmlAttribute
                    Dim y_coord As System.Xml.XmlAttribute
                    ' Outside the subset cases, every column of weldriftdata is written, selected
                    ' or not, with the Selected attribute carrying the flag.
                    For i = 0 To weldriftdata.GetUpperBound(1)
                        welli = m_Doc.CreateElement("Well-" & i + 1)
                        sel = m_Doc.CreateAttribute("Selected")
                        x_coord = m_Doc.CreateAttribute("X_Coord.")
                        y_coord = m_Doc.CreateAttribute("Y_Coord.")
                        pump = m_Doc.CreateAttribute("Pumping_Rate")
                        rad = m_Doc.CreateAttribute("Well_Radius")
                        drift = m_Doc.CreateAttribute("Drift")
                        typ = m_Doc.CreateAttribute("Type")
                        name = m_Doc.CreateAttribute("Well_Name")
                        sel.InnerText = weldriftdata(0, i)
                        x_coord.InnerText = weldriftdata(1, i)
                        y_coord.InnerText = weldriftdata(2, i)
                        pump.InnerText = weldriftdata(3, i)
                        rad.InnerText = weldriftdata(4, i)
                        drift.InnerText = weldriftdata(5, i)
                        typ.InnerText = weldriftdata(6, i)
                        name.InnerText = weldriftdata(7, i)
                        welli.Attributes.Append(sel)
                        welli.Attributes.Append(x_coord)
                        welli.Attributes.Append(y_coord)
                        welli.Attributes.Append(pump)
                        welli.Attributes.Append(rad)
                        welli.Attributes.Append(drift)
                        welli.Attributes.Append(typ)
                        welli.Attributes.Append(name)
                        If mPublics.stochastic Then
                            ev = m_Doc.CreateAttribute("Event")
                            ev.InnerText = weldriftdata(8, i)
                            welli.Attributes.Append(ev)
                        End If
                        Parent.AppendChild(welli)
                    Next
                End If

            Catch ex As Exception
                FileClose(1)
                ' As in the other branch, the error ends the well loop without reaching
                ' CreateXMLPar, and the wells already appended stay in the section.
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes Theis wells the same way as drift wells, with six attributes per well plus Event in
    ''' stochastic mode. Errors are shown here and stop the loop without reaching CreateXMLPar.
    ''' </summary>
    Private Sub AddTheisWellElements(ByRef m_Doc As System.Xml.XmlDocument, ByVal Parent As XmlElement, ByVal filetype As String)
        ' As with drift wells, grid saves write selected_Theiswells in place of theiswelldata. It
        ' uses rows 0-5, plus row 6 for Event in stochastic mode.
        If ((filetype = mPublics.fltype.KT3D_ASCII_grid) Or (filetype = mPublics.fltype.KT3D_capture_grid And mPublics.stochastic)) Then
            Try
                ' A Nothing subset leaves an empty Theis_Well_Data element, which LoadXMLPar
                ' skips, keeping its previous Theis wells.
                If Not selected_Theiswells Is Nothing Then
                    Dim i As Integer
                    Dim welli As System.Xml.XmlElement
                    Dim sel As System.Xml.XmlAttribute
                    Dim pump As System.Xml.XmlAttribute
                    Dim typ As System.Xml.XmlAttribute
                    Dim name As System.Xml.XmlAttribute
                    Dim ev As System.Xml.XmlAttribute
                    Dim x_coord As System.Xml.XmlAttribute
                    Dim y_coord As System.Xml.XmlAttribute
                    For i = 0 To selected_Theiswells.GetUpperBound(1)
                        welli = m_Doc.CreateElement("Well-" & i + 1)
                        sel = m_Doc.CreateAttribute("Selected")
                        x_coord = m_Doc.CreateAttribute("X_Coord.")
                        y_coord = m_Doc.CreateAttribute("Y_Coord.")
                        pump = m_Doc.CreateAttribute("Pumping_Rate")
                        typ = m_Doc.CreateAttribute("Type")
                        name = m_Doc.CreateAttribute("Well_Name")
                        sel.InnerText = selected_Theiswells(0, i)
                        x_coord.InnerText = selected_Theiswells(1, i)
                        y_coord.InnerText = selected_Theiswells(2, i)
                        pump.InnerText = selected_Theiswells(3, i)
                        name.InnerText = selected_Theiswells(4, i)
                        typ.InnerText = selected_Theiswells(5, i)
                        welli.Attributes.Append(sel)
                        welli.Attributes.Append(x_coord)
                        welli.Attributes.Append(y_coord)
                        welli.Attributes.Append(pump)
                        ' Type is appended before Well_Name while the rows hold Name in 4 and Type
                        ' in 5. LoadXMLPar looks attributes up by name, so their order inside the
                        ' element does not matter.
                        welli.Attributes.Append(typ)
                        welli.Attributes.Append(name)
                        If mPublics.stochastic Then
                            ev = m_Doc.CreateAttribute("Event")
                            ' Row 6 is required in stochastic mode; its absence throws and stops
                            ' the loop, with the earlier wells kept.
                            ev.InnerText = selected_Theiswells(6, i)
                            welli.Attributes.Append(ev)
                        End If
                        Parent.AppendChild(welli)

                    Next
                End If
            Catch ex As Exception
                FileClose(1)
                MsgBox(ex.Message)
            End Try
        Else
            Try
                If Not theiswelldata Is Nothing Then
                    Dim i As Integer
                    Dim welli As System.Xml.XmlElement
                    Dim sel As System.Xml.XmlAttribute
                    Dim pump As System.Xml.XmlAttribute
                    Dim typ As System.Xml.XmlAttribute
                    Dim name As System.Xml.XmlAttribute
                    Dim ev As System.Xml.XmlAttribute
                    Dim x_coord As System.Xml.XmlAttribute
                    Dim y_coord As System.Xml.XmlAttribute
                    ' Every column of theiswelldata is written, with Event from row 6 in
                    ' stochastic mode.
                    For i = 0 To theiswelldata.GetUpperBound(1)
                        welli = m_Doc.CreateElement("Well-" & i + 1)
                        sel = m_Doc.CreateAttribute("Selected")
                        x_coord = m_Doc.CreateAttribute("X_Coord.")
                        y_coord = m_Doc.CreateAttribute("Y_Coord.")
                        pump = m_Doc.CreateAttribute("Pumping_Rate")
                        typ = m_Doc.CreateAttribute("Type")
                        name = m_Doc.CreateAttribute("Well_Name")
                        sel.InnerText = theiswelldata(0, i)
                        x_coord.InnerText = theiswelldata(1, i)
                        y_coord.InnerText = theiswelldata(2, i)
                        pump.InnerText = theiswelldata(3, i)
                        name.InnerText = theiswelldata(4, i)
                        typ.InnerText = theiswelldata(5, i)
                        welli.Attributes.Append(sel)
                        welli.Attributes.Append(x_coord)
                        welli.Attributes.Append(y_coord)
                        welli.Attributes.Append(pump)
                        welli.Attributes.Append(typ)
                        welli.Attributes.Append(name)
                        If mPublics.stochastic Then
                            ev = m_Doc.CreateAttribute("Event")
                            ev.InnerText = theiswelldata(6, i)
                            welli.Attributes.Append(ev)
                        End If
                        Parent.AppendChild(welli)
                    Next
                End If

            Catch ex As Exception
                FileClose(1)
                MsgBox(ex.Message)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Writes each column of the chosen line array as a LinePoint-k element with Selected, X, Y,
    ''' LineID, Drift and HeadorFlux, plus Event where the branch or stochastic mode calls for it.
    ''' Errors are shown here and stop the loop.
    ''' </summary>
    Private Sub AddLineDriftElements(ByRef m_Doc As System.Xml.XmlDocument, ByVal Parent As XmlElement, ByVal filetype As String)
        ' Line subsets replace the full array only for stochastic grid saves, and the Event
        ' attribute is then always written.
        If ((filetype = mPublics.fltype.KT3D_ASCII_grid And mPublics.stochastic) Or (filetype = mPublics.fltype.KT3D_capture_grid And mPublics.stochastic)) Then
            Try
                ' A Nothing subset leaves Line_Drift_Data without children, which LoadXMLPar
                ' treats as absent, so it keeps its previous line points.
                If Not selected_lines Is Nothing Then
                    Dim i As Integer
                    Dim ln As System.Xml.XmlElement
                    Dim sel As System.Xml.XmlAttribute
                    Dim drift As System.Xml.XmlAttribute
                    Dim lineid As System.Xml.XmlAttribute
                    Dim hf As System.Xml.XmlAttribute
                    Dim ev As System.Xml.XmlAttribute
                    Dim x_coord As System.Xml.XmlAttribute
                    Dim y_coord As System.Xml.XmlAttribute
                    ' GetUpperBound(1) gives the last column, so selected_lines holds one point
                    ' per column in its second dimension.
                    For i = 0 To selected_lines.GetUpperBound(1)
                        ln = m_Doc.CreateElement("LinePoint-" & i + 1)
                        sel = m_Doc.CreateAttribute("Selected")
                        x_coord = m_Doc.CreateAttribute("X_Coord.")
                        y_coord = m_Doc.CreateAttribute("Y_Coord.")
                        drift = m_Doc.CreateAttribute("Drift")
                        lineid = m_Doc.CreateAttribute("LineID")
                        hf = m_Doc.CreateAttribute("HeadorFlux")
                        ev = m_Doc.CreateAttribute("Event")
                        sel.InnerText = selected_lines(0, i)
                        x_coord.InnerText = selected_lines(1, i)
                        y_coord.InnerText = selected_lines(2, i)
                        lineid.InnerText = selected_lines(3, i)
                        drift.InnerText = selected_lines(4, i)
                        hf.InnerText = selected_lines(5, i)
                        ' Row 6 must exist in selected_lines. An array without it throws at the
                        ' first point, before that point is appended, so no line point is written.
                        ev.InnerText = selected_lines(6, i)
                        ln.Attributes.Append(sel)
                        ln.Attributes.Append(x_coord)
                        ln.Attributes.Append(y_coord)
                        ln.Attributes.Append(lineid)
                        ln.Attributes.Append(drift)
                        ln.Attributes.Append(hf)
                        ln.Attributes.Append(ev)
                        Parent.AppendChild(ln)

                    Next
                End If
            Catch ex As Exception
                FileClose(1)
                MsgBox(ex.Message)
            End Try
        Else
            Try
                Dim i As Integer
                Dim ln As System.Xml.XmlElement
                Dim sel As System.Xml.XmlAttribute
                Dim drift As System.Xml.XmlAttribute
                Dim lineid As System.Xml.XmlAttribute
                Dim hf As System.Xml.XmlAttribute
                Dim x_coord As System.Xml.XmlAttribute
                Dim y_coord As System.Xml.XmlAttribute
                ' There is no Nothing check here because CreateXMLPar calls this only when
                ' Linedriftdata exists.
                For i = 0 To Linedriftdata.GetUpperBound(1)
                    ln = m_Doc.CreateElement("LinePoint-" & i + 1)
                    sel = m_Doc.CreateAttribute("Selected")
                    x_coord = m_Doc.CreateAttribute("X_Coord.")
                    y_coord = m_Doc.CreateAttribute("Y_Coord.")
                    drift = m_Doc.CreateAttribute("Drift")
                    lineid = m_Doc.CreateAttribute("LineID")
                    hf = m_Doc.CreateAttribute("HeadorFlux")
                    sel.InnerText = Linedriftdata(0, i)
                    x_coord.InnerText = Linedriftdata(1, i)
                    y_coord.InnerText = Linedriftdata(2, i)
                    ' Row 3 holds LineID and row 4 holds Drift, matching the columns LoadXMLPar
                    ' fills.
                    lineid.InnerText = Linedriftdata(3, i)
                    drift.InnerText = Linedriftdata(4, i)
                    hf.InnerText = Linedriftdata(5, i)
                    ln.Attributes.Append(sel)
                    ln.Attributes.Append(x_coord)
                    ln.Attributes.Append(y_coord)
                    ln.Attributes.Append(lineid)
                    ln.Attributes.Append(drift)
                    ln.Attributes.Append(hf)
                    ' Without stochastic mode no Event is written, so a later stochastic load of
                    ' this file takes the expansion path in LoadXMLPar.
                    If mPublics.stochastic Then
                        Dim ev As System.Xml.XmlAttribute
                        ev = m_Doc.CreateAttribute("Event")
                        ev.InnerText = Linedriftdata(6, i)
                        ln.Attributes.Append(ev)
                    End If
                    Parent.AppendChild(ln)
                Next

            Catch ex As Exception
                FileClose(1)
                ' An error ends the loop; points already appended stay in the section, and
                ' CreateXMLPar still saves.
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes every column of Ponddriftdata as a Pond-k element with seven attributes, plus Event
    ''' in stochastic mode. There is no subset array for ponds, and errors are shown here without
    ''' reaching CreateXMLPar.
    ''' </summary>
    Private Sub AddPondDriftElements(ByRef m_Doc As System.Xml.XmlDocument, ByVal Parent As XmlElement, ByVal filetype As String)
        ' Stochastic grid saves still write ponds from the full Ponddriftdata, with Event always
        ' present.
        If ((filetype = mPublics.fltype.KT3D_ASCII_grid And mPublics.stochastic) Or (filetype = mPublics.fltype.KT3D_capture_grid And mPublics.stochastic)) Then
            Try
                Dim i As Integer
                Dim ln As System.Xml.XmlElement
                Dim sel As System.Xml.XmlAttribute
                Dim drift As System.Xml.XmlAttribute
                Dim PondID As System.Xml.XmlAttribute
                Dim size As System.Xml.XmlAttribute
                Dim strength As System.Xml.XmlAttribute
                Dim ev As System.Xml.XmlAttribute
                Dim x_coord As System.Xml.XmlAttribute
                Dim y_coord As System.Xml.XmlAttribute
                ' Row order is 0 Selected, 1 X, 2 Y, 3 PondID, 4 Drift, 5 Strength, 6 Radius and 7
                ' Event, matching LoadXMLPar.
                For i = 0 To Ponddriftdata.GetUpperBound(1)
                    ' Pond-k names start at 1 to match the Pond-(ip + 1) lookup in LoadXMLPar.
                    ln = m_Doc.CreateElement("Pond-" & i + 1)
                    sel = m_Doc.CreateAttribute("Selected")
                    x_coord = m_Doc.CreateAttribute("X_Coord.")
                    y_coord = m_Doc.CreateAttribute("Y_Coord.")
                    PondID = m_Doc.CreateAttribute("PondID")
                    size = m_Doc.CreateAttribute("Radius")
                    strength = m_Doc.CreateAttribute("Strength")
                    drift = m_Doc.CreateAttribute("Drift")
                    ev = m_Doc.CreateAttribute("Event")
                    sel.InnerText = Ponddriftdata(0, i)
                    x_coord.InnerText = Ponddriftdata(1, i)
                    y_coord.InnerText = Ponddriftdata(2, i)
                    PondID.InnerText = Ponddriftdata(3, i)
                    drift.InnerText = Ponddriftdata(4, i)
                    strength.InnerText = Ponddriftdata(5, i)
                    size.InnerText = Ponddriftdata(6, i)
                    ' Row 7 must exist, as it does for a pond array that LoadXMLPar sized in
                    ' stochastic mode.
                    ev.InnerText = Ponddriftdata(7, i)
                    ln.Attributes.Append(sel)
                    ln.Attributes.Append(x_coord)
                    ln.Attributes.Append(y_coord)
                    ln.Attributes.Append(PondID)
                    ln.Attributes.Append(drift)
                    ln.Attributes.Append(strength)
                    ln.Attributes.Append(size)
                    ln.Attributes.Append(ev)
                    Parent.AppendChild(ln)

                Next
            Catch ex As Exception
                FileClose(1)
                MsgBox(ex.Message)
            End Try
        Else
            Try
                Dim i As Integer
                Dim ln As System.Xml.XmlElement
                Dim sel As System.Xml.XmlAttribute
                Dim drift As System.Xml.XmlAttribute
                Dim PondID As System.Xml.XmlAttribute
                Dim size As System.Xml.XmlAttribute
                Dim strength As System.Xml.XmlAttribute
                Dim x_coord As System.Xml.XmlAttribute
                Dim y_coord As System.Xml.XmlAttribute
                ' No Nothing check is made for the same reason as in the line writer: CreateXMLPar
                ' calls this only when Ponddriftdata exists.
                For i = 0 To Ponddriftdata.GetUpperBound(1)
                    ln = m_Doc.CreateElement("Pond-" & i + 1)
                    sel = m_Doc.CreateAttribute("Selected")
                    x_coord = m_Doc.CreateAttribute("X_Coord.")
                    y_coord = m_Doc.CreateAttribute("Y_Coord.")
                    PondID = m_Doc.CreateAttribute("PondID")
                    size = m_Doc.CreateAttribute("Radius")
                    strength = m_Doc.CreateAttribute("Strength")
                    drift = m_Doc.CreateAttribute("Drift")
                    sel.InnerText = Ponddriftdata(0, i)
                    x_coord.InnerText = Ponddriftdata(1, i)
                    y_coord.InnerText = Ponddriftdata(2, i)
                    PondID.InnerText = Ponddriftdata(3, i)
                    drift.InnerText = Ponddriftdata(4, i)
                    strength.InnerText = Ponddriftdata(5, i)
                    size.InnerText = Ponddriftdata(6, i)
                    ln.Attributes.Append(sel)
                    ln.Attributes.Append(x_coord)
                    ln.Attributes.Append(y_coord)
                    ln.Attributes.Append(PondID)
                    ln.Attributes.Append(drift)
                    ln.Attributes.Append(strength)
                    ln.Attributes.Append(size)
                    ln.Attributes.Append(strength)
                    If mPublics.stochastic Then
                        Dim ev As System.Xml.XmlAttribute
                        ev = m_Doc.CreateAttribute("Event")
                        ' Row 7 is read only in stochastic mode, so a seven-row array from a
                        ' non-stochastic load is written without Event.
                        ev.InnerText = Ponddriftdata(7, i)
                        ln.Attributes.Append(ev)
                    End If

                    Parent.AppendChild(ln)
                Next

            Catch ex As Exception
                FileClose(1)
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes each column of IRRPonddriftdata as an IPond-k element with Selected, X, Y, PondID,
    ''' Drift and Strength; IRR ponds carry no Radius. Errors are shown here and stop the loop.
    ''' </summary>
    Private Sub AddIRRPondDriftElements(ByRef m_Doc As System.Xml.XmlDocument, ByVal Parent As XmlElement, ByVal filetype As String)
        ' IRR pond rows 0-5 are written, plus Event from row 6. The array needs row 6 in both
        ' branches whenever stochastic is set.
        If ((filetype = mPublics.fltype.KT3D_ASCII_grid And mPublics.stochastic) Or (filetype = mPublics.fltype.KT3D_capture_grid And mPublics.stochastic)) Then
            Try
                Dim i As Integer
                Dim ln As System.Xml.XmlElement
                Dim sel As System.Xml.XmlAttribute
                Dim drift As System.Xml.XmlAttribute
                Dim PondID As System.Xml.XmlAttribute
                Dim strength As System.Xml.XmlAttribute
                Dim ev As System.Xml.XmlAttribute
                Dim x_coord As System.Xml.XmlAttribute
                Dim y_coord As System.Xml.XmlAttribute
                For i = 0 To IRRPonddriftdata.GetUpperBound(1)
                    ' IPond-k names match the lookup in LoadXMLPar, which sizes the array from the
                    ' first IPond's attribute count.
                    ln = m_Doc.CreateElement("IPond-" & i + 1)
                    sel = m_Doc.CreateAttribute("Selected")
                    x_coord = m_Doc.CreateAttribute("X_Coord.")
                    y_coord = m_Doc.CreateAttribute("Y_Coord.")
                    PondID = m_Doc.CreateAttribute("PondID")
                    drift = m_Doc.CreateAttribute("Drift")
                    strength = m_Doc.CreateAttribute("Strength")
                    ev = m_Doc.CreateAttribute("Event")
                    sel.InnerText = IRRPonddriftdata(0, i)
                    x_coord.InnerText = IRRPonddriftdata(1, i)
                    y_coord.InnerText = IRRPonddriftdata(2, i)
                    PondID.InnerText = IRRPonddriftdata(3, i)
                    drift.InnerText = IRRPonddriftdata(4, i)
                    strength.InnerText = IRRPonddriftdata(5, i)
                    ' An array with only rows 0-5 throws here at the first IPond, before it is
                    ' appended, so no IRR pond is written for a stochastic grid save in that case.
                    ev.InnerText = IRRPonddriftdata(6, i)
                    ln.Attributes.Append(sel)
                    ln.Attributes.Append(x_coord)
                    ln.Attributes.Append(y_coord)
                    ln.Attributes.Append(PondID)
                    ln.Attributes.Append(drift)
                    ln.Attributes.Append(strength)
                    ln.Attributes.Append(ev)
                    Parent.AppendChild(ln)
                Next
            Catch ex As Exception
                FileClose(1)
                MsgBox(ex.Message)
            End Try
        Else
            Try
                Dim i As Integer
                Dim ln As System.Xml.XmlElement
                Dim sel As System.Xml.XmlAttribute
                Dim drift As System.Xml.XmlAttribute
                Dim PondID As System.Xml.XmlAttribute
                Dim strength As System.Xml.XmlAttribute
                Dim x_coord As System.Xml.XmlAttribute
                Dim y_coord As System.Xml.XmlAttribute
                For i = 0 To IRRPonddriftdata.GetUpperBound(1)
                    ln = m_Doc.CreateElement("IPond-" & i + 1)
                    sel = m_Doc.CreateAttribute("Selected")
                    x_coord = m_Doc.CreateAttribute("X_Coord.")
                    y_coord = m_Doc.CreateAttribute("Y_Coord.")
                    PondID = m_Doc.CreateAttribute("PondID")
                    drift = m_Doc.CreateAttribute("Drift")
                    strength = m_Doc.CreateAttribute("Strength")
                    sel.InnerText = IRRPonddriftdata(0, i)
                    x_coord.InnerText = IRRPonddriftdata(1, i)
                    y_coord.InnerText = IRRPonddriftdata(2, i)
                    PondID.InnerText = IRRPonddriftdata(3, i)
                    drift.InnerText = IRRPonddriftdata(4, i)
                    strength.InnerText = IRRPonddriftdata(5, i)
                    ln.Attributes.Append(sel)
                    ln.Attributes.Append(x_coord)
                    ln.Attributes.Append(y_coord)
                    ln.Attributes.Append(PondID)
                    ln.Attributes.Append(drift)
                    ln.Attributes.Append(strength)
                    ' Outside stochastic mode only rows 0-5 are read, so an array with six or
                    ' seven rows can be written.
                    If mPublics.stochastic Then
                        Dim ev As System.Xml.XmlAttribute
                        ev = m_Doc.CreateAttribute("Event")
                        ev.InnerText = IRRPonddriftdata(6, i)
                        ln.Attributes.Append(ev)
                    End If
                    Parent.AppendChild(ln)
                Next

            Catch ex As Exception
                FileClose(1)
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes non-stochastic points using the column indices currently chosen in the form's combo
    ''' boxes. The X, Y, value, name and external columns therefore follow the user's choice, not
    ''' fixed rows.
    ''' </summary>
    Private Sub AddPointElements(ByRef m_Doc As System.Xml.XmlDocument, ByVal Parent As XmlElement)
        Dim ichoicec, ichoicex, ichoicey, nameid, ichoicee As Integer
        ' Any error, for example a combo box with no selection giving index -1, stops writing.
        ' Points already appended stay, and no message is shown.
        Try
            If Not marray Is Nothing Then
                ' SelectedIndex values are used directly as marray row numbers. Example: with
                ' index 3 selected in cb_ivrl, Variable is taken from row 3; an index past
                ' marray's last row throws and stops the writing.
                ichoicec = mKT3D.cb_ivrl.SelectedIndex
                ichoicex = mKT3D.cb_ixl.SelectedIndex
                ichoicey = mKT3D.cb_iyl.SelectedIndex
                nameid = mKT3D.cb_wname.SelectedIndex
                ichoicee = mKT3D.cb_iextv.SelectedIndex
                ' nrows is marray's last column index. With a header it equals the number of
                ' points; without one the points number nrows + 1.
                Dim nrows As Integer = marray.GetUpperBound(1)
                Dim i As Integer
                Dim ptel As System.Xml.XmlElement
                Dim sel As System.Xml.XmlAttribute
                Dim varbl As System.Xml.XmlAttribute
                Dim wid As System.Xml.XmlAttribute
                Dim x_coord As System.Xml.XmlAttribute
                Dim y_coord As System.Xml.XmlAttribute
                Dim Extv As System.Xml.XmlAttribute

                ' With a header, row 0 holds labels and columns 1 to nrows are data. Without one,
                ' columns 0 to nrows are written as Point-1 to Point-(nrows + 1).
                If header_exists Then
                    ' Point-i uses the column number directly, so the names start at Point-1,
                    ' where read_data begins its lookup.
                    For i = 1 To nrows
                        ptel = m_Doc.CreateElement("Point-" & i)
                        x_coord = m_Doc.CreateAttribute("X_Coord.")
                        y_coord = m_Doc.CreateAttribute("Y_Coord.")
                        varbl = m_Doc.CreateAttribute("Variable")
                        wid = m_Doc.CreateAttribute("Well_Name")
                        sel = m_Doc.CreateAttribute("Selected")
                        sel.InnerText = marray(0, i)
                        x_coord.InnerText = marray(ichoicex, i)
                        y_coord.InnerText = marray(ichoicey, i)
                        varbl.InnerText = marray(ichoicec, i)
                        wid.InnerText = marray(nameid, i)
                        ptel.Attributes.Append(sel)
                        ptel.Attributes.Append(x_coord)
                        ptel.Attributes.Append(y_coord)
                        ptel.Attributes.Append(varbl)
                        ptel.Attributes.Append(wid)
                        ' ExternalValue is written under the same ktype condition that makes
                        ' read_data require it, so a file saved with ktype above 1 loads back with
                        ' that row.
                        If (ktype > 1) Then
                            Extv = m_Doc.CreateAttribute("ExternalValue")
                            Extv.InnerText = marray(ichoicee, i)
                            ptel.Attributes.Append(Extv)
                        End If
                        Parent.AppendChild(ptel)
                    Next
                Else
                    For i = 0 To nrows
                        ' Without a header column 0 is data, so the names are shifted by one to
                        ' start at Point-1.
                        ptel = m_Doc.CreateElement("Point-" & i + 1)
                        x_coord = m_Doc.CreateAttribute("X_Coord.")
                        y_coord = m_Doc.CreateAttribute("Y_Coord.")
                        varbl = m_Doc.CreateAttribute("Variable")
                        wid = m_Doc.CreateAttribute("Well_Name")
                        sel = m_Doc.CreateAttribute("Selected")
                        ' Row 0 of marray always holds the selection flag, whatever columns the
                        ' combo boxes pick.
                        sel.InnerText = marray(0, i)
                        x_coord.InnerText = marray(ichoicex, i)
                        y_coord.InnerText = marray(ichoicey, i)
                        varbl.InnerText = marray(ichoicec, i)
                        wid.InnerText = marray(nameid, i)
                        x_coord.InnerText = marray(ichoicex, i)
                        ptel.Attributes.Append(sel)
                        ptel.Attributes.Append(x_coord)
                        ptel.Attributes.Append(y_coord)
                        ptel.Attributes.Append(varbl)
                        ptel.Attributes.Append(wid)
                        If (ktype > 1) Then
                            Extv = m_Doc.CreateAttribute("ExternalValue")
                            Extv.InnerText = marray(ichoicee, i)
                            ptel.Attributes.Append(Extv)
                        End If
                        Parent.AppendChild(ptel)
                    Next
                End If

            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes stochastic points. For stochastic parfiles they come from marray, with Event taken
    ''' from the column chosen in cb_iextv. For every other file type they come from Data_array_st
    ''' rows 1-5 with no Selected attribute, which read_data then treats as selected.
    ''' </summary>
    Private Sub AddPointElements_st(ByRef m_Doc As System.Xml.XmlDocument, ByVal Parent As XmlElement, ByVal filetype As String)
        Dim ichoicec, ichoicex, ichoicey, nameid, ichoicee As Integer
        ' The empty handler means any error, for example marray or Data_array_st being Nothing,
        ' ends point writing without a message, and CreateXMLPar still saves the file.
        Try
            ' All five combo indices are read before the branch, though only the parfile branch
            ' uses them.
            ichoicec = mKT3D.cb_ivrl.SelectedIndex
            ichoicex = mKT3D.cb_ixl.SelectedIndex
            ichoicey = mKT3D.cb_iyl.SelectedIndex
            nameid = mKT3D.cb_wname.SelectedIndex
            ichoicee = mKT3D.cb_iextv.SelectedIndex
            If (filetype = mPublics.fltype.KT3D_parfile_st) Then
                Dim nrows As Integer
                Dim i As Integer
                Dim ptel As System.Xml.XmlElement
                Dim sel As System.Xml.XmlAttribute
                Dim varbl As System.Xml.XmlAttribute
                Dim wid As System.Xml.XmlAttribute
                Dim x_coord As System.Xml.XmlAttribute
                Dim y_coord As System.Xml.XmlAttribute
                Dim Extv As System.Xml.XmlAttribute
                Dim ev As System.Xml.XmlAttribute

                If header_exists Then
                    ' With a header, the column count comes from marray's bound, and column 0, the
                    ' labels, is skipped.
                    nrows = marray.GetUpperBound(1)
                    For i = 1 To nrows
                        ptel = m_Doc.CreateElement("Point-" & i)
                        x_coord = m_Doc.CreateAttribute("X_Coord.")
                        y_coord = m_Doc.CreateAttribute("Y_Coord.")
                        varbl = m_Doc.CreateAttribute("Variable")
                        wid = m_Doc.CreateAttribute("Well_Name")
                        ev = m_Doc.CreateAttribute("Event")
                        sel = m_Doc.CreateAttribute("Selected")
                        sel.InnerText = marray(0, i)
                        x_coord.InnerText = marray(ichoicex, i)
                        y_coord.InnerText = marray(ichoicey, i)
                        varbl.InnerText = marray(ichoicec, i)
                        wid.InnerText = marray(nameid, i)
                        ' Event takes its value from the cb_iextv column, the same index
                        ' AddPointElements uses for ExternalValue.
                        ev.InnerText = marray(ichoicee, i)
                        ptel.Attributes.Append(sel)
                        ptel.Attributes.Append(x_coord)
                        ptel.Attributes.Append(y_coord)
                        ptel.Attributes.Append(varbl)
                        ptel.Attributes.Append(wid)
                        ptel.Attributes.Append(ev)
                        Parent.AppendChild(ptel)
                    Next
                Else
                    ' Without a header the count comes from lrow instead of marray's bound. After
                    ' read_data the two are equal; if lrow is larger, the lookup past the bound
                    ' throws and stops the writing.
                    nrows = lrow
                    For i = 0 To nrows
                        ptel = m_Doc.CreateElement("Point-" & i + 1)
                        x_coord = m_Doc.CreateAttribute("X_Coord.")
                        y_coord = m_Doc.CreateAttribute("Y_Coord.")
                        varbl = m_Doc.CreateAttribute("Variable")
                        wid = m_Doc.CreateAttribute("Well_Name")
                        ev = m_Doc.CreateAttribute("Event")
                        sel = m_Doc.CreateAttribute("Selected")
                        sel.InnerText = marray(0, i)
                        x_coord.InnerText = marray(ichoicex, i)
                        y_coord.InnerText = marray(ichoicey, i)
                        varbl.InnerText = marray(ichoicec, i)
                        wid.InnerText = marray(nameid, i)
                        ev.InnerText = marray(ichoicee, i)
                        ptel.Attributes.Append(sel)
                        ptel.Attributes.Append(x_coord)
                        ptel.Attributes.Append(y_coord)
                        ptel.Attributes.Append(varbl)
                        ptel.Attributes.Append(wid)
                        ptel.Attributes.Append(ev)
                        Parent.AppendChild(ptel)
                    Next

                End If
            Else
                Dim i As Integer
                Dim ptel As System.Xml.XmlElement
                Dim sel As System.Xml.XmlAttribute
                Dim varbl As System.Xml.XmlAttribute
                Dim wid As System.Xml.XmlAttribute
                Dim x_coord As System.Xml.XmlAttribute
                Dim y_coord As System.Xml.XmlAttribute
                Dim ev As System.Xml.XmlAttribute

                ' Column 0 of Data_array_st is not written, so its data start at column 1.
                For i = 1 To Data_array_st.GetUpperBound(1)
                    ' Point-i uses the column number, starting at Point-1, which read_data looks
                    ' up first.
                    ptel = m_Doc.CreateElement("Point-" & i)
                    x_coord = m_Doc.CreateAttribute("X_Coord.")
                    y_coord = m_Doc.CreateAttribute("Y_Coord.")
                    varbl = m_Doc.CreateAttribute("Variable")
                    wid = m_Doc.CreateAttribute("Well_Name")
                    ev = m_Doc.CreateAttribute("Event")
                    x_coord.InnerText = Data_array_st(1, i)
                    y_coord.InnerText = Data_array_st(2, i)
                    varbl.InnerText = Data_array_st(3, i)
                    wid.InnerText = Data_array_st(4, i)
                    ev.InnerText = Data_array_st(5, i)
                    ptel.Attributes.Append(x_coord)
                    ptel.Attributes.Append(y_coord)
                    ptel.Attributes.Append(varbl)
                    ptel.Attributes.Append(wid)
                    ptel.Attributes.Append(ev)
                    Parent.AppendChild(ptel)
                Next
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Writes every run parameter as a child of Parfile. Element and attribute names, including
    ''' their spelling, must match the lookups in LoadXMLPar, which finds them by name, not
    ''' position.
    ''' </summary>
    Private Sub AddParElements(ByRef m_Doc As System.Xml.XmlDocument, ByVal Parent As XmlElement)


        Dim datafl_ As System.Xml.XmlElement
        ' AddParElements has no error handler, so a failure anywhere in it reaches CreateXMLPar's
        ' Catch and nothing is saved.
        datafl_ = m_Doc.CreateElement("DataFile")
        datafl_.InnerText = datafl
        Parent.AppendChild(datafl_)

        Dim ii As System.Xml.XmlElement
        ' DataCols holds five column numbers as attributes of one element, which LoadXMLPar reads
        ' back attribute by attribute.
        ii = m_Doc.CreateElement("DataCols")

        Dim ix As System.Xml.XmlAttribute
        Dim iy As System.Xml.XmlAttribute
        Dim iz As System.Xml.XmlAttribute
        Dim ivrl As System.Xml.XmlAttribute
        Dim iextv As System.Xml.XmlAttribute

        ix = m_Doc.CreateAttribute("IXL")
        iy = m_Doc.CreateAttribute("IYL")
        iz = m_Doc.CreateAttribute("IZL")
        ivrl = m_Doc.CreateAttribute("IVRL")
        iextv = m_Doc.CreateAttribute("IEXTV")
        ' X, Y and the variable are saved as columns 1, 2 and 3. The points section stores them as
        ' named attributes, which read_data places in marray rows 1, 2 and 3 whatever the source
        ' columns were.
        ix.InnerText = 1
        iy.InnerText = 2
        ' IZL is written from the izl global as it stands, unlike the fixed X, Y and variable
        ' columns.
        iz.InnerText = izl
        ivrl.InnerText = 3
        ' Local attribute variables named ivrl and iextv hide the globals of the same names in
        ' this method, so the external value column is reached through mPublics.
        iextv.InnerText = mPublics.iextv



        ii.Attributes.Append(ix)
        ii.Attributes.Append(iy)
        ii.Attributes.Append(iz)
        ii.Attributes.Append(ivrl)
        ii.Attributes.Append(iextv)

        Parent.AppendChild(ii)

        Dim tmin_ As System.Xml.XmlElement
        tmin_ = m_Doc.CreateElement("Triming_Limits")
        Dim tmax As System.Xml.XmlAttribute
        Dim tmin As System.Xml.XmlAttribute

        tmin = m_Doc.CreateAttribute("tmin")
        tmax = m_Doc.CreateAttribute("tmax")
        ' tmin and tmax are also local variable names here, so the values are taken from mPublics
        ' explicitly; an unqualified tmin would mean the attribute itself.
        tmin.InnerText = mPublics.tmin
        tmax.InnerText = mPublics.tmax
        tmin_.Attributes.Append(tmin)
        tmin_.Attributes.Append(tmax)

        Parent.AppendChild(tmin_)

        Dim krigoption As System.Xml.XmlElement
        krigoption = m_Doc.CreateElement("Kriging_Options")
        ' A koption outside 0-3 leaves the element empty, and LoadXMLPar then keeps its previous
        ' koption.
        If koption = 0 Then
            krigoption.InnerText = "Grid of Points"
        ElseIf koption = 1 Then
            krigoption.InnerText = "Cross Validation"
        ElseIf koption = 2 Then
            krigoption.InnerText = "Jackknife"
        ElseIf koption = 3 Then
            krigoption.InnerText = "Calculate Residuals"
        End If
        Parent.AppendChild(krigoption)

        Dim jackfl_ As System.Xml.XmlElement
        ' The jackknife file and its columns are written for every koption, which lets LoadXMLPar
        ' require them.
        jackfl_ = m_Doc.CreateElement("Jackknife_file")
        jackfl_.InnerText = jackfl
        Parent.AppendChild(jackfl_)

        Dim jii As System.Xml.XmlElement
        jii = m_Doc.CreateElement("JackknifeCols")

        Dim jix As System.Xml.XmlAttribute
        Dim jiy As System.Xml.XmlAttribute
        Dim jiz As System.Xml.XmlAttribute
        Dim jivrl As System.Xml.XmlAttribute
        Dim jiextv As System.Xml.XmlAttribute

        jix = m_Doc.CreateAttribute("IXLJ")
        jiy = m_Doc.CreateAttribute("IYLJ")
        jiz = m_Doc.CreateAttribute("IZLJ")
        jivrl = m_Doc.CreateAttribute("IVRLJ")
        jiextv = m_Doc.CreateAttribute("IEXTVJ")
        ' Jackknife columns are written as held, unlike DataCols, whose X, Y and variable columns
        ' are fixed.
        jix.InnerText = ixlj
        jiy.InnerText = iylj
        jiz.InnerText = izlj
        jivrl.InnerText = ivrlj
        jiextv.InnerText = iextvj



        jii.Attributes.Append(jix)
        jii.Attributes.Append(jiy)
        jii.Attributes.Append(jiz)
        jii.Attributes.Append(jivrl)
        jii.Attributes.Append(jiextv)

        Parent.AppendChild(jii)

        Dim idbg_ As System.Xml.XmlElement
        ' Debug level, debug file and output file are written as element text, matching the
        ' plain-text reads in LoadXMLPar.
        idbg_ = m_Doc.CreateElement("Debuging_Level")
        idbg_.InnerText = idbg
        Parent.AppendChild(idbg_)

        Dim dbgfl_ As System.Xml.XmlElement
        dbgfl_ = m_Doc.CreateElement("Debuging_File")
        dbgfl_.InnerText = dbgfl
        Parent.AppendChild(dbgfl_)

        Dim outfl_ As System.Xml.XmlElement
        outfl_ = m_Doc.CreateElement("Output_File")
        outfl_.InnerText = outfl
        Parent.AppendChild(outfl_)

        Dim x_grid_elem As System.Xml.XmlElement
        ' The three grid elements share one shape: count, origin and size, with attribute names
        ' nx, xmin and xsiz and their y and z forms; the origins come from xmn, ymn and zmn.
        x_grid_elem = m_Doc.CreateElement("X_Grid_Def")
        Dim att_nx As System.Xml.XmlAttribute
        Dim att_xmin As System.Xml.XmlAttribute
        Dim att_xsiz As System.Xml.XmlAttribute
        att_nx = m_Doc.CreateAttribute("nx")
        att_xmin = m_Doc.CreateAttribute("xmin")
        att_xsiz = m_Doc.CreateAttribute("xsiz")

        att_nx.InnerText = nx
        att_xmin.InnerText = xmn
        att_xsiz.InnerText = xsiz

        x_grid_elem.Attributes.Append(att_nx)
        x_grid_elem.Attributes.Append(att_xmin)
        x_grid_elem.Attributes.Append(att_xsiz)

        Parent.AppendChild(x_grid_elem)

        Dim y_grid_elem As System.Xml.XmlElement
        y_grid_elem = m_Doc.CreateElement("Y_Grid_Def")
        Dim att_ny As System.Xml.XmlAttribute
        Dim att_ymin As System.Xml.XmlAttribute
        Dim att_ysiz As System.Xml.XmlAttribute
        att_ny = m_Doc.CreateAttribute("ny")
        att_ymin = m_Doc.CreateAttribute("ymin")
        att_ysiz = m_Doc.CreateAttribute("ysiz")

        att_ny.InnerText = ny
        att_ymin.InnerText = ymn
        att_ysiz.InnerText = ysiz

        y_grid_elem.Attributes.Append(att_ny)
        y_grid_elem.Attributes.Append(att_ymin)
        y_grid_elem.Attributes.Append(att_ysiz)

        Parent.AppendChild(y_grid_elem)

        Dim z_grid_elem As System.Xml.XmlElement
        z_grid_elem = m_Doc.CreateElement("Z_Grid_Def")
        Dim att_nz As System.Xml.XmlAttribute
        Dim att_zmin As System.Xml.XmlAttribute
        Dim att_zsiz As System.Xml.XmlAttribute
        att_nz = m_Doc.CreateAttribute("nz")
        att_zmin = m_Doc.CreateAttribute("zmin")
        att_zsiz = m_Doc.CreateAttribute("zsiz")

        att_nz.InnerText = nz
        att_zmin.InnerText = zmn
        att_zsiz.InnerText = zsiz

        z_grid_elem.Attributes.Append(att_nz)
        z_grid_elem.Attributes.Append(att_zmin)
        z_grid_elem.Attributes.Append(att_zsiz)

        Parent.AppendChild(z_grid_elem)

        Dim nxdis_ As System.Xml.XmlElement
        ' The element is named Block_Discret_Points, and its three counts come from nxdis, nydis
        ' and nzdis.
        nxdis_ = m_Doc.CreateElement("Block_Discret_Points")
        Dim att_nxdis As System.Xml.XmlAttribute
        Dim att_nydis As System.Xml.XmlAttribute
        Dim att_nzdis As System.Xml.XmlAttribute
        att_nxdis = m_Doc.CreateAttribute("nxdis")
        att_nydis = m_Doc.CreateAttribute("nydis")
        att_nzdis = m_Doc.CreateAttribute("nzdis")
        att_nxdis.InnerText = nxdis
        att_nydis.InnerText = nydis
        att_nzdis.InnerText = nzdis
        nxdis_.Attributes.Append(att_nxdis)
        nxdis_.Attributes.Append(att_nydis)
        nxdis_.Attributes.Append(att_nzdis)

        Parent.AppendChild(nxdis_)

        Dim numpts As System.Xml.XmlElement
        ' ndmin and ndmax share one element, while the octant limit below is separate element
        ' text.
        numpts = m_Doc.CreateElement("Number_Points_Krig")
        Dim att_ndmin As System.Xml.XmlAttribute
        Dim att_ndmax As System.Xml.XmlAttribute
        att_ndmin = m_Doc.CreateAttribute("ndmin")
        att_ndmax = m_Doc.CreateAttribute("ndmax")
        att_ndmin.InnerText = ndmin
        att_ndmax.InnerText = ndmax
        numpts.Attributes.Append(att_ndmin)
        numpts.Attributes.Append(att_ndmax)
        Parent.AppendChild(numpts)

        Dim maxppe_ As System.Xml.XmlElement
        maxppe_ = m_Doc.CreateElement("Max_Points_Per_Octant")
        maxppe_.InnerText = noct
        Parent.AppendChild(maxppe_)

        Dim seach_rad As System.Xml.XmlElement
        ' The three radii go into attributes of Search_Radius, under the names LoadXMLPar reads.
        seach_rad = m_Doc.CreateElement("Search_Radius")
        Dim att_radius As System.Xml.XmlAttribute
        Dim att_radius1 As System.Xml.XmlAttribute
        Dim att_radius2 As System.Xml.XmlAttribute
        att_radius = m_Doc.CreateAttribute("radius")
        att_radius1 = m_Doc.CreateAttribute("radius1")
        att_radius2 = m_Doc.CreateAttribute("radius2")
        att_radius.InnerText = radius
        att_radius1.InnerText = radius1
        att_radius2.InnerText = radius2
        seach_rad.Attributes.Append(att_radius)
        seach_rad.Attributes.Append(att_radius1)
        seach_rad.Attributes.Append(att_radius2)
        Parent.AppendChild(seach_rad)

        Dim ang1_ As System.Xml.XmlElement
        ' The element name keeps the spelling elispoid, which LoadXMLPar looks up exactly.
        ang1_ = m_Doc.CreateElement("Angles_for_search_elispoid")
        Dim att_sang1 As System.Xml.XmlAttribute
        Dim att_sang2 As System.Xml.XmlAttribute
        Dim att_sang3 As System.Xml.XmlAttribute
        att_sang1 = m_Doc.CreateAttribute("sang1")
        att_sang2 = m_Doc.CreateAttribute("sang2")
        att_sang3 = m_Doc.CreateAttribute("sang3")
        att_sang1.InnerText = sang1
        att_sang2.InnerText = sang2
        att_sang3.InnerText = sang3
        ang1_.Attributes.Append(att_sang1)
        ang1_.Attributes.Append(att_sang2)
        ang1_.Attributes.Append(att_sang3)
        Parent.AppendChild(ang1_)

        Dim ktype_ As System.Xml.XmlElement
        ktype_ = m_Doc.CreateElement("Kriging_type")
        ' Every ktype other than 0-4 is saved as Indicator Kriging, which LoadXMLPar reads back as
        ' 5.
        If ktype = 0 Then
            ktype_.InnerText = "Stationary Simple Kriging"
        ElseIf ktype = 1 Then
            ktype_.InnerText = "Ordinary Kriging"
        ElseIf ktype = 2 Then
            ktype_.InnerText = "Non-Stationary Simple Kriging"
        ElseIf ktype = 3 Then
            ktype_.InnerText = "Kriging with External Drift"
        ElseIf ktype = 4 Then
            ktype_.InnerText = "Ordinary Kriging with External Drift"
        Else
            ktype_.InnerText = "Indicator Kriging"
        End If
        Parent.AppendChild(ktype_)

        Dim skmean_ As System.Xml.XmlElement
        skmean_ = m_Doc.CreateElement("Simple_Krig_Mean")
        ' skmean is written for every ktype, so the value survives a switch between kriging types.
        skmean_.InnerText = skmean
        Parent.AppendChild(skmean_)

        Dim idrift_ As System.Xml.XmlElement
        ' The thirteen flags appended below line up with the thirteen rows LoadXMLPar copies into
        ' idrif column 1, from Linear_Drift_X to TwoD_IRRPond.
        idrift_ = m_Doc.CreateElement("Drifts")
        Dim att_id1 As System.Xml.XmlAttribute
        Dim att_id2 As System.Xml.XmlAttribute
        Dim att_id3 As System.Xml.XmlAttribute
        Dim att_id4 As System.Xml.XmlAttribute
        Dim att_id5 As System.Xml.XmlAttribute
        Dim att_id6 As System.Xml.XmlAttribute
        Dim att_id7 As System.Xml.XmlAttribute
        Dim att_id8 As System.Xml.XmlAttribute
        Dim att_id9 As System.Xml.XmlAttribute
        Dim att_id10 As System.Xml.XmlAttribute
        Dim att_id11 As System.Xml.XmlAttribute
        Dim att_id12 As System.Xml.XmlAttribute
        Dim att_id13 As System.Xml.XmlAttribute
        Dim att_id14 As System.Xml.XmlAttribute


        att_id1 = m_Doc.CreateAttribute("Linear_Drift_X")
        att_id2 = m_Doc.CreateAttribute("Linear_Drift_Y")
        att_id3 = m_Doc.CreateAttribute("Linear_Drift_Z")

        att_id4 = m_Doc.CreateAttribute("Quadratic_Drift_X")
        att_id5 = m_Doc.CreateAttribute("Quadratic_Drift_Y")
        att_id6 = m_Doc.CreateAttribute("Quadratic_Drift_Z")

        att_id7 = m_Doc.CreateAttribute("CrossQuadratic_Drift_XY")
        att_id8 = m_Doc.CreateAttribute("CrossQuadratic_Drift_XZ")
        att_id9 = m_Doc.CreateAttribute("CrossQuadratic_Drift_ZY")

        att_id10 = m_Doc.CreateAttribute("TwoD_Well_Function")
        att_id11 = m_Doc.CreateAttribute("TwoD_Line_Sink")
        att_id12 = m_Doc.CreateAttribute("TwoD_Pond")
        att_id13 = m_Doc.CreateAttribute("TwoD_IRRPond")
        att_id14 = m_Doc.CreateAttribute("ThreeD_Well_Function")


        ' Each flag global is written as text under its attribute name, in the order LoadXMLPar
        ' assigns idrif1 to idrif13.
        att_id1.InnerText = idrif1 '                                       "_IDRIF1"
        att_id2.InnerText = idrif2 '                                       "_IDRIF2"
        att_id3.InnerText = idrif3 '                                       "_IDRIF3"

        att_id4.InnerText = idrif4 '                                       "_IDRIF4"
        att_id5.InnerText = idrif5 '                                       "_IDRIF5"
        att_id6.InnerText = idrif6 '                                       "_IDRIF6"

        att_id7.InnerText = idrif7 '                                       "_IDRIF7"
        att_id8.InnerText = idrif8 '                                       "_IDRIF8"
        att_id9.InnerText = idrif9 '                                       "_IDRIF9"

        att_id10.InnerText = idrif10
        att_id11.InnerText = idrif11
        att_id12.InnerText = idrif12
        att_id13.InnerText = idrif13

        idrift_.Attributes.Append(att_id1)
        idrift_.Attributes.Append(att_id2)
        idrift_.Attributes.Append(att_id3)

        idrift_.Attributes.Append(att_id4)
        idrift_.Attributes.Append(att_id5)
        idrift_.Attributes.Append(att_id6)

        idrift_.Attributes.Append(att_id7)
        idrift_.Attributes.Append(att_id8)
        idrift_.Attributes.Append(att_id9)

        idrift_.Attributes.Append(att_id10)
        idrift_.Attributes.Append(att_id11)
        idrift_.Attributes.Append(att_id12)
        ' TwoD_Pond and TwoD_IRRPond are always written here, so LoadXMLPar's zero defaults apply
        ' only to files without them.
        idrift_.Attributes.Append(att_id13)

        Parent.AppendChild(idrift_)

        Dim itrend_ As System.Xml.XmlElement
        itrend_ = m_Doc.CreateElement("Trend_Indicator")
        ' Every itrend other than 0 is saved as Estimate Trend.
        If itrend = 0 Then
            itrend_.InnerText = "Estimate Variable"
        Else
            itrend_.InnerText = "Estimate Trend"
        End If
        Parent.AppendChild(itrend_)

        Dim extfl_ As System.Xml.XmlElement
        extfl_ = m_Doc.CreateElement("Drift_File")
        ' Drift_File and Drift_Column are written for every ktype; LoadXMLPar requires both.
        extfl_.InnerText = extfl
        Parent.AppendChild(extfl_)

        Dim iextve_ As System.Xml.XmlElement
        iextve_ = m_Doc.CreateElement("Drift_Column")
        iextve_.InnerText = iextve
        Parent.AppendChild(iextve_)

        Dim c0_ As System.Xml.XmlElement
        c0_ = m_Doc.CreateElement("NudgetConst")
        ' The element name NudgetConst must match LoadXMLPar's lookup exactly.
        c0_.InnerText = c0
        Parent.AppendChild(c0_)

        Dim nst_ As System.Xml.XmlElement
        nst_ = m_Doc.CreateElement("Num_of_Nested_Structures")
        ' nst is stored as given, but only structure 1 of the variogram arrays is written below.
        nst_.InnerText = nst
        Parent.AppendChild(nst_)

        Dim variog_ As System.Xml.XmlElement
        variog_ = m_Doc.CreateElement("Variogram_Definition")
        Dim att_semivar_type As System.Xml.XmlAttribute
        Dim att_varspec_corr As System.Xml.XmlAttribute
        Dim att_azim_corr As System.Xml.XmlAttribute
        Dim att_dip_corr As System.Xml.XmlAttribute
        Dim att_plunge_corr As System.Xml.XmlAttribute
        Dim att_max_hor_range As System.Xml.XmlAttribute
        Dim att_min_hrot As System.Xml.XmlAttribute
        Dim att_min_vert As System.Xml.XmlAttribute
        att_semivar_type = m_Doc.CreateAttribute("Type_of_Semivariogram")
        att_varspec_corr = m_Doc.CreateAttribute("Variance_Contribution")
        att_azim_corr = m_Doc.CreateAttribute("Angle_of_Azimut_Correction")
        att_dip_corr = m_Doc.CreateAttribute("Angle_of_Dip_Correction")
        att_plunge_corr = m_Doc.CreateAttribute("Angle_of_Plunge_Correction")
        att_max_hor_range = m_Doc.CreateAttribute("Max_Horiz_Range")
        att_min_hrot = m_Doc.CreateAttribute("Min_Horiz_Range")
        att_min_vert = m_Doc.CreateAttribute("Verical_Range")

        ' Index 1 of each variogram array is the only structure written, so each array must have
        ' index 1 allocated.
        att_semivar_type.InnerText = it(1)
        att_varspec_corr.InnerText = cc(1)
        att_azim_corr.InnerText = ang1(1)
        att_dip_corr.InnerText = ang2(1)
        att_plunge_corr.InnerText = ang3(1)
        att_max_hor_range.InnerText = aa(1)
        att_min_hrot.InnerText = aa1(1)
        att_min_vert.InnerText = aa2(1)

        variog_.Attributes.Append(att_semivar_type)
        variog_.Attributes.Append(att_varspec_corr)
        variog_.Attributes.Append(att_azim_corr)
        variog_.Attributes.Append(att_dip_corr)
        variog_.Attributes.Append(att_plunge_corr)
        variog_.Attributes.Append(att_max_hor_range)
        variog_.Attributes.Append(att_min_hrot)
        variog_.Attributes.Append(att_min_vert)
        Parent.AppendChild(variog_)

        Dim part_trac_param_ As System.Xml.XmlElement
        ' All particle-tracking values go into attributes of a single Part_Track_Param element.
        part_trac_param_ = m_Doc.CreateElement("Part_Track_Param")
        Dim att_backwrd As System.Xml.XmlAttribute
        Dim att_numtime As System.Xml.XmlAttribute
        Dim att_conduct As System.Xml.XmlAttribute
        Dim att_porosity As System.Xml.XmlAttribute
        Dim att_stepsize As System.Xml.XmlAttribute
        Dim att_numpart As System.Xml.XmlAttribute
        Dim att_envrad As System.Xml.XmlAttribute
        Dim att_numenv As System.Xml.XmlAttribute
        Dim att_freq As System.Xml.XmlAttribute
        Dim att_thick As System.Xml.XmlAttribute
        Dim att_maxtime As System.Xml.XmlAttribute

        Dim att_roerr As System.Xml.XmlAttribute
        Dim att_tiny As System.Xml.XmlAttribute
        Dim att_safety As System.Xml.XmlAttribute
        Dim att_eps As System.Xml.XmlAttribute
        Dim att_vsmall As System.Xml.XmlAttribute

        Dim att_alpl As System.Xml.XmlAttribute
        Dim att_alpt As System.Xml.XmlAttribute
        Dim att_PorZ As System.Xml.XmlAttribute
        Dim att_SinkS As System.Xml.XmlAttribute
        Dim att_condFile As System.Xml.XmlAttribute


        att_backwrd = m_Doc.CreateAttribute("Track_Direction")
        att_numtime = m_Doc.CreateAttribute("Num_of_Time_Steps")
        att_conduct = m_Doc.CreateAttribute("Conductivity")
        att_porosity = m_Doc.CreateAttribute("Porosity")
        att_stepsize = m_Doc.CreateAttribute("Step_Size")
        att_numpart = m_Doc.CreateAttribute("Num_of_Part")
        att_envrad = m_Doc.CreateAttribute("Envelope_Radius")
        att_numenv = m_Doc.CreateAttribute("Num_of_Envelopes")
        att_freq = m_Doc.CreateAttribute("Output_Frequency")
        att_thick = m_Doc.CreateAttribute("Aqufer_Thickness")
        att_maxtime = m_Doc.CreateAttribute("Maximum_Time")

        att_roerr = m_Doc.CreateAttribute("roerr")
        att_tiny = m_Doc.CreateAttribute("tiny")
        att_safety = m_Doc.CreateAttribute("safety")
        att_eps = m_Doc.CreateAttribute("eps")
        att_vsmall = m_Doc.CreateAttribute("vsmall")

        att_alpl = m_Doc.CreateAttribute("AlpL")
        att_alpt = m_Doc.CreateAttribute("AlpT")
        att_PorZ = m_Doc.CreateAttribute("PorZ")
        att_SinkS = m_Doc.CreateAttribute("SinkS")
        att_condFile = m_Doc.CreateAttribute("CondFile")


        ' Only -1 is saved as Backward; every other value reads back as forward, iback 1.
        If iback = -1 Then
            att_backwrd.InnerText = "Backward"
        Else
            att_backwrd.InnerText = "Forward"
        End If

        att_numtime.InnerText = nptp
        ' cond is written here and also decides below whether CondFile is kept.
        att_conduct.InnerText = cond
        att_porosity.InnerText = porosity

        att_stepsize.InnerText = stepsize
        att_numpart.InnerText = nparticles
        att_envrad.InnerText = xprad
        att_numenv.InnerText = nrads
        att_freq.InnerText = nout
        ' courant is written under Aqufer_Thickness, the name LoadXMLPar reads into courant.
        att_thick.InnerText = courant
        att_maxtime.InnerText = maxtime

        ' roerr, tiny, safety, eps and vsmall are written under attribute names equal to the
        ' globals.
        att_roerr.InnerText = roerr
        att_tiny.InnerText = tiny
        att_safety.InnerText = safety
        att_eps.InnerText = eps
        att_vsmall.InnerText = vsmall

        ' AlpL, AlpT, PorZ and SinkS are always written; LoadXMLPar's zero defaults cover files
        ' without them.
        att_alpl.InnerText = alpl
        att_alpt.InnerText = alpt
        att_PorZ.InnerText = PorZ
        att_SinkS.InnerText = SinkS
        ' condfile is always converted into the attribute, but the attribute is appended only in
        ' the case below.
        att_condFile.InnerText = condfile

        part_trac_param_.Attributes.Append(att_backwrd)
        part_trac_param_.Attributes.Append(att_numtime)
        part_trac_param_.Attributes.Append(att_conduct)
        part_trac_param_.Attributes.Append(att_porosity)

        part_trac_param_.Attributes.Append(att_stepsize)
        part_trac_param_.Attributes.Append(att_numpart)
        part_trac_param_.Attributes.Append(att_envrad)
        part_trac_param_.Attributes.Append(att_numenv)
        part_trac_param_.Attributes.Append(att_freq)
        part_trac_param_.Attributes.Append(att_thick)
        part_trac_param_.Attributes.Append(att_maxtime)

        part_trac_param_.Attributes.Append(att_roerr)
        part_trac_param_.Attributes.Append(att_tiny)
        part_trac_param_.Attributes.Append(att_safety)
        part_trac_param_.Attributes.Append(att_eps)
        part_trac_param_.Attributes.Append(att_vsmall)

        part_trac_param_.Attributes.Append(att_alpl)
        part_trac_param_.Attributes.Append(att_alpt)
        part_trac_param_.Attributes.Append(att_PorZ)
        part_trac_param_.Attributes.Append(att_SinkS)
        ' CondFile is kept only when conductivity is 0 or less. LoadXMLPar defaults it to an empty
        ' path when absent.
        If cond <= 0.0 Then
            part_trac_param_.Attributes.Append(att_condFile)
        End If

        Dim add_well_ As System.Xml.XmlElement
        ' AddWell collects the two lines' start and end coordinates, bundLine1, bundLine2, transm,
        ' storage and pumptime as attributes of one element.
        add_well_ = m_Doc.CreateElement("AddWell")
        Dim att_lXI_s As System.Xml.XmlAttribute 'line 1
        Dim att_lXI_e As System.Xml.XmlAttribute 'line 1
        Dim att_lYI_s As System.Xml.XmlAttribute 'line 1
        Dim att_lYI_e As System.Xml.XmlAttribute 'line 1

        Dim att_lXII_s As System.Xml.XmlAttribute 'line 2
        Dim att_lXII_e As System.Xml.XmlAttribute 'line 2
        Dim att_lYII_s As System.Xml.XmlAttribute 'line 2
        Dim att_lYII_e As System.Xml.XmlAttribute 'line 2

        Dim att_bundLine1 As System.Xml.XmlAttribute
        Dim att_bundLine2 As System.Xml.XmlAttribute
        Dim att_transm As System.Xml.XmlAttribute
        Dim att_storage As System.Xml.XmlAttribute
        Dim att_pumptime As System.Xml.XmlAttribute

        att_lXI_s = m_Doc.CreateAttribute("lX1_s")
        att_lXI_e = m_Doc.CreateAttribute("lX1_e")
        att_lYI_s = m_Doc.CreateAttribute("lY1_s")
        att_lYI_e = m_Doc.CreateAttribute("lY1_e")

        att_lXII_s = m_Doc.CreateAttribute("lX2_s")
        att_lXII_e = m_Doc.CreateAttribute("lX2_e")
        att_lYII_s = m_Doc.CreateAttribute("lY2_s")
        att_lYII_e = m_Doc.CreateAttribute("lY2_e")

        att_bundLine1 = m_Doc.CreateAttribute("bundLine1")
        att_bundLine2 = m_Doc.CreateAttribute("bundLine2")
        att_transm = m_Doc.CreateAttribute("transm")
        att_storage = m_Doc.CreateAttribute("storage")
        att_pumptime = m_Doc.CreateAttribute("pumptime")

        ' Each attribute takes the global of the same name, so the names must stay identical to
        ' the lookups in LoadXMLPar.
        att_lXI_s.InnerText = lX1_s
        att_lXI_e.InnerText = lX1_e
        att_lYI_s.InnerText = lY1_s
        att_lYI_e.InnerText = lY1_e
        att_lXII_s.InnerText = lX2_s
        att_lXII_e.InnerText = lX2_e
        att_lYII_s.InnerText = lY2_s
        att_lYII_e.InnerText = lY2_e

        att_bundLine1.InnerText = bundLine1
        att_bundLine2.InnerText = bundLine2
        att_transm.InnerText = transm
        att_storage.InnerText = storage
        ' pumptime is written as held; LoadXMLPar falls back to 10000 only when the attribute is
        ' missing.
        att_pumptime.InnerText = pumptime

        add_well_.Attributes.Append(att_lXI_s)
        add_well_.Attributes.Append(att_lXI_e)
        add_well_.Attributes.Append(att_lYI_s)
        add_well_.Attributes.Append(att_lYI_e)
        add_well_.Attributes.Append(att_lXII_s)
        add_well_.Attributes.Append(att_lXII_e)
        add_well_.Attributes.Append(att_lYII_s)
        add_well_.Attributes.Append(att_lYII_e)
        add_well_.Attributes.Append(att_bundLine1)
        add_well_.Attributes.Append(att_bundLine2)
        add_well_.Attributes.Append(att_transm)
        add_well_.Attributes.Append(att_storage)
        add_well_.Attributes.Append(att_pumptime)

        ' Part_Track_Param is appended before AddWell, though LoadXMLPar finds both by name.
        Parent.AppendChild(part_trac_param_)
        ' AddWell is always written, even when its values were never loaded. LoadXMLPar reads it
        ' back whenever it is present.
        Parent.AppendChild(add_well_)

        Dim welldriftfile As System.Xml.XmlElement
        ' The four drift file paths are written last, each as element text.
        welldriftfile = m_Doc.CreateElement("Well_Drift_File")
        welldriftfile.InnerText = q2dfile
        Parent.AppendChild(welldriftfile)

        Dim linesinkfile As System.Xml.XmlElement
        linesinkfile = m_Doc.CreateElement("TwoDLine_Drift_File")
        linesinkfile.InnerText = ls2dfile
        Parent.AppendChild(linesinkfile)

        Dim pondfile As System.Xml.XmlElement
        ' p2dfile and IRRpfile are always written, even when empty, so the empty-path defaults in
        ' LoadXMLPar apply only to files that lack these elements.
        pondfile = m_Doc.CreateElement("TwoDPond_Drift_File")
        pondfile.InnerText = p2dfile
        Parent.AppendChild(pondfile)

        Dim IRRpondfile As System.Xml.XmlElement
        IRRpondfile = m_Doc.CreateElement("IRRPond_Drift_File")
        IRRpondfile.InnerText = IRRpfile
        Parent.AppendChild(IRRpondfile)
    End Sub

End Module
