' Works out vertical columns of shelf-pin holes for one cabinet area and appends them, as Drilling
' entries tagged "RowOfHole", to the partDrillings of the parts around that area in
' cabParameterList(cabParameterActive), or of a cabinet attached to it. Pitch, diameter, depth and
' edge distances start from the active cabinet's parameters. The area's own values replace them
' wherever those are not -1, and for some of them the parent area's values do too. A start height,
' end height and hole count then follow from the area's position, the neighbouring side parts, the
' row-of-holes type 1, 2 or 3, INI design settings and the optional posZMin/posZMax range, with
' several early returns that add nothing. dirHoles 0 below and above idSubAreaprop 10, dirHoles 1
' and dirHoles 2 each pick their own parts and coordinate mapping, further split by cabWall, and
' the area's firstHolePosZ (once also area 0's) is written back so later type-1 calls align to it.
Imports INIwork.INI
Imports devDept.Graphics
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports solriBex.globalVars
Imports solriBex.cabParts
Imports System.Math
Imports RestSharp
Partial Module cabDrawing

#Region "Row of Holes"


    ''' <summary>
    ''' Draw row of holes
    ''' </summary>
    ''' <param name="dirHoles">0=dervon Boden 1=von links  2=von rechts </param>
    Public Sub drawRowOfHoles(ByVal cabAreaIn As cabArea,
                              ByVal dirHoles As Integer,
                              Optional ByVal posZMin As Double = -1,
                              Optional ByVal posZMax As Double = -1)

        Dim DrillingRowBackgroundList As New List(Of Mesh)

        ' Cabinet-wide grid origin: the bottom of area 0 plus the cabinet's bottom distance. Type
        ' 1 snaps an upper area's start onto whole pitches counted from here, so every area's
        ' holes stay on one shared grid.
        Dim startHEinreihen As Double
        startHEinreihen = cabParameterList(cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabRowOfHolesDistBottom
        ' startHere keeps this origin unchanged for the type-3 snap near the end, even after
        ' startHEinreihen has been replaced several times; the SynchRoHFloor setting below can
        ' move it to 0.
        Dim startHere As Double
        startHere = startHEinreihen
        Dim endHE As Double
        endHE = cabParameterList(cabParameterActive).cabAreaList(0).heightprop - cabParameterList(cabParameterActive).cabRowOfHolesDistTop

        ' Height limits taken from the side parts: the IV pair from the left neighbour, the V pair
        ' from the right. zMin* are top limits and zMax* are bottom limits. A pair stays 0 when
        ' its neighbour list is empty or starts with a negative id.
        Dim zMinIV As Double
        Dim zMaxIV As Double
        Dim zMinV As Double
        Dim zMaxV As Double
        ' Cabinet-level defaults for the row, each of which can be replaced below. abstandHE is
        ' the vertical pitch: it divides every height span into a hole count and goes into each
        ' Drilling as the spacing.
        Dim durchmesserHE As Double = cabParameterList(cabParameterActive).cabRowOfHolesDiameter
        Dim tiefeHE As Double = cabParameterList(cabParameterActive).cabRowOfHolesDepth
        Dim abstandHE As Double = cabParameterList(cabParameterActive).cabRowOfHolesDist
        Dim abstandFrontHE As Double = cabParameterList(cabParameterActive).cabRowOfHolesDistFront
        ' The *1 copies feed the right-hand rows and the back-part rows on the right, while the
        ' plain ones feed the left-hand rows. Every override below writes both copies, and the
        ' open-back correction clamps each one separately.
        Dim abstandFrontHE1 As Double = cabParameterList(cabParameterActive).cabRowOfHolesDistFront
        Dim abstandBackHE As Double = cabParameterList(cabParameterActive).cabRowOfHolesDistBack
        Dim abstandBackHE1 As Double = cabParameterList(cabParameterActive).cabRowOfHolesDistBack
        Dim abstandUnten As Double = cabParameterList(cabParameterActive).cabRowOfHolesDistBottom
        Dim abstandOben As Double = cabParameterList(cabParameterActive).cabRowOfHolesDistTop
        Dim tiefeMax As Double = cabParameterList(cabParameterActive).cabRowOfHolesMaxDepth
        Dim posReihe3HE As Double = cabParameterList(cabParameterActive).cabRowOfHolesPosRow3

        ' Areas less than 50 deep get no holes at all: the sub returns before any Drilling is
        ' added and before firstHolePosZ is written, so later areas cannot align to this one.
        If cabAreaIn.depthprop < 50 Then
            Exit Sub
        End If

        ' With SynchRoHFloor "1" the type-3 grid is counted from height 0 instead of from area 0's
        ' first row position. With pitch 32, a start of 450 then snaps to Int(450 / 32) * 32 =
        ' 448.
        If INI.Lesen("Design", "SynchRoHFloor", iniTelteDex) = "1" Then startHere = 0.0
        ' Override convention used throughout: -1 means not set. The front distance comes from the
        ' area itself, and otherwise, for areas whose idCI is above 0, from the parent area.
        If cabAreaIn.cabAreaParameters.areaRowOfHolesDistFront <> -1 Then
            abstandFrontHE = cabAreaIn.cabAreaParameters.areaRowOfHolesDistFront
            abstandFrontHE1 = cabAreaIn.cabAreaParameters.areaRowOfHolesDistFront
        Else
            ' And does not short-circuit in VB, so the parent lookup runs even when idCI is 0.
            ' idParentCAprop must therefore index cabAreaList for every area passed in, here and
            ' in the matching checks below.
            If cabAreaIn.idCI > 0 And cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.areaRowOfHolesDistFront <> -1 Then
                abstandFrontHE = cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.areaRowOfHolesDistFront
                abstandFrontHE1 = cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.areaRowOfHolesDistFront
            End If
        End If

        ' The back distance follows the same order: the area's own value first, then the parent's
        ' for areas with idCI above 0.
        If cabAreaIn.cabAreaParameters.areaRowOfHolesDistBack <> -1 Then
            abstandBackHE = cabAreaIn.cabAreaParameters.areaRowOfHolesDistBack
            abstandBackHE1 = cabAreaIn.cabAreaParameters.areaRowOfHolesDistBack
        Else
            If cabAreaIn.idCI > 0 And cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.areaRowOfHolesDistBack <> -1 Then
                abstandBackHE = cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.areaRowOfHolesDistBack
                abstandBackHE1 = cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.areaRowOfHolesDistBack
            End If
        End If

        ' The top and bottom distances, like the maximum depth and third-row position further
        ' down, take only the area's own override and never fall back to the parent's.
        If cabAreaIn.cabAreaParameters.areaRowOfHolesDistTop <> -1 Then
            abstandOben = cabAreaIn.cabAreaParameters.areaRowOfHolesDistTop
        End If

        If cabAreaIn.cabAreaParameters.areaRowOfHolesDistBottom <> -1 Then
            abstandUnten = cabAreaIn.cabAreaParameters.areaRowOfHolesDistBottom
        End If

        ' Diameter, drill depth and pitch again fall back to the parent's value when the area
        ' leaves them at -1.
        If cabAreaIn.cabAreaParameters.areaRowOfHolesDiameter <> -1 Then
            durchmesserHE = cabAreaIn.cabAreaParameters.areaRowOfHolesDiameter
        Else
            If cabAreaIn.idCI > 0 And cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.areaRowOfHolesDiameter <> -1 Then
                durchmesserHE = cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.areaRowOfHolesDiameter
            End If
        End If

        If cabAreaIn.cabAreaParameters.areaRowOfHolesDepth <> -1 Then
            tiefeHE = cabAreaIn.cabAreaParameters.areaRowOfHolesDepth
        Else
            If cabAreaIn.idCI > 0 And cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.areaRowOfHolesDepth <> -1 Then
                tiefeHE = cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.areaRowOfHolesDepth
            End If
        End If

        If cabAreaIn.cabAreaParameters.areaRowOfHolesDist <> -1 Then
            abstandHE = cabAreaIn.cabAreaParameters.areaRowOfHolesDist
        Else
            If cabAreaIn.idCI > 0 And cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.areaRowOfHolesDist <> -1 Then
                abstandHE = cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.areaRowOfHolesDist
            End If
        End If

        'tiefe für den längeren Bereich
        If cabAreaIn.cabAreaParameters.areaRowOfHolesMaxDepth <> -1 Then
            ' A third row is only added further down when the area is deeper, or wider, than this
            ' value; a value of 0 or less disables the third row.
            tiefeMax = cabAreaIn.cabAreaParameters.areaRowOfHolesMaxDepth
        End If
        'Position der dritten Reihe
        If cabAreaIn.cabAreaParameters.areaRowOfHolesPosRow3 <> -1 Then
            ' posReihe3HE places the third row. Values between 0 and 1 are read as a share of the
            ' depth or width, and values of 1 or more as a distance in units. The dirHoles 0 paths
            ' for idSubAreaprop below 10 draw no third row for 0 or below.
            posReihe3HE = cabAreaIn.cabAreaParameters.areaRowOfHolesPosRow3
        End If


        'rückwand innen, wenn offen
        If cabParameterList(cabParameterActive).cabDetailBack = 0 Then
            ' Open back (cabDetailBack 0): the back distance shrinks by however much the area is
            ' shallower than the cabinet, so the back row keeps its place relative to the
            ' cabinet's back. Distance 37, cabDepth 600 and area depth 580 give 17.
            abstandBackHE = abstandBackHE - (cabDepth - cabAreaIn.depthprop)
            abstandBackHE1 = abstandBackHE1 - (cabDepth - cabAreaIn.depthprop)
            ' If the area is shallow enough to push the result below zero, the cabinet default is
            ' used instead, corrected by area 0's own shortfall from cabDepth. With default 37 and
            ' area 0 at full depth, this gives 37 again.
            If abstandBackHE < 0 Then
                abstandBackHE = cabParameterList(cabParameterActive).cabRowOfHolesDistBack - (cabDepth - cabParameterList(cabParameterActive).cabAreaList(0).depthprop)
            End If
            If abstandBackHE1 < 0 Then
                abstandBackHE1 = cabParameterList(cabParameterActive).cabRowOfHolesDistBack - (cabDepth - cabParameterList(cabParameterActive).cabAreaList(0).depthprop)
            End If
        End If

        ' Front thickness: walk from this area up through its parents until one has Fronttype 2
        ' and at least one front. The front row then moves back by that front's thickness plus an
        ' inlay gap. Only the first matching area counts.
        Dim cabAreaHE As cabArea
        cabAreaHE = cabAreaIn
        'Übergeordneten Fronttyp auslesen
        While Not cabAreaHE Is Nothing
            If cabAreaHE.cabAreaParameters.Fronttype = 2 And cabAreaHE.cabAreaParameters.fronts.Count > 0 Then
                If cabAreaHE.cabAreaParameters.Fronttype = 2 Then
                    ' Thickness of the matched area's first front part when it lists front part
                    ' ids, otherwise the total thickness recorded for partType(12).
                    If cabAreaHE.idFrontprop.Count > 0 Then
                        abstandFrontHE = abstandFrontHE + cabParameterList(cabParameterActive).cabPartList(cabAreaHE.idFrontprop(0)).partThickness
                        abstandFrontHE1 = abstandFrontHE1 + cabParameterList(cabParameterActive).cabPartList(cabAreaHE.idFrontprop(0)).partThickness
                    Else
                        abstandFrontHE = abstandFrontHE + cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                        abstandFrontHE1 = abstandFrontHE1 + cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                    End If
                    ' The inlay gap is the cabinet's cabDistInlayFront, unless the area passed in,
                    ' not the matched ancestor, has a non-zero offsetInlayFront.
                    Dim offsetIn As Double = cabParameterList(cabParameterActive).cabDistInlayFront
                    If cabAreaIn.cabAreaParameters.offsetInlayFront <> 0 Then offsetIn = cabAreaIn.cabAreaParameters.offsetInlayFront
                    abstandFrontHE = abstandFrontHE + offsetIn
                    abstandFrontHE1 = abstandFrontHE1 + offsetIn
                End If
                Exit While
            Else
                ' Move on to the parent area. An area whose idCAprop is 0 or below ends the walk
                ' with no front added.
                If cabAreaHE.idCAprop > 0 Then
                    cabAreaHE = cabParameterList(cabParameterActive).cabAreaList(cabAreaHE.idParentCAprop)
                Else
                    cabAreaHE = Nothing
                End If
            End If
        End While


        'anschläge innen berechnen
        If cabParameterList(cabParameterActive).cabRowOfHolesType = 2 Then
            ' With RoHFrontAtShelf "1" the front row also moves back by the interior offset. Type
            ' 2 takes the area's own offsetInterior, type 1 the cabinet's cabOffsetInterior, and
            ' type 3 gets no shift here.
            If INI.Lesen("Design", "RoHFrontAtShelf", iniTelteDex) = "1" Then
                abstandFrontHE = abstandFrontHE + cabAreaIn.cabAreaParameters.offsetInterior
                abstandFrontHE1 = abstandFrontHE1 + cabAreaIn.cabAreaParameters.offsetInterior
            End If
        ElseIf cabParameterList(cabParameterActive).cabRowOfHolesType = 1 Then
            If INI.Lesen("Design", "RoHFrontAtShelf", iniTelteDex) = "1" Then
                abstandFrontHE = abstandFrontHE + cabParameterList(cabParameterActive).cabOffsetInterior
                abstandFrontHE1 = abstandFrontHE1 + cabParameterList(cabParameterActive).cabOffsetInterior
            End If
        End If


        '----------------------------------------------------------------------------------------------------------------------
        'fester abstand zum Korpus
        If cabAreaIn.posZprop > startHEinreihen And cabParameterList(cabParameterActive).cabRowOfHolesType = 1 Then
            ' Type 1 keeps a fixed grid: an area above the origin starts at the origin plus whole
            ' pitches, rounded down. Origin 37, area bottom 400, bottom distance 37 and pitch 32
            ' give Int(400 / 32) = 12, so the start is 37 + 384 = 421.
            startHEinreihen = Int((cabAreaIn.posZprop + cabParameterList(cabParameterActive).cabRowOfHolesDistBottom - startHEinreihen) / abstandHE) * abstandHE + startHEinreihen
        ElseIf cabAreaIn.posZprop > startHEinreihen And (cabParameterList(cabParameterActive).cabRowOfHolesType = 2 Or cabParameterList(cabParameterActive).cabRowOfHolesType = 3) Then
            ' Types 2 and 3 start directly at the area's bottom plus the cabinet bottom distance,
            ' 437 in the same example, with no rounding to the grid.
            startHEinreihen = cabAreaIn.posZprop + cabParameterList(cabParameterActive).cabRowOfHolesDistBottom
        End If

        Dim posLinks As Double
        Dim zwicheneY As Double
        Dim zwicheneZ As Double
        Dim startLinks As Double
        Dim posRechts As Double
        Dim zBinneY As Double
        Dim zBinneZ As Double
        Dim startRechts As Double

        ' Default positions of the left column, at the area's left X, with the front and back rows
        ' measured into the area's depth. Most branches below recompute these from the part they
        ' actually drill into.
        posLinks = cabAreaIn.posXprop
        zwicheneY = cabAreaIn.posYprop + abstandFrontHE
        zwicheneZ = cabAreaIn.posYprop + cabAreaIn.depthprop - abstandBackHE
        startLinks = startHEinreihen

        ' The right column defaults to the area's right X edge and uses the *1 distances.
        posRechts = cabAreaIn.posXprop + cabAreaIn.widthprop
        zBinneY = cabAreaIn.posYprop + abstandFrontHE
        zBinneZ = cabAreaIn.posYprop + cabAreaIn.depthprop - abstandBackHE1
        startRechts = startHEinreihen

        ' startHEinreihen restarts from the area's own bottom plus abstandUnten, dropping the grid
        ' value. startLinks and startRechts keep the grid value unless the area overrides its
        ' bottom distance.
        startHEinreihen = cabAreaIn.posZprop + abstandUnten
        If cabAreaIn.cabAreaParameters.areaRowOfHolesDistBottom <> -1 Then
            startLinks = startHEinreihen
            startRechts = startHEinreihen
        End If
        'When rowofholes contained CabAreas of the wall, the start point is the top of these CabAreas.
        Dim topFirstArea As Double

        '------------------------------------------------
        If cabAreaIn.posZprop > cabParameterList(cabParameterActive).cabAreaList(0).posZprop And checkVersionOK(202316) And cabParameterList(cabParameterActive).cabRowOfHolesStayInDist Then
            ' With cabRowOfHolesStayInDist and checkVersionOK(202316), an area above area 0 snaps
            ' its start down onto the grid counted from area 0's bottom plus abstandUnten. Area 0
            ' at 0, abstandUnten 37, start 437 and pitch 32 give Int(400 / 32) = 12, so the start
            ' becomes 421.
            topFirstArea = cabParameterList(cabParameterActive).cabAreaList(0).posZprop + abstandUnten
            Dim anz As Double = Int((startHEinreihen - topFirstArea) / abstandHE)
            startHEinreihen = topFirstArea + abstandHE * anz
        End If
        '------------------------------------------------
        endHE = cabAreaIn.posZprop + cabAreaIn.heightprop - abstandOben

        ' Left neighbour limits: the column may not rise above the part's top minus the top
        ' distance, nor fall below its bottom plus the bottom distance. Each limit is also bounded
        ' by endHE or startHEinreihen through minWert and maxWert. Only the first listed left part
        ' is consulted.
        If cabAreaIn.idLeftprop.Count > 0 AndAlso cabAreaIn.idLeftprop(0) >= 0 Then
            zMinIV = minWert(cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posZprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthZprop - abstandOben, endHE)
            zMaxIV = maxWert(cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posZprop + abstandUnten, startHEinreihen)
        End If

        ' The same limits for the first right part. zMinV and zMaxV are reused later for the right
        ' column of the bottom area and of level-1 areas.
        If cabAreaIn.idRightprop.Count > 0 AndAlso cabAreaIn.idRightprop(0) >= 0 Then
            zMinV = minWert(cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posZprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthZprop - abstandOben, endHE)
            zMaxV = maxWert(cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posZprop + abstandUnten, startHEinreihen)
        End If

        ' Sloped side, with slA above 5 on cabWall 1 or srA above 5 on cabWall 2 or more, for
        ' types 1 to 3 without equal distribution. The top comes from a vertex height of the right
        ' part's bottom polygon, less the top distance and partType(1)'s thickness.
        If slA > 5 And cabParameterList(cabParameterActive).cabWall = 1 _
            And cabAreaIn.idRightprop.Count > 0 And (cabParameterList(cabParameterActive).cabRowOfHolesType = 1 Or cabParameterList(cabParameterActive).cabRowOfHolesType = 2 Or cabParameterList(cabParameterActive).cabRowOfHolesType = 3) And Not cabParameterList(cabParameterActive).cabRowOfHolesEqualDist Then
            ' A five-vertex polygon is read at index Count - 3 = 2, a six-vertex one at Count - 2
            ' = 4. Any other count leaves zMinIV at its left-neighbour value, or at 0, before the
            ' cap below.
            If cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partPolygonBottom.Count = 5 Then
                zMinIV = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partPolygonBottom.Count - 3).z - abstandOben - cabParameterList(cabParameterActive).partType(1).partTypeThickness
            ElseIf cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partPolygonBottom.Count = 6 Then
                zMinIV = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partPolygonBottom.Count - 2).z - abstandOben - cabParameterList(cabParameterActive).partType(1).partTypeThickness
            End If
            ' All three end heights receive the same capped value, so both columns stop under the
            ' slope.
            zMinIV = minWert(zMinIV, endHE) : zMinV = zMinIV : endHE = zMinIV
        ElseIf srA > 5 And cabParameterList(cabParameterActive).cabWall >= 2 _
            And cabAreaIn.idRightprop.Count > 0 And (cabParameterList(cabParameterActive).cabRowOfHolesType = 1 Or cabParameterList(cabParameterActive).cabRowOfHolesType = 2 Or cabParameterList(cabParameterActive).cabRowOfHolesType = 3) And Not cabParameterList(cabParameterActive).cabRowOfHolesEqualDist Then
            ' For cabWall 2 or more, a six-vertex polygon is read at index Count - 4 = 2 instead
            ' of 4.
            If cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partPolygonBottom.Count = 5 Then
                zMinIV = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partPolygonBottom.Count - 3).z - abstandOben - cabParameterList(cabParameterActive).partType(1).partTypeThickness
            ElseIf cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partPolygonBottom.Count = 6 Then
                zMinIV = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partPolygonBottom.Count - 4).z - abstandOben - cabParameterList(cabParameterActive).partType(1).partTypeThickness
                ' For a part named nameMittelSeite that is longer in X than the area's depth,
                ' partType(1)'s thickness is not subtracted; only the top distance is.
                If cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partName = nameMittelSeite And cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthXprop > cabAreaIn.depthprop Then
                    zMinIV = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partPolygonBottom.Count - 4).z - abstandOben
                End If
            End If
            ' The same three-way cap as in the cabWall 1 branch.
            zMinIV = minWert(zMinIV, endHE) : zMinV = zMinIV : endHE = zMinIV
        End If


        ' For any area with idCAprop 0 or more, start and end are narrowed to the neighbour
        ' limits, and an area with no side part on either side returns here with nothing drawn.
        ' Any exception inside is swallowed, leaving start and end as they were.
        If cabAreaIn.idCAprop >= 0 Then
            '####################################################################
            Try
                If cabAreaIn.idRightprop.Count = 0 And cabAreaIn.idLeftprop.Count = 0 Then
                    Exit Sub
                ElseIf cabAreaIn.idRightprop.Count = 0 Then
                    ' Only a left part exists: its limits alone decide the range.
                    endHE = zMinIV
                    startHEinreihen = zMaxIV

                ElseIf cabAreaIn.idLeftprop.Count = 0 Then
                    endHE = zMinV
                    startHEinreihen = zMaxV

                Else
                    ' Parts on both sides: the column must fit both, so it takes minWert of the
                    ' two tops and maxWert of the two bottoms.
                    endHE = minWert(zMinIV, zMinV)
                    startHEinreihen = maxWert(zMaxIV, zMaxV)
                End If

            Catch ex As Exception
            End Try

        End If

        'Achtung für den Boden auf jeden Fall immer nachpintieren---------------------------
        If posZMin > -1 Then
            ' A range given by the caller (posZMin above -1) replaces every start and end worked
            ' out so far, including both column starts. posZMax is taken as passed, even if it was
            ' left at its default of -1.
            startHEinreihen = posZMin
            endHE = posZMax
            startLinks = posZMin
            startRechts = posZMin
        End If
        '--------------------------------------------------------------------------------------------------------------------
        If abstandHE = 0 Then Exit Sub
        Dim rowOverlap As Double = 0

        ' A negative top distance, with a row type set, a non-sloped cabinet and
        ' checkVersionOK(202349): the end drops by twice |abstandOben|, so it sits |abstandOben|
        ' below the area's top. The start is then moved so that the top hole lands exactly on that
        ' end.
        If abstandOben < 0 And cabParameterList(cabParameterActive).cabRowOfHolesType > 0 And Not cabParameterList(cabParameterActive).isSlopedCab AndAlso checkVersionOK(202349) Then
            endHE -= 2.0 * Abs(abstandOben)
            'unteres loch ganz unten
            Dim anzWerte3 As Integer
            ' The +0.1 lets a hole that falls exactly on the end be counted despite floating-point
            ' rounding.
            anzWerte3 = Int((endHE - startHEinreihen + 0.1) / abstandHE) + 1

            ' Int(x) + 1 always exceeds x, so with a positive pitch rowOverlap is below -0.1. The
            ' start therefore moves down by it and then up one pitch. Start 100, end 500 and pitch
            ' 32 give count 13 and overlap -16, so the start goes to 84 and then 116, and 116 + 12
            ' * 32 = 500.
            rowOverlap = endHE - (startHEinreihen + anzWerte3 * abstandHE)

            startHEinreihen = startHEinreihen + rowOverlap
            If rowOverlap < 0 Then
                startHEinreihen = startHEinreihen + abstandHE
                ' zMaxV follows the new start, so the later recounts of the right column begin
                ' from it.
                zMaxV = startHEinreihen
            End If
        End If

        ' Type 3 snaps the start down onto a grid that begins at startHere. Example with startHere
        ' 37, start 450 and pitch 32: Int(413 / 32) = 12, giving 37 + 384 = 421. This is skipped
        ' when startPelraTo is set and both posZMin and posZMax are above 0.
        If cabParameterList(cabParameterActive).cabRowOfHolesType = 3 AndAlso Not (startPelraTo And posZMin > 0 And posZMax > 0) Then
            startHEinreihen = Int((startHEinreihen - startHere) / abstandHE) * abstandHE + startHere
        End If

        Dim anzWerte As Integer
        ' Number of holes from start to end inclusive at pitch abstandHE. Start 421, end 1509 and
        ' pitch 32 give Int(1088.1 / 32) + 1 = 35. An end below the start gives 0 or less, and
        ' every dirHoles branch below then skips.
        anzWerte = Int((endHE - startHEinreihen + 0.1) / abstandHE) + 1

        ' Three ways to mark the area as holeless: its own noHoles, its parent's noHoles under
        ' type 1, or a first front whose typeID is one of the listed values.
        Dim allAreasNoHoles As Boolean = False
        If cabAreaIn.cabAreaParameters.noHoles Then
            allAreasNoHoles = True
        ElseIf (cabParameterList(cabParameterActive).cabRowOfHolesType = 1 And cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.noHoles) Then
            allAreasNoHoles = True
        ElseIf cabAreaIn.cabAreaParameters.fronts.Count > 0 AndAlso (cabAreaIn.cabAreaParameters.fronts(0).typeID = 907 Or cabAreaIn.cabAreaParameters.fronts(0).typeID = 903 Or cabAreaIn.cabAreaParameters.fronts(0).typeID = 901 Or cabAreaIn.cabAreaParameters.fronts(0).typeID = 5 And cabParameterList(cabParameterActive).cabRowOfHolesNoInGroup <> 999) Then
            ' typeID 5 keeps its holes while startPelraTo is set.
            If Not (cabAreaIn.cabAreaParameters.fronts(0).typeID = 5 And startPelraTo) Then
                ' Reached when the first front's typeID matches. And binds tighter than Or in that
                ' condition, so the cabRowOfHolesNoInGroup <> 999 test applies only to typeID 5;
                ' the other listed typeIDs mark the area whatever that setting is.
                allAreasNoHoles = True
            End If
        End If
        ' A marked area returns for types 2 and 3, or when it has neither horizontal nor vertical
        ' dividers. Type 1 returns on the parent's noHoles, or on its own noHoles at levels below
        ' 3. A marked type-1 area that passes all of these tests carries on.
        If allAreasNoHoles And (cabParameterList(cabParameterActive).cabRowOfHolesType = 2 Or cabParameterList(cabParameterActive).cabRowOfHolesType = 3 Or (cabAreaIn.cabAreaParameters.noHDivider = 0 And cabAreaIn.cabAreaParameters.noVDivider = 0)) Then
            Exit Sub
        ElseIf cabParameterList(cabParameterActive).cabRowOfHolesType = 1 And cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.noHoles Then
            Exit Sub
        ElseIf cabParameterList(cabParameterActive).cabRowOfHolesType = 1 And cabAreaIn.cabAreaParameters.noHoles And cabAreaIn.idLevelprop < 3 Then
            Exit Sub
        Else
            ' Equal distribution centres the holes: half the gap left above the last hole is added
            ' to both starts. Start 100, end 500, pitch 32 and count 13 put the last hole at 484,
            ' leaving a gap of 16, so both starts move up 8. Without equal distribution, both
            ' starts simply become startHEinreihen.
            If cabParameterList(cabParameterActive).cabRowOfHolesEqualDist And cabParameterList(cabParameterActive).cabRowOfHolesType >= 1 Then
                Dim versatz As Double = (endHE - (startHEinreihen + (anzWerte - 1) * abstandHE)) / 2.0
                startLinks = startLinks + versatz
                startRechts = startRechts + versatz
                'Case 1 Abstand nicht vom boden, sonst regalbretter
                If Not startLinks = cabParameterList(cabParameterActive).cabAreaList(0).firstHolePosZ And cabAreaIn.idCAprop > 0 And cabParameterList(cabParameterActive).cabRowOfHolesType = 1 Then
                    Dim anzHoehe = Int((cabAreaIn.posZprop - cabParameterList(cabParameterActive).cabAreaList(0).posZprop) / cabParameterList(cabParameterActive).cabRowOfHolesDist)
                    If anzHoehe > 0 Then
                        startLinks = cabParameterList(cabParameterActive).cabAreaList(0).firstHolePosZ + anzHoehe * cabParameterList(cabParameterActive).cabRowOfHolesDist
                        startRechts = cabParameterList(cabParameterActive).cabAreaList(0).firstHolePosZ + anzHoehe * cabParameterList(cabParameterActive).cabRowOfHolesDist
                    ElseIf Abs(startLinks - cabParameterList(cabParameterActive).cabAreaList(0).firstHolePosZ) < 32 Then
                        ' Reached when not even one pitch lies between the two bottoms and the
                        ' start is less than 32 from area 0's first hole: both starts take that
                        ' hole's height.
                        startLinks = cabParameterList(cabParameterActive).cabAreaList(0).firstHolePosZ
                        startRechts = cabParameterList(cabParameterActive).cabAreaList(0).firstHolePosZ
                    End If
                End If
            Else : startLinks = startHEinreihen : startRechts = startHEinreihen
            End If
            'Case2 immer einreiheneinrichtung
            If cabParameterList(cabParameterActive).cabRowOfHolesType = 1 And cabAreaIn.idCAprop > 0 And cabParameterList(cabParameterActive).cabAreaList(0).firstHolePosZ <> startLinks And cabParameterList(cabParameterActive).cabAreaList(0).posZprop <> cabAreaIn.posZprop Then
                Dim abstandHEBasis As Double = cabParameterList(cabParameterActive).cabRowOfHolesDist
                Dim versatzHoehe = Int((startHEinreihen - cabParameterList(cabParameterActive).cabAreaList(0).firstHolePosZ) / abstandHEBasis) * abstandHEBasis - (startHEinreihen - cabParameterList(cabParameterActive).cabAreaList(0).firstHolePosZ)
                startLinks = startLinks + versatzHoehe
                startRechts = startRechts + versatzHoehe
                If startLinks < startHEinreihen Then startLinks = startLinks + abstandHEBasis : startRechts = startRechts + abstandHEBasis

                ' With equal distribution as well, the start instead sits one pitch above the grid
                ' point at or below the area's bottom. An area bottom of 400 gives Int(400 / 32) +
                ' 1 = 13 pitches, so 37 + 416 = 453.
                If cabParameterList(cabParameterActive).cabRowOfHolesEqualDist And cabParameterList(cabParameterActive).cabRowOfHolesType >= 1 Then
                    'Case 1 Abstand nicht vom boden, sonst regalbretter
                    Dim anzHoehe = Int((cabAreaIn.posZprop - cabParameterList(cabParameterActive).cabAreaList(0).posZprop) / cabParameterList(cabParameterActive).cabRowOfHolesDist) + 1
                    startLinks = cabParameterList(cabParameterActive).cabAreaList(0).firstHolePosZ + anzHoehe * cabParameterList(cabParameterActive).cabRowOfHolesDist
                    startRechts = cabParameterList(cabParameterActive).cabAreaList(0).firstHolePosZ + anzHoehe * cabParameterList(cabParameterActive).cabRowOfHolesDist
                End If
            End If

            ' Each area that gets this far records its left start. Area 0's value is set only
            ' once, by sub-area 1 while area 0 still holds 0, and the type-1 alignments above read
            ' it on later calls.
            cabAreaIn.firstHolePosZ = startLinks
            If cabParameterList(cabParameterActive).cabAreaList(0).firstHolePosZ = 0 And cabAreaIn.idCAprop = 1 Then
                cabParameterList(cabParameterActive).cabAreaList(0).firstHolePosZ = startLinks
            End If
        End If

        Dim reduction As Boolean = False
        Dim zwicheninneY As Double
        Dim zBinneMitte As Double
        Dim zwichen1Z As Double
        Dim zwichenZrechts As Double
        'Fenster ---------------------------------------------------------------------------------------------------------------------------
        If cabAreaIn.idLeftprop.Count > 0 And cabAreaIn.idSubAreaprop < 10 Then

            If cabAreaIn.idLeftprop.Count >= 1 And cabAreaIn.idLeftprop(0) >= 0 Then
                zwichen1Z = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthYprop
                If cabParameterList(cabParameterActive).cabAngleZprop <> 0 Then
                    zwichen1Z = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posXprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthXprop
                End If

                If cabAreaIn.idRightprop.Count <> 0 AndAlso (cabAreaIn.idRightprop.Count >= 1 And cabAreaIn.idRightprop(0) >= 0) Then
                    zwichenZrechts = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthYprop
                    zwichenZrechts = minWert(zwichenZrechts, cabAreaIn.posYprop + cabAreaIn.depthprop)
                    If cabParameterList(cabParameterActive).cabAngleZprop <> 0 Then
                        zwichenZrechts = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posXprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthXprop
                        If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                            zwichenZrechts = minWert(zwichenZrechts, roomWidth + (cabAreaIn.posYprop + cabAreaIn.depthprop))
                        End If
                    End If
                End If
            End If
        End If

        ' noTopLevelAt names another cabinet whose part should carry this area's left rows. When
        ' the area has no left part, it is the cabinet this one snaps to on the left. Otherwise,
        ' when the area has no right part, it is a cabinet from cabParameterActive to maxCab that
        ' snaps onto this one, and the last match wins. -1 means none.
        Dim noTopLevelAt As Integer = -1
        If cabAreaIn.idLeftprop.Count = 0 And cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(0) > -1 Then noTopLevelAt = cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(0)
        If cabAreaIn.idRightprop.Count = 0 And noTopLevelAt = -1 Then
            For i As Integer = cabParameterActive To maxCab
                If cabParameterList(i).cabIDAttachedToSnapLeft(0) = cabParameterActive Then noTopLevelAt = i
            Next
        End If

        ' For types 2 and 3, iniFBBrilevel "1" replaces every front and back distance worked out
        ' above, including front thickness and interior shifts. A usable depth below 185 gives 20
        ' at both ends. Otherwise the front is 44 plus the interior offset and the back is 44;
        ' depth 400 with offset 20 gives 64 and 44.
        If (cabParameterList(cabParameterActive).cabRowOfHolesType = 2 Or cabParameterList(cabParameterActive).cabRowOfHolesType = 3) And iniFBBrilevel = "1" Then
            If cabAreaIn.depthprop - cabAreaIn.cabAreaParameters.offsetInterior < 185 Then
                abstandFrontHE = 20
                abstandFrontHE1 = 20
                abstandBackHE = 20
                abstandBackHE1 = 20
            Else
                abstandFrontHE = 44 + cabAreaIn.cabAreaParameters.offsetInterior
                abstandFrontHE1 = 44 + cabAreaIn.cabAreaParameters.offsetInterior
                abstandBackHE = 44
                abstandBackHE1 = 44
            End If
        End If

        Dim zBMinY As Double
        Dim zBMaxY As Double
        Dim zwicheneX As Double
        Dim zwischeneY As Double
        Dim zwischeninneY As Double
        Dim zwischeninneZ As Double
        Dim zBrechteX As Double
        Dim zBrechteY As Double
        Dim zwischen1Y As Double
        Dim zwischen1Z As Double
        Dim zwischenYrechts As Double
        Dim zwischenZrechts As Double

        ' The left part chosen for the left rows in the next branch; the right rows on a cabWall 1
        ' cabinet later clip their depth range to it. It stays -1 when no left part was drilled.
        Dim computedBottomArea As Integer = -1
        ' Normal areas, holes from the floor: left rows first, then right rows after the
        ' right-hand start and count have been adjusted. Each row is a single Drilling that
        ' carries the start height, anzWerte and abstandHE, not one entry per hole.
        If dirHoles = 0 And cabAreaIn.idSubAreaprop < 10 And anzWerte > 0 Then

            ' No left rows for a type-1 area that is first in its row, is not area 0 and lies
            ' above level 1. There are also none for a type-1 area with directionDividersprop 2.
            ' Both empty branches fall through to the right-hand part.
            If ((cabAreaIn.firstInRowprop And cabAreaIn.idCAprop <> 0 And cabParameterList(cabParameterActive).cabRowOfHolesType = 1 And cabAreaIn.idLevelprop > 1)) Then
            ElseIf (cabAreaIn.directionDividersprop = 2 And cabParameterList(cabParameterActive).cabRowOfHolesType = 1) Then
            Else
                '####################################################################
                If cabAreaIn.idLeftprop.Count = 0 And cabAreaIn.idBackprop.Count >= 1 And noTopLevelAt = -1 Then
                    ' No left part and no attached cabinet: the left rows go onto the first back
                    ' part instead, in that part's own coordinates and at startRechts.
                    zBMinY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posXprop
                    zBMaxY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posXprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthXprop

                    '##################################
                    If cabParameterList(cabParameterActive).cabWall = 1 Then
                        ' cabWall 1 drills from the back part's far X end, tiefeHE toward -X, with
                        ' the front and back rows measured into the part's Y span.
                        zwicheneX = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posXprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthXprop
                        zwischeninneY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + abstandFrontHE
                        zwischeninneZ = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthYprop - abstandBackHE
                        cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zwicheneX, zwischeninneY, startRechts + 0 * abstandHE, zwicheneX - tiefeHE, zwischeninneY, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zwicheneX, zwischeninneZ, startRechts + 0 * abstandHE, zwicheneX - tiefeHE, zwischeninneZ, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))

                        ' Third row: added only when the area is deeper than tiefeMax and both
                        ' tiefeMax and posReihe3HE are positive. On this wall both branches place
                        ' it posReihe3HE from the part's posYprop.
                        If cabAreaIn.depthprop > tiefeMax And posReihe3HE < 1 And posReihe3HE > 0 And tiefeMax > 0 Then
                            zwicheninneY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + posReihe3HE
                            If posReihe3HE = -0.5 Then zwicheninneY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthYprop / 2.0
                            cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zwicheneX, zwicheninneY, startRechts + 0 * abstandHE, zwicheneX - tiefeHE, zwischeninneZ, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        ElseIf cabAreaIn.depthprop > tiefeMax And tiefeMax > 0 And posReihe3HE > 0 Then
                            zwicheninneY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + posReihe3HE
                            If posReihe3HE = -0.5 Then zwicheninneY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthYprop / 2.0
                            cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zwicheneX, zwicheninneY, startRechts + 0 * abstandHE, zwicheneX - tiefeHE, zwischeninneZ, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        End If
                    ElseIf cabParameterList(cabParameterActive).cabWall = 2 Or cabParameterList(cabParameterActive).cabWall = 3 Then
                        ' cabWall 2 or 3 drills from the part's posXprop toward +X. The back
                        ' distance is measured from posYprop and the front one from the far end,
                        ' the reverse of cabWall 1.
                        zwischeneY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posXprop
                        zwischeninneY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + abstandBackHE
                        zwischeninneZ = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthYprop - abstandFrontHE
                        cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zwischeneY, zwischeninneY, startRechts + 0 * abstandHE, zwischeneY + tiefeHE, zwischeninneY, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zwischeneY, zwischeninneZ, startRechts + 0 * abstandHE, zwischeneY + tiefeHE, zwischeninneZ, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        If cabAreaIn.depthprop > tiefeMax And posReihe3HE < 1 And posReihe3HE > 0 And tiefeMax > 0 Then
                            zwicheninneY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + posReihe3HE
                            If posReihe3HE = -0.5 Then zwicheninneY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthYprop / 2.0
                            cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zwischeneY, zwicheninneY, startRechts + 0 * abstandHE, zwischeneY + tiefeHE, zwischeninneZ, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        ElseIf cabAreaIn.depthprop > tiefeMax And tiefeMax > 0 And posReihe3HE > 0 Then
                            zwicheninneY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + posReihe3HE
                            If posReihe3HE = -0.5 Then zwicheninneY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthYprop / 2.0
                            cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zwischeneY, zwicheninneY, startRechts + 0 * abstandHE, zwischeneY + tiefeHE, zwischeninneZ, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        End If
                    Else
                        ' Other walls: the rows run along the back part's X span and are drilled
                        ' into +Y from its posYprop. Only the front position zwicheneY gets a row
                        ' here.
                        zwicheneY = zBMinY + abstandFrontHE
                        zwicheneZ = zBMaxY - abstandBackHE
                        cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zwicheneY, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop, startLinks + 0 * abstandHE, zwicheneY, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 0))


                        ' On this wall the third row depends on the area's width. A fraction
                        ' places it at that share of the width, so posX 0, width 800 and 0.5 give
                        ' 400. A value of 1 or more is measured back from the right edge, so 300
                        ' gives 500. Both are capped by the back part's right end through minWert.
                        If cabAreaIn.widthprop > tiefeMax And posReihe3HE < 1 And posReihe3HE > 0 And tiefeMax > 0 Then
                            zwicheninneY = minWert(cabAreaIn.posXprop + cabAreaIn.widthprop * posReihe3HE, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posXprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthXprop) 'rückenlehne wechsel, boden durch mitte geteilt
                            If posReihe3HE = -0.5 Then zwicheninneY = zwicheneY + (zwicheneZ - zwicheneY) / 2.0
                            cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zwicheninneY, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop, startLinks + 0 * abstandHE, zwicheninneY, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        ElseIf cabAreaIn.widthprop > tiefeMax And tiefeMax > 0 And posReihe3HE > 0 Then
                            zwicheninneY = minWert(cabAreaIn.posXprop + cabAreaIn.widthprop - posReihe3HE, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posXprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthXprop)
                            If posReihe3HE = -0.5 Then zwicheninneY = zwicheneY + (zwicheneZ - zwicheneY) / 2.0
                            cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zwicheninneY, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop, startLinks + 0 * abstandHE, zwicheninneY, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        End If
                    End If


                ElseIf cabAreaIn.idLeftprop.Count = 0 And noTopLevelAt > -1 Then 'cabinet on cab

                    '###################################################################################################
                    Dim areaPart1 As Integer = cabParameterActive
                    ' Attached cabinet: the rows go onto that cabinet's area-0 first right part
                    ' when it has one, otherwise onto part 0 of this cabinet. areaPart1 selects
                    ' whose lists are read and written.
                    Dim idPart1 As Integer = 0
                    If noTopLevelAt > -1 And cabParameterList(noTopLevelAt).cabAreaList(0).idRightprop.Count > 0 Then
                        idPart1 = cabParameterList(noTopLevelAt).cabAreaList(0).idRightprop(0)
                        areaPart1 = noTopLevelAt
                    End If
                    zwischen1Y = cabParameterList(areaPart1).cabPartList(idPart1).posYprop
                    zwischen1Z = cabParameterList(areaPart1).cabPartList(idPart1).posYprop + cabParameterList(areaPart1).cabPartList(idPart1).lengthYprop
                    Dim idBackAt As Integer = -1
                    ' With checkVersionOK(202316), the area's first back part also gets vertical
                    ' columns across its width.
                    If cabAreaIn.idBackprop.Count > 0 And checkVersionOK(202316) Then idBackAt = cabAreaIn.idBackprop(0)

                    ' cabWall 1 maps the part's X extent onto the area's depth axis by negation.
                    ' The front row uses maxWert of the area's front and the negated far end, plus
                    ' the front distance. The back row uses minWert of the area's back and the
                    ' negated start, less the back distance.
                    If cabParameterList(areaPart1).cabWall = 1 Then
                        zwischen1Y = cabParameterList(areaPart1).cabPartList(idPart1).posXprop + cabParameterList(areaPart1).cabPartList(idPart1).lengthXprop
                        zwischen1Z = cabParameterList(areaPart1).cabPartList(idPart1).posXprop
                        zwicheneY = maxWert(cabAreaIn.posYprop, -zwischen1Y) + abstandFrontHE
                        zwicheneZ = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop, -zwischen1Z) - abstandBackHE
                        ' The interior offset is added only when the caller passed a positive
                        ' range: the parent area's offsetInterior if it is positive, else the
                        ' cabinet's. The parent index of this area is looked up in areaPart1's
                        ' area list.
                        If cabParameterList(areaPart1).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior > 0 And posZMax > 0 And posZMin > 0 Then
                            zwicheneY = zwicheneY + cabParameterList(areaPart1).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior
                        ElseIf posZMax > 0 And posZMin > 0 Then
                            zwicheneY = zwicheneY + cabParameterList(areaPart1).cabOffsetInterior
                        End If

                        'nach links auf cabinet
                        Call cabParameterList_cabPartList_partDrillings_AddCabOnCab(areaPart1, idPart1, New Drilling(-zwicheneY, -roomDepth1 + posLinks, startLinks + 0 * abstandHE, -zwicheneY, -roomDepth1 + posLinks - tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        Call cabParameterList_cabPartList_partDrillings_AddCabOnCab(areaPart1, idPart1, New Drilling(-zwicheneZ, -roomDepth1 + posLinks, startLinks + 0 * abstandHE, -zwicheneZ, -roomDepth1 + posLinks - tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        ' Back-part columns appear only when cabRowOfHolesInBackWidth is positive
                        ' and below the area's width. anzBack counts how many such widths fit.
                        ' With more than one and checkVersionOK(202438), that many columns are
                        ' spread evenly; otherwise a single column sits at the area's centre.
                        ' Width 900 and back width 400 give 2 columns, 300 apart, at posX + 300
                        ' and posX + 600.
                        If idBackAt >= 0 And cabParameterList(areaPart1).cabRowOfHolesInBackWidth > 0 And cabParameterList(areaPart1).cabRowOfHolesInBackWidth < cabAreaIn.widthprop Then
                            Dim zBack As Double = -roomDepth1 + (cabAreaIn.posXprop + cabAreaIn.widthprop / 2.0)
                            Dim yBack As Double = cabAreaIn.posYprop + cabAreaIn.depthprop
                            Dim anzBack As Integer = Int(cabAreaIn.widthprop / cabParameterList(areaPart1).cabRowOfHolesInBackWidth)
                            If anzBack > 1 And checkVersionOK(202438) Then
                                zBack = cabAreaIn.posXprop
                                Dim dist As Double = cabAreaIn.widthprop / (anzBack + 1)
                                For i As Integer = 1 To anzBack
                                    Call cabParameterList_cabPartList_partDrillings_Add(areaPart1, idBackAt, New Drilling(-yBack, zBack + dist * i, startLinks + 0 * abstandHE, -yBack - tiefeHE, zBack + dist * i, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                Next
                            Else
                                Call cabParameterList_cabPartList_partDrillings_Add(areaPart1, idBackAt, New Drilling(-yBack, zBack, startLinks + 0 * abstandHE, -yBack - tiefeHE, zBack, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            End If
                        End If
                        ' Third row on the depth axis: a share of the depth from posYprop, or
                        ' posReihe3HE units from it, each capped through minWert by the part's far
                        ' X end.
                        If cabAreaIn.depthprop > tiefeMax And posReihe3HE < 1 And posReihe3HE > 0 And tiefeMax > 0 Then
                            zwicheninneY = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop * posReihe3HE, cabParameterList(areaPart1).cabPartList(idPart1).posXprop + cabParameterList(areaPart1).cabPartList(idPart1).lengthXprop)
                            If posReihe3HE = -0.5 Then zwicheninneY = zwicheneY + (zwicheneZ - zwicheneY) / 2.0
                            Call cabParameterList_cabPartList_partDrillings_AddCabOnCab(areaPart1, idPart1, New Drilling(-zwicheninneY, -roomDepth1 + posLinks, startLinks + 0 * abstandHE, -zwicheninneY, -roomDepth1 + posLinks - tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        ElseIf cabAreaIn.depthprop > tiefeMax And tiefeMax > 0 And posReihe3HE > 0 Then
                            zwicheninneY = minWert(cabAreaIn.posYprop + posReihe3HE, cabParameterList(areaPart1).cabPartList(idPart1).posXprop + cabParameterList(areaPart1).cabPartList(idPart1).lengthXprop)
                            If posReihe3HE = -0.5 Then zwicheninneY = zwicheneY + (zwicheneZ - zwicheneY) / 2.0
                            Call cabParameterList_cabPartList_partDrillings_AddCabOnCab(areaPart1, idPart1, New Drilling(-zwicheninneY, -roomDepth1 + posLinks, startLinks + 0 * abstandHE, -zwicheninneY, -roomDepth1 + posLinks - tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        End If

                    ElseIf cabParameterList(areaPart1).cabWall = 2 Or cabParameterList(areaPart1).cabWall = 3 Then
                        ' cabWall 2 and 3 mirror the part's X extent about roomWidth before the
                        ' same negation. They drill at roomWidth plus the position, from
                        ' -posLinks, tiefeHE toward +Y.
                        zwischen1Y = cabParameterList(areaPart1).cabPartList(idPart1).posXprop
                        zwischen1Z = cabParameterList(areaPart1).cabPartList(idPart1).posXprop + cabParameterList(areaPart1).cabPartList(idPart1).lengthXprop
                        zwischen1Y = roomWidth - zwischen1Y
                        zwischen1Z = roomWidth - zwischen1Z
                        zwicheneY = maxWert(cabAreaIn.posYprop, -zwischen1Y) + abstandFrontHE
                        zwicheneZ = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop, -zwischen1Z) - abstandBackHE
                        If cabParameterList(areaPart1).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior > 0 And posZMax > 0 And posZMin > 0 Then
                            zwicheneY = zwicheneY + cabParameterList(areaPart1).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior
                        ElseIf posZMax > 0 And posZMin > 0 Then
                            zwicheneY = zwicheneY + cabParameterList(areaPart1).cabOffsetInterior
                        End If

                        'nach links auf cabinet
                        Call cabParameterList_cabPartList_partDrillings_AddCabOnCab(areaPart1, idPart1, New Drilling(roomWidth + zwicheneY, -posLinks, startLinks + 0 * abstandHE, roomWidth + zwicheneY, -posLinks + tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        Call cabParameterList_cabPartList_partDrillings_AddCabOnCab(areaPart1, idPart1, New Drilling(roomWidth + zwicheneZ, -posLinks, startLinks + 0 * abstandHE, roomWidth + zwicheneZ, -posLinks + tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        ' Back columns as for cabWall 1, with Y offset by roomWidth and drilling
                        ' toward +X.
                        If idBackAt >= 0 And cabParameterList(areaPart1).cabRowOfHolesInBackWidth > 0 And cabParameterList(areaPart1).cabRowOfHolesInBackWidth < cabAreaIn.widthprop Then
                            Dim zBack As Double = -(cabAreaIn.posXprop + cabAreaIn.widthprop / 2.0)
                            Dim yBack As Double = roomWidth + cabAreaIn.posYprop + cabAreaIn.depthprop
                            Dim anzBack As Integer = Int(cabAreaIn.widthprop / cabParameterList(areaPart1).cabRowOfHolesInBackWidth)
                            If anzBack > 1 And checkVersionOK(202438) Then
                                zBack = cabAreaIn.posXprop
                                Dim dist As Double = cabAreaIn.widthprop / (anzBack + 1)
                                For i As Integer = 1 To anzBack
                                    Call cabParameterList_cabPartList_partDrillings_Add(areaPart1, idBackAt, New Drilling(yBack, zBack + dist * i, startLinks + 0 * abstandHE, yBack + tiefeHE, zBack + dist * i, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                Next
                            Else
                                Call cabParameterList_cabPartList_partDrillings_Add(areaPart1, idBackAt, New Drilling(yBack, zBack, startLinks + 0 * abstandHE, yBack + tiefeHE, zBack, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            End If
                        End If
                        If cabAreaIn.depthprop > tiefeMax And posReihe3HE < 1 And posReihe3HE > 0 And tiefeMax > 0 Then
                            zwicheninneY = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop * posReihe3HE, cabParameterList(areaPart1).cabPartList(idPart1).posXprop)
                            If posReihe3HE = -0.5 Then zwicheninneY = zwicheneY + (zwicheneZ - zwicheneY) / 2.0
                            Call cabParameterList_cabPartList_partDrillings_AddCabOnCab(areaPart1, idPart1, New Drilling(roomWidth + zwicheninneY, -posLinks, startLinks + 0 * abstandHE, roomWidth + zwicheninneY, -posLinks + tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        ElseIf cabAreaIn.depthprop > tiefeMax And tiefeMax > 0 And posReihe3HE > 0 Then
                            zwicheninneY = minWert(cabAreaIn.posYprop + posReihe3HE, cabParameterList(areaPart1).cabPartList(idPart1).posXprop)
                            If posReihe3HE = -0.5 Then zwicheninneY = zwicheneY + (zwicheneZ - zwicheneY) / 2.0
                            Call cabParameterList_cabPartList_partDrillings_AddCabOnCab(areaPart1, idPart1, New Drilling(roomWidth + zwicheninneY, -posLinks, startLinks + 0 * abstandHE, roomWidth + zwicheninneY, -posLinks + tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        End If

                    Else
                        ' Other walls use the part's Y span directly. The front row comes from
                        ' maxWert of the area's front and the part's start, the back row from
                        ' minWert of the area's back and the part's end.
                        zwicheneY = maxWert(cabAreaIn.posYprop, zwischen1Y) + abstandFrontHE
                        zwicheneZ = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop, zwischen1Z) - abstandBackHE

                        If cabParameterList(areaPart1).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior > 0 And posZMax > 0 And posZMin > 0 Then
                            zwicheneY = zwicheneY + cabParameterList(areaPart1).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior
                        ElseIf posZMax > 0 And posZMin > 0 Then
                            zwicheneY = zwicheneY + cabParameterList(areaPart1).cabOffsetInterior
                        End If

                        ' When both distances are negative, the rows are mirrored about the middle
                        ' of the area's depth. posY 0, depth 560 and -32 at both ends give 248 and
                        ' 312.
                        If abstandFrontHE < 0 And abstandBackHE < 0 Then 'minus value für mittel drilling
                            zwicheneY = cabAreaIn.posYprop + cabAreaIn.depthprop / 2.0 + abstandFrontHE
                            zwicheneZ = cabAreaIn.posYprop + cabAreaIn.depthprop / 2.0 - abstandBackHE
                        End If

                        ' Side rows and back columns are added only when the part reaches further
                        ' back than the front row; the third row below is added either way.
                        If zwischen1Z > zwicheneY Then
                            Call cabParameterList_cabPartList_partDrillings_AddCabOnCab(areaPart1, idPart1, New Drilling(posLinks, zwicheneY, startLinks + 0 * abstandHE, posLinks - tiefeHE, zwicheneY, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            Call cabParameterList_cabPartList_partDrillings_AddCabOnCab(areaPart1, idPart1, New Drilling(posLinks, zwicheneZ, startLinks + 0 * abstandHE, posLinks - tiefeHE, zwicheneZ, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            If idBackAt >= 0 And cabParameterList(areaPart1).cabRowOfHolesInBackWidth > 0 And cabParameterList(areaPart1).cabRowOfHolesInBackWidth < cabAreaIn.widthprop Then
                                Dim zBack As Double = cabAreaIn.posXprop + cabAreaIn.widthprop / 2.0
                                Dim yBack As Double = cabAreaIn.posYprop + cabAreaIn.depthprop
                                Dim anzBack As Integer = Int(cabAreaIn.widthprop / cabParameterList(areaPart1).cabRowOfHolesInBackWidth)
                                If anzBack > 1 And checkVersionOK(202438) Then
                                    zBack = cabAreaIn.posXprop
                                    Dim dist As Double = cabAreaIn.widthprop / (anzBack + 1)
                                    For i As Integer = 1 To anzBack
                                        Call cabParameterList_cabPartList_partDrillings_Add(areaPart1, idBackAt, New Drilling(zBack + dist * i, yBack, startLinks + 0 * abstandHE, zBack + dist * i, yBack + tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                    Next
                                Else
                                    Call cabParameterList_cabPartList_partDrillings_Add(areaPart1, idBackAt, New Drilling(zBack, yBack, startLinks + 0 * abstandHE, zBack, yBack + tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                End If
                            End If
                        End If
                        ' Third row as in the cabWall 1 branch, but capped by the part's far Y
                        ' end.
                        If cabAreaIn.depthprop > tiefeMax And posReihe3HE < 1 And posReihe3HE > 0 And tiefeMax > 0 Then
                            zwicheninneY = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop * posReihe3HE, cabParameterList(areaPart1).cabPartList(idPart1).posYprop + cabParameterList(areaPart1).cabPartList(idPart1).lengthYprop)
                            ' An open back shifts the third row, placed by share, back by half the
                            ' depth shortfall: cabDepth 600 and depth 560 give +20.
                            If cabParameterList(areaPart1).cabDetailBack = 0 Then zwicheninneY = zwicheninneY + (cabDepth - cabAreaIn.depthprop) / 2
                            If posReihe3HE = -0.5 Then zwicheninneY = zwicheneY + (zwicheneZ - zwicheneY) / 2.0
                            Call cabParameterList_cabPartList_partDrillings_AddCabOnCab(areaPart1, idPart1, New Drilling(posLinks, zwicheninneY, startLinks + 0 * abstandHE, posLinks - tiefeHE, zwicheninneY, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        ElseIf cabAreaIn.depthprop > tiefeMax And tiefeMax > 0 And posReihe3HE > 0 Then
                            zwicheninneY = minWert(cabAreaIn.posYprop + posReihe3HE, cabParameterList(areaPart1).cabPartList(idPart1).posYprop + cabParameterList(areaPart1).cabPartList(idPart1).lengthYprop)
                            If posReihe3HE = -0.5 Then zwicheninneY = zwicheneY + (zwicheneZ - zwicheneY) / 2.0
                            Call cabParameterList_cabPartList_partDrillings_AddCabOnCab(areaPart1, idPart1, New Drilling(posLinks, zwicheninneY, startLinks + 0 * abstandHE, posLinks - tiefeHE, zwicheninneY, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        End If
                    End If

                ElseIf cabAreaIn.idLeftprop.Count <> 0 Then
                    ' Own left part: the rows go onto it, or onto whichever listed left part spans
                    ' startLinks.
                    If cabAreaIn.idLeftprop.Count >= 1 And cabAreaIn.idLeftprop(0) >= 0 Then
                        zwischen1Y = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posYprop
                        zwischen1Z = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthYprop
                        ' A right part not named nameRW raises the front limit to its posYprop
                        ' through maxWert.
                        If cabAreaIn.idRightprop.Count <> 0 AndAlso cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partName <> nameRW Then zwischen1Y = maxWert(zwischen1Y, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posYprop)

                        ' With several left parts, the one whose Z span strictly contains
                        ' startLinks is drilled. The last such part wins, and the first part is
                        ' kept when none contains it. Parts spanning 0–800 and 800–2000 with
                        ' startLinks 821 choose the second.
                        Dim idLDrilling As Integer = cabAreaIn.idLeftprop(0)
                        If cabAreaIn.idLeftprop.Count > 1 Then
                            For Each id As Integer In cabAreaIn.idLeftprop
                                If Not idLDrilling = id And cabParameterList(cabParameterActive).cabPartList(id).posZprop < startLinks And cabParameterList(cabParameterActive).cabPartList(id).posZprop + cabParameterList(cabParameterActive).cabPartList(id).lengthZprop > startLinks Then idLDrilling = id
                            Next
                        End If

                        ' Remembered for the cabWall 1 right-hand branch further down.
                        computedBottomArea = idLDrilling
                        Dim idBackAt As Integer = -1
                        If cabAreaIn.idBackprop.Count > 0 And checkVersionOK(202316) Then idBackAt = cabAreaIn.idBackprop(0)

                        ' cabWall 1 uses the same negated mapping, offsets, drilling direction and
                        ' back columns as the attached-cabinet branch, but on this cabinet's part.
                        If cabParameterList(cabParameterActive).cabWall = 1 Then
                            zwischen1Y = cabParameterList(cabParameterActive).cabPartList(idLDrilling).posXprop + cabParameterList(cabParameterActive).cabPartList(idLDrilling).lengthXprop
                            zwischen1Z = cabParameterList(cabParameterActive).cabPartList(idLDrilling).posXprop
                            zwicheneY = maxWert(cabAreaIn.posYprop, -zwischen1Y) + abstandFrontHE
                            zwicheneZ = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop, -zwischen1Z) - abstandBackHE
                            If cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior > 0 And posZMax > 0 And posZMin > 0 Then
                                zwicheneY = zwicheneY + cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior
                            ElseIf posZMax > 0 And posZMin > 0 Then
                                zwicheneY = zwicheneY + cabParameterList(cabParameterActive).cabOffsetInterior
                            End If

                            Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idLDrilling, New Drilling(-zwicheneY, -roomDepth1 + posLinks, startLinks + 0 * abstandHE, -zwicheneY, -roomDepth1 + posLinks - tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idLDrilling, New Drilling(-zwicheneZ, -roomDepth1 + posLinks, startLinks + 0 * abstandHE, -zwicheneZ, -roomDepth1 + posLinks - tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            If idBackAt >= 0 And cabParameterList(cabParameterActive).cabRowOfHolesInBackWidth > 0 And cabParameterList(cabParameterActive).cabRowOfHolesInBackWidth < cabAreaIn.widthprop Then
                                Dim zBack As Double = -roomDepth1 + (cabAreaIn.posXprop + cabAreaIn.widthprop / 2.0)
                                Dim yBack As Double = cabAreaIn.posYprop + cabAreaIn.depthprop
                                Dim anzBack As Integer = Int(cabAreaIn.widthprop / cabParameterList(cabParameterActive).cabRowOfHolesInBackWidth)
                                If anzBack > 1 And checkVersionOK(202438) Then
                                    zBack = cabAreaIn.posXprop
                                    Dim dist As Double = cabAreaIn.widthprop / (anzBack + 1)
                                    For i As Integer = 1 To anzBack
                                        Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idBackAt, New Drilling(-yBack, zBack + dist * i, startLinks + 0 * abstandHE, -yBack - tiefeHE, zBack + dist * i, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                    Next
                                Else
                                    Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idBackAt, New Drilling(-yBack, zBack, startLinks + 0 * abstandHE, -yBack - tiefeHE, zBack, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                End If
                            End If
                            If cabAreaIn.depthprop > tiefeMax And posReihe3HE < 1 And posReihe3HE > 0 And tiefeMax > 0 Then
                                zwicheninneY = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop * posReihe3HE, cabParameterList(cabParameterActive).cabPartList(idLDrilling).posXprop + cabParameterList(cabParameterActive).cabPartList(idLDrilling).lengthXprop) 'rückenlehne wechsel, boden durch mitte geteilt
                                If posReihe3HE = -0.5 Then zwicheninneY = zwicheneY + (zwicheneZ - zwicheneY) / 2.0
                                Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idLDrilling, New Drilling(-zwicheninneY, -roomDepth1 + posLinks, startLinks + 0 * abstandHE, -zwicheninneY, -roomDepth1 + posLinks - tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            ElseIf cabAreaIn.depthprop > tiefeMax And tiefeMax > 0 And posReihe3HE > 0 Then
                                zwicheninneY = minWert(cabAreaIn.posYprop + posReihe3HE, cabParameterList(cabParameterActive).cabPartList(idLDrilling).posXprop + cabParameterList(cabParameterActive).cabPartList(idLDrilling).lengthXprop) 'rückenlehne wechsel, boden durch mitte geteilt
                                If posReihe3HE = -0.5 Then zwicheninneY = zwicheneY + (zwicheneZ - zwicheneY) / 2.0
                                Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idLDrilling, New Drilling(-zwicheninneY, -roomDepth1 + posLinks, startLinks + 0 * abstandHE, -zwicheninneY, -roomDepth1 + posLinks - tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            End If

                        ElseIf cabParameterList(cabParameterActive).cabWall = 2 Or cabParameterList(cabParameterActive).cabWall = 3 Then
                            ' cabWall 2 and 3 mirror about roomWidth, as in the attached-cabinet
                            ' branch.
                            zwischen1Y = cabParameterList(cabParameterActive).cabPartList(idLDrilling).posXprop
                            zwischen1Z = cabParameterList(cabParameterActive).cabPartList(idLDrilling).posXprop + cabParameterList(cabParameterActive).cabPartList(idLDrilling).lengthXprop
                            zwischen1Y = roomWidth - zwischen1Y
                            zwischen1Z = roomWidth - zwischen1Z
                            zwicheneY = maxWert(cabAreaIn.posYprop, -zwischen1Y) + abstandFrontHE
                            zwicheneZ = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop, -zwischen1Z) - abstandBackHE
                            If cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior > 0 And posZMax > 0 And posZMin > 0 Then
                                zwicheneY = zwicheneY + cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior
                            ElseIf posZMax > 0 And posZMin > 0 Then
                                zwicheneY = zwicheneY + cabParameterList(cabParameterActive).cabOffsetInterior
                            End If

                            Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idLDrilling, New Drilling(roomWidth + zwicheneY, -posLinks, startLinks + 0 * abstandHE, roomWidth + zwicheneY, -posLinks + tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idLDrilling, New Drilling(roomWidth + zwicheneZ, -posLinks, startLinks + 0 * abstandHE, roomWidth + zwicheneZ, -posLinks + tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            If idBackAt >= 0 And cabParameterList(cabParameterActive).cabRowOfHolesInBackWidth > 0 And cabParameterList(cabParameterActive).cabRowOfHolesInBackWidth < cabAreaIn.widthprop Then
                                Dim zBack As Double = -(cabAreaIn.posXprop + cabAreaIn.widthprop / 2.0)
                                Dim yBack As Double = roomWidth + cabAreaIn.posYprop + cabAreaIn.depthprop
                                Dim anzBack As Integer = Int(cabAreaIn.widthprop / cabParameterList(cabParameterActive).cabRowOfHolesInBackWidth)
                                If anzBack > 1 And checkVersionOK(202438) Then
                                    zBack = cabAreaIn.posXprop
                                    Dim dist As Double = cabAreaIn.widthprop / (anzBack + 1)
                                    For i As Integer = 1 To anzBack
                                        Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idBackAt, New Drilling(yBack, zBack + dist * i, startLinks + 0 * abstandHE, yBack + tiefeHE, zBack + dist * i, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                    Next
                                Else
                                    Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idBackAt, New Drilling(yBack, zBack, startLinks + 0 * abstandHE, yBack + tiefeHE, zBack, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                End If
                            End If

                            If cabAreaIn.depthprop > tiefeMax And posReihe3HE < 1 And posReihe3HE > 0 And tiefeMax > 0 Then
                                zwicheninneY = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop * posReihe3HE, cabParameterList(cabParameterActive).cabPartList(idLDrilling).posXprop) 'rückenlehne wechsel, boden durch mitte geteilt
                                If posReihe3HE = -0.5 Then zwicheninneY = zwicheneY + (zwicheneZ - zwicheneY) / 2.0
                                Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idLDrilling, New Drilling(roomWidth + zwicheninneY, -posLinks, startLinks + 0 * abstandHE, roomWidth + zwicheninneY, -posLinks + tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            ElseIf cabAreaIn.depthprop > tiefeMax And tiefeMax > 0 And posReihe3HE > 0 Then
                                zwicheninneY = minWert(cabAreaIn.posYprop + posReihe3HE, cabParameterList(cabParameterActive).cabPartList(idLDrilling).posXprop) 'rückenlehne wechsel, boden durch mitte geteilt
                                If posReihe3HE = -0.5 Then zwicheninneY = zwicheneY + (zwicheneZ - zwicheneY) / 2.0
                                Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idLDrilling, New Drilling(roomWidth + zwicheninneY, -posLinks, startLinks + 0 * abstandHE, roomWidth + zwicheninneY, -posLinks + tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            End If

                        Else
                            ' Other walls: the front limit is worked out as before, but a right
                            ' end angle (cabEndRightprop 1 with a positive
                            ' cabEndRightAngleDistWidthprop) takes minWert instead, which lets the
                            ' row start ahead of the part.
                            zwicheneY = maxWert(cabAreaIn.posYprop, zwischen1Y) + abstandFrontHE
                            If cabParameterList(cabParameterActive).cabEndRightprop = 1 And cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop > 0 Then
                                zwicheneY = minWert(cabAreaIn.posYprop, zwischen1Y) + abstandFrontHE
                            End If
                            zwicheneZ = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop, zwischen1Z) - abstandBackHE

                            ' Here the parent's offsetInterior is reduced by the area's
                            ' overlapHorizontalFront; the cabinet fallback is not.
                            If cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior > 0 And posZMax > 0 And posZMin > 0 Then
                                zwicheneY = zwicheneY + cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior - cabAreaIn.cabAreaParameters.overlapHorizontalFront
                            ElseIf posZMax > 0 And posZMin > 0 Then
                                zwicheneY = zwicheneY + cabParameterList(cabParameterActive).cabOffsetInterior
                            End If

                            If abstandFrontHE < 0 And abstandBackHE < 0 Then 'minus value für mittel drilling
                                zwicheneY = cabAreaIn.posYprop + cabAreaIn.depthprop / 2.0 + abstandFrontHE
                                zwicheneZ = cabAreaIn.posYprop + cabAreaIn.depthprop / 2.0 - abstandBackHE
                            End If

                            ' As in the attached branch, the side rows and back columns need the
                            ' part to reach past the front row.
                            If zwischen1Z > zwicheneY Then
                                Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idLDrilling, New Drilling(posLinks, zwicheneY, startLinks + 0 * abstandHE, posLinks - tiefeHE, zwicheneY, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idLDrilling, New Drilling(posLinks, zwicheneZ, startLinks + 0 * abstandHE, posLinks - tiefeHE, zwicheneZ, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                If idBackAt >= 0 And cabParameterList(cabParameterActive).cabRowOfHolesInBackWidth > 0 And cabParameterList(cabParameterActive).cabRowOfHolesInBackWidth < cabAreaIn.widthprop Then
                                    Dim zBack As Double = cabAreaIn.posXprop + cabAreaIn.widthprop / 2.0
                                    Dim yBack As Double = cabAreaIn.posYprop + cabAreaIn.depthprop
                                    Dim anzBack As Integer = Int(cabAreaIn.widthprop / cabParameterList(cabParameterActive).cabRowOfHolesInBackWidth)
                                    If anzBack > 1 And checkVersionOK(202438) Then
                                        zBack = cabAreaIn.posXprop
                                        Dim dist As Double = cabAreaIn.widthprop / (anzBack + 1)
                                        For i As Integer = 1 To anzBack
                                            Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idBackAt, New Drilling(zBack + dist * i, yBack, startLinks + 0 * abstandHE, zBack + dist * i, yBack + tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                        Next
                                    Else
                                        Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idBackAt, New Drilling(zBack, yBack, startLinks + 0 * abstandHE, zBack, yBack + tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                    End If
                                End If
                            End If
                            If cabAreaIn.depthprop > tiefeMax And posReihe3HE < 1 And posReihe3HE > 0 And tiefeMax > 0 Then
                                zwicheninneY = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop * posReihe3HE, cabParameterList(cabParameterActive).cabPartList(idLDrilling).posYprop + cabParameterList(cabParameterActive).cabPartList(idLDrilling).lengthYprop) 'rückenlehne wechsel, boden durch mitte geteilt
                                If cabParameterList(cabParameterActive).cabDetailBack = 0 Then zwicheninneY = zwicheninneY + (cabDepth - cabAreaIn.depthprop) / 2
                                If posReihe3HE = -0.5 Then zwicheninneY = zwicheneY + (zwicheneZ - zwicheneY) / 2.0
                                Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idLDrilling, New Drilling(posLinks, zwicheninneY, startLinks + 0 * abstandHE, posLinks - tiefeHE, zwicheninneY, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            ElseIf cabAreaIn.depthprop > tiefeMax And tiefeMax > 0 And posReihe3HE > 0 Then
                                zwicheninneY = minWert(cabAreaIn.posYprop + posReihe3HE, cabParameterList(cabParameterActive).cabPartList(idLDrilling).posYprop + cabParameterList(cabParameterActive).cabPartList(idLDrilling).lengthYprop) 'rückenlehne wechsel, boden durch mitte geteilt
                                If posReihe3HE = -0.5 Then zwicheninneY = zwicheneY + (zwicheneZ - zwicheneY) / 2.0
                                Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idLDrilling, New Drilling(posLinks, zwicheninneY, startLinks + 0 * abstandHE, posLinks - tiefeHE, zwicheninneY, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            End If
                        End If
                    End If

                End If
            End If

            'Nur für Bodenregal von einer hinter der anderen
            If cabAreaIn.idCAprop = 0 And cabAreaIn.idRightprop.Count > 0 Then
                ' Bottom area with a right part: when cabParaNoVDprop is positive, the right
                ' column's end follows the right part's limit zMinV outright; otherwise minWert
                ' also applies endHE.
                If cabParameterList(cabParameterActive).cabParaNoVDprop > 0 Then
                    endHE = zMinV
                Else
                    endHE = minWert(zMinV, endHE)
                End If

                ' For types 1 and 2, the start is placed above zMaxV by the remainder of the
                ' distance modulo the pitch. Start 437, zMaxV 400 and pitch 32 give 405.
                If cabParameterList(cabParameterActive).cabRowOfHolesType < 3 Then
                    Dim rst2 As Double = Abs(startHEinreihen - zMaxV) Mod abstandHE
                    startHEinreihen = zMaxV + rst2
                End If
                ' This recount has no +0.1 tolerance: start 405, end 1500 and pitch 32 give
                ' Int(1095 / 32) + 1 = 35. Only startRechts moves, so the left rows already drawn
                ' keep their own start.
                anzWerte = Int((endHE - startHEinreihen) / abstandHE) + 1
                startRechts = startHEinreihen
                ' Equal distribution recentres the right column within its own range.
                If cabParameterList(cabParameterActive).cabRowOfHolesEqualDist And cabParameterList(cabParameterActive).cabRowOfHolesType >= 1 Then
                    Dim versatz As Double = (endHE - (startHEinreihen + (anzWerte - 1) * abstandHE)) / 2.0
                    startRechts = startRechts + versatz
                End If
            ElseIf cabAreaIn.idLevelprop = 1 And cabAreaIn.idRightprop.Count > 0 And cabParameterList(cabParameterActive).cabRowOfHolesType >= 1 Then

                ' Level-1 area with a right part and a row type: the same end rule applies, using
                ' the area's noVDivider. For types 1 and 2 the start moves to the right part's
                ' bottom limit zMaxV.
                If cabAreaIn.cabAreaParameters.noVDivider > 0 Then
                    endHE = zMinV
                Else
                    endHE = minWert(zMinV, endHE)
                End If
                If cabParameterList(cabParameterActive).cabRowOfHolesType < 3 Then startHEinreihen = zMaxV
                ' A type-2 area under a holeless parent is marked here, which keeps the earlier
                ' hole count instead of recounting.
                If cabParameterList(cabParameterActive).cabRowOfHolesType = 2 And cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.noHoles Then allAreasNoHoles = True
                ' If the range has become inverted and the caller gave a range, posZMin and
                ' posZMax are used instead.
                If endHE < startHEinreihen And posZMin >= 0 And posZMax > 0 Then
                    startHEinreihen = posZMin
                    endHE = posZMax
                End If
                If Not allAreasNoHoles Then anzWerte = Int((endHE - startHEinreihen) / abstandHE) + 1
                ' startRechts changes only here, under equal distribution; otherwise it keeps its
                ' earlier value while the count follows the new range.
                If cabParameterList(cabParameterActive).cabRowOfHolesEqualDist And cabParameterList(cabParameterActive).cabRowOfHolesType >= 1 Then
                    Dim versatz As Double = (endHE - (startHEinreihen + (anzWerte - 1) * abstandHE)) / 2.0
                    startRechts = startHEinreihen + versatz
                End If
            End If

            'korrektur bei zwei reihen
            If cabParameterList(cabParameterActive).cabRowOfHolesType = 3 AndAlso startHEinreihen <> cabAreaIn.firstHolePosZ Then
                ' The right column then starts where the left start was recorded on the area
                ' above.
                startRechts = cabAreaIn.firstHolePosZ
            End If

            '---------------------------------------------------------------------------------------------------nur für ausgewählte
            If cabAreaIn.lastInRowprop And cabAreaIn.idCAprop <> 0 And cabParameterList(cabParameterActive).cabRowOfHolesType = 1 And cabAreaIn.idLevelprop > 1 Then
                ' This branch and the next draw no right rows. They cover a type-1 area that is
                ' last in its row, is not area 0 and lies above level 1, and a type-1 area with
                ' directionDividersprop 2.
                cabAreaIn.idLevelprop = cabAreaIn.idLevelprop
                '-----------------------------------------------------------------------------------------------------------------------------
            ElseIf cabAreaIn.directionDividersprop = 2 And cabParameterList(cabParameterActive).cabRowOfHolesType = 1 Then


            Else

                '#################################################################################################################
                If cabAreaIn.idRightprop.Count = 0 And cabAreaIn.idBackprop.Count >= 1 And noTopLevelAt = -1 Then
                    ' No right part and no attached cabinet: the right rows go onto the first back
                    ' part, mirroring the left-side back-part branch with startRechts and the *1
                    ' distances.
                    zBMinY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posXprop
                    zBMaxY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posXprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthXprop

                    '##################################
                    If cabParameterList(cabParameterActive).cabWall = 1 Then
                        zBrechteX = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posXprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthXprop
                        zBinneY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + abstandFrontHE
                        zBinneZ = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthYprop - abstandBackHE
                        cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zBrechteX, zBinneY, startRechts + 0 * abstandHE, zBrechteX - tiefeHE, zBinneY, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zBrechteX, zBinneZ, startRechts + 0 * abstandHE, zBrechteX - tiefeHE, zBinneZ, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))

                        If cabAreaIn.depthprop > tiefeMax And posReihe3HE < 1 And posReihe3HE > 0 And tiefeMax > 0 Then
                            zwicheninneY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + posReihe3HE
                            If posReihe3HE = -0.5 Then zwicheninneY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthYprop / 2.0
                            cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zBrechteX, zwicheninneY, startRechts + 0 * abstandHE, zBrechteX - tiefeHE, zBinneZ, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        ElseIf cabAreaIn.depthprop > tiefeMax And tiefeMax > 0 And posReihe3HE > 0 Then
                            zwicheninneY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + posReihe3HE
                            If posReihe3HE = -0.5 Then zwicheninneY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthYprop / 2.0
                            cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zBrechteX, zwicheninneY, startRechts + 0 * abstandHE, zBrechteX - tiefeHE, zBinneZ, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        End If
                    ElseIf cabParameterList(cabParameterActive).cabWall = 2 Or cabParameterList(cabParameterActive).cabWall = 3 Then
                        zBrechteY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posXprop
                        zBinneY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + abstandBackHE
                        zBinneZ = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthYprop - abstandFrontHE
                        cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zBrechteY, zBinneY, startRechts + 0 * abstandHE, zBrechteY + tiefeHE, zBinneY, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zBrechteY, zBinneZ, startRechts + 0 * abstandHE, zBrechteY + tiefeHE, zBinneZ, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))

                        If cabAreaIn.depthprop > tiefeMax And posReihe3HE < 1 And posReihe3HE > 0 And tiefeMax > 0 Then
                            zwicheninneY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + posReihe3HE
                            If posReihe3HE = -0.5 Then zwicheninneY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthYprop / 2.0
                            cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zBrechteY, zwicheninneY, startRechts + 0 * abstandHE, zBrechteY + tiefeHE, zBinneZ, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        ElseIf cabAreaIn.depthprop > tiefeMax And tiefeMax > 0 And posReihe3HE > 0 Then
                            zwicheninneY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + posReihe3HE
                            If posReihe3HE = -0.5 Then zwicheninneY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthYprop / 2.0
                            cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zBrechteY, zwicheninneY, startRechts + 0 * abstandHE, zBrechteY + tiefeHE, zBinneZ, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        End If
                    Else
                        ' Other walls: the front row is measured from the back part's right end
                        ' and the back position from its left end; only the front row is drilled.
                        zBinneY = zBMaxY - abstandFrontHE1
                        zBinneZ = zBMinY + abstandBackHE1
                        cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zBinneY, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop, startRechts + 0 * abstandHE, zBinneY, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + tiefeHE, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 0))


                        If cabAreaIn.widthprop > tiefeMax And posReihe3HE < 1 And posReihe3HE > 0 And tiefeMax > 0 Then
                            zBinneMitte = minWert(cabAreaIn.posXprop + cabAreaIn.widthprop * posReihe3HE, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posXprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthXprop) 'rückenlehne wechsel, boden durch mitte geteilt
                            If posReihe3HE = -0.5 Then zBinneMitte = zBinneY + (zBinneZ - zBinneY) / 2.0
                            cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zBinneMitte, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop, startRechts + 0 * abstandHE, zBinneMitte, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + tiefeHE, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        ElseIf cabAreaIn.widthprop > tiefeMax And tiefeMax > 0 And posReihe3HE > 0 Then
                            zBinneMitte = minWert(cabAreaIn.posXprop + cabAreaIn.widthprop - posReihe3HE, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posXprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthXprop) 'rückenlehne wechsel, boden durch mitte geteilt
                            If posReihe3HE = -0.5 Then zBinneMitte = zBinneY + (zBinneZ - zBinneY) / 2.0
                            cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zBinneMitte, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop, startRechts + 0 * abstandHE, zBinneMitte, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posYprop + tiefeHE, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                        End If
                    End If

                ElseIf cabAreaIn.idRightprop.Count <> 0 Then

                    ' Own right part: the part to drill is chosen like the left one, by which
                    ' listed part's Z span contains startRechts.
                    If cabAreaIn.idRightprop.Count >= 1 And cabAreaIn.idRightprop(0) >= 0 Then
                        zwischenYrechts = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posYprop
                        zwischenZrechts = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthYprop
                        ' A left part not named nameRW raises the front limit through maxWert.
                        If cabAreaIn.idLeftprop.Count <> 0 AndAlso cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).partName <> nameRW Then zwischenYrechts = maxWert(zwischenYrechts, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posYprop)

                        Dim idRDrilling As Integer = cabAreaIn.idRightprop(0)
                        If cabAreaIn.idRightprop.Count > 1 Then
                            For Each id As Integer In cabAreaIn.idRightprop
                                If Not idRDrilling = id And cabParameterList(cabParameterActive).cabPartList(id).posZprop < startRechts And cabParameterList(cabParameterActive).cabPartList(id).posZprop + cabParameterList(cabParameterActive).cabPartList(id).lengthZprop > startRechts Then idRDrilling = id
                            Next
                        End If

                        ' cabWall 1 right side: when a left part was drilled, the right part's X
                        ' range is narrowed to that part's range. Its lower end is raised only if
                        ' that left part is longer than 100.
                        If cabParameterList(cabParameterActive).cabWall = 1 Then
                            zwischenYrechts = cabParameterList(cabParameterActive).cabPartList(idRDrilling).posXprop + cabParameterList(cabParameterActive).cabPartList(idRDrilling).lengthXprop
                            Dim extraMaxY As Double = 10000
                            Dim extraMinY As Double = 10000
                            zwischenZrechts = cabParameterList(cabParameterActive).cabPartList(idRDrilling).posXprop
                            If computedBottomArea >= 0 Then
                                extraMaxY = cabParameterList(cabParameterActive).cabPartList(computedBottomArea).posXprop + cabParameterList(cabParameterActive).cabPartList(computedBottomArea).lengthXprop
                                extraMinY = cabParameterList(cabParameterActive).cabPartList(computedBottomArea).posXprop
                                If extraMaxY < zwischenYrechts Then zwischenYrechts = extraMaxY
                                If extraMinY > zwischenZrechts And cabParameterList(cabParameterActive).cabPartList(computedBottomArea).lengthXprop > 100.0 Then zwischenZrechts = extraMinY
                            End If
                            ' Same mapping as on the left, with the *1 distances. Drilling goes
                            ' tiefeHE toward +Y, the opposite way from the left rows.
                            zBinneY = maxWert(cabAreaIn.posYprop, -zwischenYrechts) + abstandFrontHE1
                            zBinneZ = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop, -zwischenZrechts) - abstandBackHE1
                            If cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior > 0 And posZMax > 0 And posZMin > 0 Then
                                zBinneY = zBinneY + cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior
                            ElseIf posZMax > 0 And posZMin > 0 Then
                                zBinneY = zBinneY + cabParameterList(cabParameterActive).cabOffsetInterior
                            End If

                            Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idRDrilling, New Drilling(-zBinneY, -roomDepth1 + posRechts, startRechts + 0 * abstandHE, -zBinneY, -roomDepth1 + posRechts + tiefeHE, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idRDrilling, New Drilling(-zBinneZ, -roomDepth1 + posRechts, startRechts + 0 * abstandHE, -zBinneZ, -roomDepth1 + posRechts + tiefeHE, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            If cabAreaIn.depthprop > tiefeMax And posReihe3HE < 1 And posReihe3HE > 0 And tiefeMax > 0 Then
                                zBinneMitte = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop * posReihe3HE, cabParameterList(cabParameterActive).cabPartList(idRDrilling).posXprop + cabParameterList(cabParameterActive).cabPartList(idRDrilling).lengthXprop)
                                If posReihe3HE = -0.5 Then zBinneMitte = zBinneY + (zBinneZ - zBinneY) / 2.0
                                Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idRDrilling, New Drilling(-zBinneMitte, -roomDepth1 + posRechts, startRechts + 0 * abstandHE, -zBinneMitte, -roomDepth1 + posRechts + tiefeHE, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            ElseIf cabAreaIn.depthprop > tiefeMax And tiefeMax > 0 And posReihe3HE > 0 Then
                                zBinneMitte = minWert(cabAreaIn.posYprop + posReihe3HE, cabParameterList(cabParameterActive).cabPartList(idRDrilling).posXprop + cabParameterList(cabParameterActive).cabPartList(idRDrilling).lengthXprop)
                                If posReihe3HE = -0.5 Then zBinneMitte = zBinneY + (zBinneZ - zBinneY) / 2.0
                                Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idRDrilling, New Drilling(-zBinneMitte, -roomDepth1 + posRechts, startRechts + 0 * abstandHE, -zBinneMitte, -roomDepth1 + posRechts + tiefeHE, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            End If

                        ElseIf cabParameterList(cabParameterActive).cabWall = 2 Or cabParameterList(cabParameterActive).cabWall = 3 Then
                            ' cabWall 2 and 3 mirror about roomWidth and drill toward -Y, again
                            ' opposite to the left side.
                            zwischenYrechts = cabParameterList(cabParameterActive).cabPartList(idRDrilling).posXprop
                            zwischenZrechts = cabParameterList(cabParameterActive).cabPartList(idRDrilling).posXprop + cabParameterList(cabParameterActive).cabPartList(idRDrilling).lengthXprop
                            zwischenYrechts = roomWidth - zwischenYrechts
                            zwischenZrechts = roomWidth - zwischenZrechts
                            zBinneY = maxWert(cabAreaIn.posYprop, -zwischenYrechts) + abstandFrontHE1
                            zBinneZ = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop, -zwischenZrechts) - abstandBackHE1
                            If cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior > 0 And posZMax > 0 And posZMin > 0 Then
                                zBinneY = zBinneY + cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior
                            ElseIf posZMax > 0 And posZMin > 0 Then
                                zBinneY = zBinneY + cabParameterList(cabParameterActive).cabOffsetInterior
                            End If

                            Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idRDrilling, New Drilling(roomWidth + zBinneY, -posRechts, startRechts + 0 * abstandHE, roomWidth + zBinneY, -posRechts - tiefeHE, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idRDrilling, New Drilling(roomWidth + zBinneZ, -posRechts, startRechts + 0 * abstandHE, roomWidth + zBinneZ, -posRechts - tiefeHE, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))


                            If cabAreaIn.depthprop > tiefeMax And posReihe3HE < 1 And posReihe3HE > 0 And tiefeMax > 0 Then
                                zBinneMitte = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop * posReihe3HE, cabParameterList(cabParameterActive).cabPartList(idRDrilling).posXprop)
                                If posReihe3HE = -0.5 Then zBinneMitte = zBinneY + (zBinneZ - zBinneY) / 2.0
                                Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idRDrilling, New Drilling(roomWidth + zBinneMitte, -posRechts, startRechts + 0 * abstandHE, roomWidth + zBinneMitte, -posRechts - tiefeHE, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            ElseIf cabAreaIn.depthprop > tiefeMax And tiefeMax > 0 And posReihe3HE > 0 Then
                                zBinneMitte = minWert(cabAreaIn.posYprop + posReihe3HE, cabParameterList(cabParameterActive).cabPartList(idRDrilling).posXprop)
                                If posReihe3HE = -0.5 Then zBinneMitte = zBinneY + (zBinneZ - zBinneY) / 2.0
                                Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idRDrilling, New Drilling(roomWidth + zBinneMitte, -posRechts, startRechts + 0 * abstandHE, roomWidth + zBinneMitte, -posRechts - tiefeHE, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            End If

                        Else
                            ' Other walls: the front limit comes from maxWert of the area's front
                            ' and the right part's start, or from minWert when there is a left end
                            ' angle.
                            zBinneY = maxWert(cabAreaIn.posYprop, zwischenYrechts) + abstandFrontHE1
                            If cabParameterList(cabParameterActive).cabEndLeftprop = 1 And cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthprop > 0 Then
                                zBinneY = minWert(cabAreaIn.posYprop, zwischenYrechts) + abstandFrontHE1
                            End If

                            If cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior > 0 And posZMax > 0 And posZMin > 0 Then
                                zBinneY = zBinneY + cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior - cabAreaIn.cabAreaParameters.overlapHorizontalFront
                            ElseIf posZMax > 0 And posZMin > 0 Then
                                zBinneY = zBinneY + cabParameterList(cabParameterActive).cabOffsetInterior
                            End If

                            ' The back row uses minWert of the area's back and the right part's
                            ' end, less the *1 back distance. When the area reaches further back
                            ' than the part, the cabinet's cabRowOfHolesDistBack replaces any area
                            ' override.
                            zBinneZ = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop, cabParameterList(cabParameterActive).cabPartList(idRDrilling).posYprop + cabParameterList(cabParameterActive).cabPartList(idRDrilling).lengthYprop) - abstandBackHE1

                            If cabAreaIn.posYprop + cabAreaIn.depthprop > cabParameterList(cabParameterActive).cabPartList(idRDrilling).posYprop + cabParameterList(cabParameterActive).cabPartList(idRDrilling).lengthYprop Then
                                zBinneZ = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop, cabParameterList(cabParameterActive).cabPartList(idRDrilling).posYprop + cabParameterList(cabParameterActive).cabPartList(idRDrilling).lengthYprop) - cabParameterList(cabParameterActive).cabRowOfHolesDistBack
                            End If
                            If reduction Then
                                zBinneZ = cabParameterList(cabParameterActive).cabPartList(idRDrilling).posYprop + cabParameterList(cabParameterActive).cabPartList(idRDrilling).lengthYprop - abstandBackHE1
                            End If

                            ' When both *1 distances are negative, the rows are mirrored about the
                            ' middle of the depth, as on the left.
                            If abstandFrontHE1 < 0 And abstandBackHE1 < 0 Then 'minus value for middle drilling
                                zBinneY = cabAreaIn.posYprop + cabAreaIn.depthprop / 2.0 + abstandFrontHE1
                                zBinneZ = cabAreaIn.posYprop + cabAreaIn.depthprop / 2.0 - abstandBackHE1
                            End If
                            ' Side rows only when the right part ends behind the front row; they
                            ' are drilled toward +X.
                            If zwischenZrechts > zBinneY Then
                                Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idRDrilling, New Drilling(posRechts, zBinneY, startRechts + 0 * abstandHE, posRechts + tiefeHE, zBinneY, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 0))
                                Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idRDrilling, New Drilling(posRechts, zBinneZ, startRechts + 0 * abstandHE, posRechts + tiefeHE, zBinneZ, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 0))
                            End If
                            If cabAreaIn.depthprop > tiefeMax And posReihe3HE < 1 And posReihe3HE > 0 And tiefeMax > 0 Then
                                zBinneMitte = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop * posReihe3HE, cabParameterList(cabParameterActive).cabPartList(idRDrilling).posYprop + cabParameterList(cabParameterActive).cabPartList(idRDrilling).lengthYprop) 'rückenlehne wechsel, boden durch mitte geteilt
                                If cabParameterList(cabParameterActive).cabDetailBack = 0 Then zBinneMitte = zBinneMitte + (cabDepth - cabAreaIn.depthprop) / 2
                                If posReihe3HE = -0.5 Then zBinneMitte = zBinneY + (zBinneZ - zBinneY) / 2.0
                                Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idRDrilling, New Drilling(posRechts, zBinneMitte, startRechts + 0 * abstandHE, posRechts + tiefeHE, zBinneMitte, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            ElseIf cabAreaIn.depthprop > tiefeMax And tiefeMax > 0 And posReihe3HE > 0 Then
                                zBinneMitte = minWert(cabAreaIn.posYprop + posReihe3HE, cabParameterList(cabParameterActive).cabPartList(idRDrilling).posYprop + cabParameterList(cabParameterActive).cabPartList(idRDrilling).lengthYprop) 'rückenlehne wechsel, boden durch mitte geteilt
                                If posReihe3HE = -0.5 Then zBinneMitte = zBinneY + (zBinneZ - zBinneY) / 2.0
                                Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idRDrilling, New Drilling(posRechts, zBinneMitte, startRechts + 0 * abstandHE, posRechts + tiefeHE, zBinneMitte, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            End If
                        End If
                    End If
                End If
            End If

        ElseIf dirHoles = 0 And cabAreaIn.idSubAreaprop >= 10 And anzWerte > 0 Then 'part 2 with between parts
            ' Areas with idSubAreaprop 10 or more. cabIDLevel0 counts the back parts of area
            ' cabIDLevel1 - 1, or stays 0 when cabIDLevel1 is 0 or less. For left rows, the
            ' first-in-row skip here also requires the area not to be last in its row.
            Dim cabIDLevel0 As Integer = 0
            If cabAreaIn.cabAreaParameters.cabIDLevel1 > 0 Then cabIDLevel0 = cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.cabAreaParameters.cabIDLevel1 - 1).idBackprop.Count
            'left fenster
            If ((cabAreaIn.firstInRowprop And Not cabAreaIn.lastInRowprop And cabParameterList(cabParameterActive).cabRowOfHolesType = 1 And cabAreaIn.idLevelprop > 1)) Then
            ElseIf (cabAreaIn.directionDividersprop = 2 And cabParameterList(cabParameterActive).cabRowOfHolesType = 1) Then
            Else
                ' Left rows are skipped when the area has no back or front part, the type is not
                ' 0, area idCAprop - 1 has no back part and cabIDLevel0 is 0. And evaluates all of
                ' these tests, so idCAprop must be at least 1 whenever a left part exists.
                If cabAreaIn.idLeftprop.Count <> 0 AndAlso Not (cabAreaIn.idBackprop.Count = 0 And cabAreaIn.idFrontprop.Count = 0 And cabParameterList(cabParameterActive).cabRowOfHolesType <> 0 And cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idCAprop - 1).idBackprop.Count = 0 And cabIDLevel0 = 0) Then 'Kommt davon wenn es kein Regalfach gibt und das Regal nur oben reinschiebt, dann gibt es immer noch das Bodenregal
                    If cabAreaIn.idLeftprop.Count >= 1 And cabAreaIn.idLeftprop(0) >= 0 Then
                        zwischen1Y = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posYprop
                        zwischen1Z = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthYprop
                        Dim idBackAt As Integer = -1
                        ' Back columns go onto the first back part of area idParentCAprop - 1, and
                        ' only when the parent index is above 0 and checkVersionOK(202316) holds.
                        If cabAreaIn.idParentCAprop > 0 Then
                            With cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop - 1)
                                If .idBackprop.Count > 0 And checkVersionOK(202316) Then idBackAt = .idBackprop(0)
                            End With
                        End If
                        If cabParameterList(cabParameterActive).cabWall = 1 Then
                            zwischen1Z = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posXprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthXprop
                            zwischen1Y = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posXprop
                            zwicheneY = maxWert(cabAreaIn.posYprop, zwischen1Y) + abstandFrontHE
                            zwicheneZ = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop, zwischen1Z) - abstandBackHE
                            ' cabWall 1 takes the row positions from the area alone: the front row
                            ' at the area's back end less the front distance, the back row at
                            ' posYprop plus the back distance. The interior offset is subtracted
                            ' rather than added.
                            zwicheneY = cabAreaIn.posYprop + cabAreaIn.depthprop - abstandFrontHE
                            zwicheneZ = cabAreaIn.posYprop + abstandBackHE
                            If cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior > 0 And posZMax > 0 And posZMin > 0 Then
                                zwicheneY = zwicheneY - cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior
                            ElseIf posZMax > 0 And posZMin > 0 Then
                                zwicheneY = zwicheneY - cabParameterList(cabParameterActive).cabOffsetInterior
                            End If
                            ' Added straight to the first left part's partDrillings, not through
                            ' the helper used for the normal areas.
                            cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).partDrillings.Add(New Drilling(-zwicheneY, -roomDepth1 + posLinks, startLinks + 0 * abstandHE, -zwicheneY, -roomDepth1 + posLinks - tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).partDrillings.Add(New Drilling(-zwicheneZ, -roomDepth1 + posLinks, startLinks + 0 * abstandHE, -zwicheneZ, -roomDepth1 + posLinks - tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            If idBackAt >= 0 And cabParameterList(cabParameterActive).cabRowOfHolesInBackWidth > 0 And cabParameterList(cabParameterActive).cabRowOfHolesInBackWidth < cabAreaIn.widthprop Then
                                Dim zBack As Double = -roomDepth1 + (cabAreaIn.posXprop + cabAreaIn.widthprop / 2.0)
                                Dim yBack As Double = cabAreaIn.posYprop
                                Dim anzBack As Integer = Int(cabAreaIn.widthprop / cabParameterList(cabParameterActive).cabRowOfHolesInBackWidth)
                                If anzBack > 1 And checkVersionOK(202438) Then
                                    zBack = cabAreaIn.posXprop
                                    Dim dist As Double = cabAreaIn.widthprop / (anzBack + 1)
                                    For i As Integer = 1 To anzBack
                                        Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idBackAt, New Drilling(-yBack, zBack + dist * i, startLinks + 0 * abstandHE, -yBack + tiefeHE, zBack + dist * i, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                    Next
                                Else
                                    Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idBackAt, New Drilling(-yBack, zBack, startLinks + 0 * abstandHE, -yBack + tiefeHE, zBack, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                End If
                            End If
                            ' In this section the third row only needs depth above a positive
                            ' tiefeMax. Values below 1, including 0 and negatives, take the share
                            ' branch, and values of 1 or more take the other.
                            If cabAreaIn.depthprop > tiefeMax And posReihe3HE < 1 And tiefeMax > 0 Then
                                zwicheninneY = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop * posReihe3HE, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthYprop)
                                If posReihe3HE = -0.5 Then zBinneMitte = zBinneY + (zBinneZ - zBinneY) / 2.0
                                cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).partDrillings.Add(New Drilling(posLinks, zwicheninneY, startLinks + 0 * abstandHE, posLinks - tiefeHE, zwicheninneY, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            ElseIf cabAreaIn.depthprop > tiefeMax And tiefeMax > 0 Then
                                zwicheninneY = minWert(cabAreaIn.posYprop + posReihe3HE, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthYprop)
                                If posReihe3HE = -0.5 Then zBinneMitte = zBinneY + (zBinneZ - zBinneY) / 2.0
                                cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).partDrillings.Add(New Drilling(posLinks, zwicheninneY, startLinks + 0 * abstandHE, posLinks - tiefeHE, zwicheninneY, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            End If
                        ElseIf cabParameterList(cabParameterActive).cabWall = 2 Or cabParameterList(cabParameterActive).cabWall = 3 Then
                            ' cabWall 2 and 3 mirror about roomWidth; this branch applies no
                            ' interior offset.
                            zwischen1Y = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posXprop
                            zwischen1Z = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posXprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthXprop
                            zwischen1Y = roomWidth - zwischen1Y
                            zwischen1Z = roomWidth - zwischen1Z
                            zwicheneY = maxWert(cabAreaIn.posYprop, -zwischen1Y) + abstandFrontHE
                            zwicheneZ = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop, -zwischen1Z) - abstandBackHE
                            cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).partDrillings.Add(New Drilling(roomWidth + zwicheneY, -posLinks, startLinks + 0 * abstandHE, roomWidth + zwicheneY, -posLinks + tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).partDrillings.Add(New Drilling(roomWidth + zwicheneZ, -posLinks, startLinks + 0 * abstandHE, roomWidth + zwicheneZ, -posLinks + tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            If cabAreaIn.depthprop > tiefeMax And posReihe3HE < 1 And tiefeMax > 0 Then
                                zwicheninneY = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop * posReihe3HE, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthYprop)
                                If posReihe3HE = -0.5 Then zBinneMitte = zBinneY + (zBinneZ - zBinneY) / 2.0
                                cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).partDrillings.Add(New Drilling(posLinks, zwicheninneY, startLinks + 0 * abstandHE, posLinks - tiefeHE, zwicheninneY, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            ElseIf cabAreaIn.depthprop > tiefeMax And tiefeMax > 0 Then
                                zwicheninneY = minWert(cabAreaIn.posYprop + posReihe3HE, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthYprop)
                                If posReihe3HE = -0.5 Then zBinneMitte = zBinneY + (zBinneZ - zBinneY) / 2.0
                                cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).partDrillings.Add(New Drilling(posLinks, zwicheninneY, startLinks + 0 * abstandHE, posLinks - tiefeHE, zwicheninneY, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            End If
                        Else
                            'Einzelne Löcher kurz nicht ganz am Rand, aber Lochreihe geht über ganze länge
                            zwicheneY = maxWert(cabAreaIn.posYprop, zwischen1Y) + abstandBackHE
                            ' Other walls swap the distances: the row at the part's start uses the
                            ' back distance and the row at its end uses the front distance.
                            zwicheneZ = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop, zwischen1Z) - abstandFrontHE
                            Dim idLeftAt As Integer = cabAreaIn.idLeftprop(0)
                            ' The first left part is drilled only if its posX plus thickness lies
                            ' within 0.1 of posLinks; otherwise the last listed left part is used.
                            If Abs(cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posXprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).partThickness - posLinks) > 0.1 Then idLeftAt = cabAreaIn.idLeftprop.Last
                            cabParameterList(cabParameterActive).cabPartList(idLeftAt).partDrillings.Add(New Drilling(posLinks, zwicheneY, startLinks + 0 * abstandHE, posLinks - tiefeHE, zwicheneY, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            cabParameterList(cabParameterActive).cabPartList(idLeftAt).partDrillings.Add(New Drilling(posLinks, zwicheneZ, startLinks + 0 * abstandHE, posLinks - tiefeHE, zwicheneZ, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))

                            ' Back columns here sit at the area's front posYprop and are drilled
                            ' toward -Y.
                            If idBackAt >= 0 And cabParameterList(cabParameterActive).cabRowOfHolesInBackWidth > 0 And cabParameterList(cabParameterActive).cabRowOfHolesInBackWidth < cabAreaIn.widthprop Then
                                Dim zBack As Double = cabAreaIn.posXprop + cabAreaIn.widthprop / 2.0
                                Dim yBack As Double = cabAreaIn.posYprop
                                Dim anzBack As Integer = Int(cabAreaIn.widthprop / cabParameterList(cabParameterActive).cabRowOfHolesInBackWidth)
                                If anzBack > 1 And checkVersionOK(202438) Then
                                    zBack = cabAreaIn.posXprop
                                    Dim dist As Double = cabAreaIn.widthprop / (anzBack + 1)
                                    For i As Integer = 1 To anzBack
                                        Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idBackAt, New Drilling(zBack + dist * i, yBack, startLinks + 0 * abstandHE, zBack + dist * i, yBack - tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                    Next
                                Else
                                    Call cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idBackAt, New Drilling(zBack, yBack, startLinks + 0 * abstandHE, zBack, yBack - tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                End If
                            End If
                            If cabAreaIn.depthprop > tiefeMax And posReihe3HE < 1 And tiefeMax > 0 Then
                                zwicheninneY = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop * posReihe3HE, cabParameterList(cabParameterActive).cabPartList(idLeftAt).posYprop + cabParameterList(cabParameterActive).cabPartList(idLeftAt).lengthYprop) 'rückenlehne wechsel, boden durch mitte geteilt
                                If posReihe3HE = -0.5 Then zBinneMitte = zBinneY + (zBinneZ - zBinneY) / 2.0
                                cabParameterList(cabParameterActive).cabPartList(idLeftAt).partDrillings.Add(New Drilling(posLinks, zwicheninneY, startLinks + 0 * abstandHE, posLinks - tiefeHE, zwicheninneY, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            ElseIf cabAreaIn.depthprop > tiefeMax And tiefeMax > 0 Then
                                zwicheninneY = minWert(cabAreaIn.posYprop + posReihe3HE, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(idLeftAt).lengthYprop) 'rückenlehne wechsel, boden durch mitte geteilt
                                If posReihe3HE = -0.5 Then zBinneMitte = zBinneY + (zBinneZ - zBinneY) / 2.0
                                cabParameterList(cabParameterActive).cabPartList(idLeftAt).partDrillings.Add(New Drilling(posLinks, zwicheninneY, startLinks + 0 * abstandHE, posLinks - tiefeHE, zwicheninneY, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            End If

                        End If
                    End If
                End If
            End If


            '##############################################################################################################
            If Not (cabAreaIn.lastInRowprop And Not cabAreaIn.firstInRowprop And cabParameterList(cabParameterActive).cabRowOfHolesType = 1 And cabAreaIn.idLevelprop > 1) Then
                ' Right rows are skipped for a type-1 area above level 1 that is last but not
                ' first in its row, and for type 1 with directionDividersprop 2.
                If Not (cabAreaIn.directionDividersprop = 2 And cabParameterList(cabParameterActive).cabRowOfHolesType = 1) Then
                    'right fenster
                    If cabAreaIn.idRightprop.Count <> 0 AndAlso Not (cabAreaIn.idBackprop.Count = 0 And cabAreaIn.idFrontprop.Count = 0 And cabParameterList(cabParameterActive).cabRowOfHolesType <> 0 And cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idCAprop - 1).idBackprop.Count = 0 And cabIDLevel0 = 0) Then 'Kommt davon wenn es kein Regalfach gibt und das Regal nur oben reinschiebt, dann gibt es immer noch das Bodenregal
                        ' The same skip for missing back and front parts as on the left, with the
                        ' same need for idCAprop to be at least 1.
                        If cabAreaIn.idRightprop.Count >= 1 And cabAreaIn.idRightprop(0) >= 0 Then
                            zwischenYrechts = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posYprop
                            zwischenZrechts = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthYprop

                            If cabParameterList(cabParameterActive).cabWall = 1 Then
                                zwischenYrechts = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posXprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthXprop
                                zwischenZrechts = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posXprop
                                zBinneY = maxWert(cabAreaIn.posYprop, -zwischenYrechts) + abstandFrontHE1
                                zBinneZ = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop, -zwischenZrechts) - abstandBackHE1
                                ' As on the left, the positions come from the area and the
                                ' interior offset is subtracted; drilling goes toward +Y.
                                zBinneY = cabAreaIn.posYprop + cabAreaIn.depthprop - abstandFrontHE1
                                zBinneZ = cabAreaIn.posYprop + abstandBackHE1
                                If cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior > 0 And posZMax > 0 And posZMin > 0 Then
                                    zBinneY = zBinneY - cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior
                                ElseIf posZMax > 0 And posZMin > 0 Then
                                    zBinneY = zBinneY - cabParameterList(cabParameterActive).cabOffsetInterior
                                End If
                                cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partDrillings.Add(New Drilling(-zBinneY, -roomDepth1 + posRechts, startRechts + 0 * abstandHE, -zBinneY, -roomDepth1 + posRechts + tiefeHE, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partDrillings.Add(New Drilling(-zBinneZ, -roomDepth1 + posRechts, startRechts + 0 * abstandHE, -zBinneZ, -roomDepth1 + posRechts + tiefeHE, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                If cabAreaIn.depthprop > tiefeMax And posReihe3HE < 1 And tiefeMax > 0 Then
                                    zBinneMitte = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop * posReihe3HE, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthYprop)
                                    If posReihe3HE = -0.5 Then zBinneMitte = zBinneY + (zBinneZ - zBinneY) / 2.0
                                    cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partDrillings.Add(New Drilling(posRechts, zBinneMitte, startRechts + 0 * abstandHE, posRechts - tiefeHE, zBinneMitte, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                ElseIf cabAreaIn.depthprop > tiefeMax And tiefeMax > 0 Then
                                    zBinneMitte = minWert(cabAreaIn.posYprop + posReihe3HE, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthYprop)
                                    If posReihe3HE = -0.5 Then zBinneMitte = zBinneY + (zBinneZ - zBinneY) / 2.0
                                    cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partDrillings.Add(New Drilling(posRechts, zBinneMitte, startRechts + 0 * abstandHE, posRechts - tiefeHE, zBinneMitte, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                End If
                            ElseIf cabParameterList(cabParameterActive).cabWall = 2 Or cabParameterList(cabParameterActive).cabWall = 3 Then
                                zwischenYrechts = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posXprop
                                zwischenZrechts = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posXprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthXprop
                                zwischenYrechts = roomWidth - zwischenYrechts
                                zwischenZrechts = roomWidth - zwischenZrechts
                                zBinneY = maxWert(cabAreaIn.posYprop, -zwischenYrechts) + abstandFrontHE1
                                zBinneZ = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop, -zwischenZrechts) - abstandBackHE1
                                cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partDrillings.Add(New Drilling(roomWidth + zBinneY, -posRechts, startRechts + 0 * abstandHE, roomWidth + zBinneY, -posRechts - tiefeHE, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partDrillings.Add(New Drilling(roomWidth + zBinneZ, -posRechts, startRechts + 0 * abstandHE, roomWidth + zBinneZ, -posRechts - tiefeHE, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                If cabAreaIn.depthprop > tiefeMax And posReihe3HE < 1 And tiefeMax > 0 Then
                                    zBinneMitte = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop * posReihe3HE, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthYprop)
                                    If posReihe3HE = -0.5 Then zBinneMitte = zBinneY + (zBinneZ - zBinneY) / 2.0
                                    cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partDrillings.Add(New Drilling(posRechts, zBinneMitte, startRechts + 0 * abstandHE, posRechts - tiefeHE, zBinneMitte, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                ElseIf cabAreaIn.depthprop > tiefeMax And tiefeMax > 0 Then
                                    zBinneMitte = minWert(cabAreaIn.posYprop + posReihe3HE, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthYprop)
                                    If posReihe3HE = -0.5 Then zBinneMitte = zBinneY + (zBinneZ - zBinneY) / 2.0
                                    cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partDrillings.Add(New Drilling(posRechts, zBinneMitte, startRechts + 0 * abstandHE, posRechts - tiefeHE, zBinneMitte, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                End If
                            Else
                                ' Other walls clip to the right part's Y span with swapped
                                ' distances and drill toward +X.
                                zBinneY = maxWert(cabAreaIn.posYprop, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posYprop) + abstandBackHE1
                                zBinneZ = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthYprop) - abstandFrontHE1
                                Dim idRightAt As Integer = cabAreaIn.idRightprop(0)
                                ' The first right part is kept only if its posX is within 0.1 of
                                ' posRechts; otherwise the last listed one is used.
                                If Abs(cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posXprop - posRechts) > 0.1 Then idRightAt = cabAreaIn.idRightprop.Last
                                cabParameterList(cabParameterActive).cabPartList(idRightAt).partDrillings.Add(New Drilling(posRechts, zBinneY, startRechts + 0 * abstandHE, posRechts + tiefeHE, zBinneY, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 0))
                                cabParameterList(cabParameterActive).cabPartList(idRightAt).partDrillings.Add(New Drilling(posRechts, zBinneZ, startRechts + 0 * abstandHE, posRechts + tiefeHE, zBinneZ, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 0))
                                If cabAreaIn.depthprop > tiefeMax And posReihe3HE < 1 And tiefeMax > 0 Then
                                    zBinneMitte = minWert(cabAreaIn.posYprop + cabAreaIn.depthprop * posReihe3HE, cabParameterList(cabParameterActive).cabPartList(idRightAt).posYprop + cabParameterList(cabParameterActive).cabPartList(idRightAt).lengthYprop)
                                    If posReihe3HE = -0.5 Then zBinneMitte = zBinneY + (zBinneZ - zBinneY) / 2.0
                                    cabParameterList(cabParameterActive).cabPartList(idRightAt).partDrillings.Add(New Drilling(posRechts, zBinneMitte, startRechts + 0 * abstandHE, posRechts + tiefeHE, zBinneMitte, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                ElseIf cabAreaIn.depthprop > tiefeMax And tiefeMax > 0 Then
                                    zBinneMitte = minWert(cabAreaIn.posYprop + posReihe3HE, cabParameterList(cabParameterActive).cabPartList(idRightAt).posYprop + cabParameterList(cabParameterActive).cabPartList(idRightAt).lengthYprop)
                                    If posReihe3HE = -0.5 Then zBinneMitte = zBinneY + (zBinneZ - zBinneY) / 2.0
                                    cabParameterList(cabParameterActive).cabPartList(idRightAt).partDrillings.Add(New Drilling(posRechts, zBinneMitte, startRechts + 0 * abstandHE, posRechts + tiefeHE, zBinneMitte, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        ElseIf dirHoles = 1 And cabAreaIn.idSubAreaprop < 10 And anzWerte > 0 Then
            ' dirHoles 1: rows on the area's front part, running along X, with posLinks and
            ' posRechts now holding the area's front and back Y. Area 0 takes its front Y from
            ' area firstAreaIDLeft when that is set.
            posLinks = cabAreaIn.posYprop
            posRechts = cabAreaIn.posYprop + cabAreaIn.depthprop
            If cabAreaIn.idCAprop = 0 And cabParameterList(cabParameterActive).firstAreaIDLeft >= 0 Then
                posLinks = cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).firstAreaIDLeft).posYprop
            End If


            ' Pick the part to drill: none for area 0 without fronts. Otherwise the last own front
            ' part is used, switched to the first when the last one's idPartStr contains "_front"
            ' or "_Rahmen" or when it is longer in X than cabEndLeftDepthprop.
            Dim idFrontAt As Integer = -1
            If cabAreaIn.idFrontprop.Count = 0 And cabAreaIn.idCAprop = 0 Then
            Else
                If cabAreaIn.idFrontprop.Count > 0 Then
                    idFrontAt = cabAreaIn.idFrontprop.Last
                    If (cabParameterList(cabParameterActive).cabPartList(idFrontAt).idPartStr.Contains("_front") Or cabParameterList(cabParameterActive).cabPartList(idFrontAt).idPartStr.Contains("_Rahmen")) Or (cabParameterList(cabParameterActive).cabPartList(idFrontAt).lengthXprop > cabParameterList(cabParameterActive).cabEndLeftDepthprop) Then  'langes teil ist front
                        idFrontAt = cabAreaIn.idFrontprop.First
                    End If
                ElseIf cabAreaIn.idFrontprop.Count = 0 And cabAreaIn.lastInRowprop And cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idCAprop - 1).idSubAreaprop = 1 Then
                    ' Without own fronts, a last-in-row area following a sub-area-1 area takes
                    ' that area's last back part. Otherwise it takes the parent's first front, and
                    ' failing that the first front of area firstAreaIDLeft.
                    idFrontAt = cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idCAprop - 1).idBackprop.Last
                ElseIf cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idFrontprop.Count > 0 Then
                    idFrontAt = cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idFrontprop.First
                ElseIf cabParameterList(cabParameterActive).firstAreaIDLeft >= 0 AndAlso cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).firstAreaIDLeft).idFrontprop.Count > 0 Then
                    idFrontAt = cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).firstAreaIDLeft).idFrontprop.First
                End If
            End If
            If idFrontAt <> -1 Then

                ' Skipped for type-1 first-in-row areas above 0 that are not firstAreaIDLeft and
                ' whose front part is not named nameSeiteLinks, and for type 1 with
                ' directionDividersprop 2.
                If ((cabAreaIn.firstInRowprop And cabParameterList(cabParameterActive).cabPartList(idFrontAt).partName <> nameSeiteLinks) And Not cabAreaIn.idCAprop = cabParameterList(cabParameterActive).firstAreaIDLeft And cabParameterList(cabParameterActive).cabRowOfHolesType = 1 And cabAreaIn.idCAprop > 0) Then

                ElseIf (cabAreaIn.directionDividersprop = 2 And cabParameterList(cabParameterActive).cabRowOfHolesType = 1) Then
                Else
                    If idFrontAt >= 0 Then
                        ' cabWall 1, 2 and 3 add nothing here; only other walls are drilled.
                        If cabParameterList(cabParameterActive).cabWall = 1 Then 'global Begradigen!!

                        ElseIf cabParameterList(cabParameterActive).cabWall = 2 Or cabParameterList(cabParameterActive).cabWall = 3 Then

                        Else
                            ' The rows span the overlap of the area's and the part's X ranges, the
                            ' near row offset by the back distance and the far row by the front
                            ' distance.
                            zwicheneY = maxWert(cabAreaIn.posXprop, cabParameterList(cabParameterActive).cabPartList(idFrontAt).posXprop) + abstandBackHE
                            zwicheneZ = minWert(cabAreaIn.posXprop + cabAreaIn.widthprop, cabParameterList(cabParameterActive).cabPartList(idFrontAt).posXprop + cabParameterList(cabParameterActive).cabPartList(idFrontAt).lengthXprop) - abstandFrontHE

                            If posZMin >= 0 And posZMax > 0 Then
                                ' With a caller range and a top part, the far row is limited by an
                                ' X vertex of the top's bottom polygon: vertex 2 of idTopprop(0),
                                ' or, for typeOfTop 6, vertex 1 of the part just before it.
                                If cabAreaIn.idTopprop.Count > 0 Then
                                    If cabAreaIn.cabAreaParameters.typeOfTop = 6 Then
                                        zwicheneZ = minWert(cabAreaIn.posXprop + cabAreaIn.widthprop, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0) - 1).partPolygonBottom(1).x) - abstandFrontHE
                                    Else
                                        zwicheneZ = minWert(cabAreaIn.posXprop + cabAreaIn.widthprop, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partPolygonBottom(2).x) - abstandFrontHE
                                    End If
                                End If
                                ' Type 0 with firstAreaIDLeft set drills from the part's back face
                                ' and drops the bottom and top distances. Otherwise posLinks is
                                ' only pulled back to that face if it lies beyond it.
                                If cabParameterList(cabParameterActive).firstAreaIDLeft >= 0 And cabParameterList(cabParameterActive).cabRowOfHolesType = 0 Then
                                    posLinks = cabParameterList(cabParameterActive).cabPartList(idFrontAt).posYprop + cabParameterList(cabParameterActive).cabPartList(idFrontAt).lengthYprop
                                    abstandUnten = 0
                                    abstandOben = 0
                                ElseIf posLinks > cabParameterList(cabParameterActive).cabPartList(idFrontAt).posYprop + cabParameterList(cabParameterActive).cabPartList(idFrontAt).lengthYprop Then
                                    posLinks = cabParameterList(cabParameterActive).cabPartList(idFrontAt).posYprop + cabParameterList(cabParameterActive).cabPartList(idFrontAt).lengthYprop 'wegen keller zweite reihe
                                End If
                                ' The caller's range is then inset by the bottom and top
                                ' distances, and the left start follows it.
                                startHEinreihen = startHEinreihen + abstandUnten
                                endHE = endHE - abstandOben
                                startLinks = startHEinreihen
                            Else
                                If posLinks > cabParameterList(cabParameterActive).cabPartList(idFrontAt).posYprop + cabParameterList(cabParameterActive).cabPartList(idFrontAt).lengthYprop Then posLinks = cabParameterList(cabParameterActive).cabPartList(idFrontAt).posYprop + cabParameterList(cabParameterActive).cabPartList(idFrontAt).lengthYprop 'wegen keller zweite reihe
                                ' Without a caller range, the near row stays at least
                                ' cabRowOfHolesDistFront from the part's posXprop, and start and
                                ' end come from the area.
                                If zwicheneY < cabParameterList(cabParameterActive).cabPartList(idFrontAt).posXprop + cabParameterList(cabParameterActive).cabRowOfHolesDistFront Then zwicheneY = cabParameterList(cabParameterActive).cabPartList(idFrontAt).posXprop + cabParameterList(cabParameterActive).cabRowOfHolesDistFront
                                startHEinreihen = cabAreaIn.posZprop + abstandUnten
                                endHE = cabAreaIn.posZprop + cabAreaIn.heightprop - abstandOben
                            End If
                            ' The cabinet's interior offset pulls the far row in only with a
                            ' positive caller range and no positive parent offsetInterior.
                            If Not (cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior > 0 And posZMax > 0 And posZMin > 0) Then
                                If posZMax > 0 And posZMin > 0 Then zwicheneZ = zwicheneZ - cabParameterList(cabParameterActive).cabOffsetInterior
                            End If

                            ' Recounted without the +0.1 tolerance.
                            anzWerte = Int((endHE - startHEinreihen) / abstandHE) + 1

                            'Begrenzung unten für den boden bis seitenhöhe
                            Dim seite4zahlhöhe As Double = maxHeightatXLeft(zwicheneY, zwicheneZ, 1, 0.0, slSZ, slA) - abstandOben
                            ' On a sloped left side (slA above 0.001), the count is cut to the
                            ' height maxHeightatXLeft reports for the span, less the top distance,
                            ' with no +1 added. Height 1000, start 421 and pitch 32 give Int(579 /
                            ' 32) = 18.
                            If slA > 0.001 And seite4zahlhöhe < endHE Then
                                anzWerte = Int((seite4zahlhöhe - startHEinreihen) / abstandHE)
                            End If

                            ' Drilled into the front part from posLinks toward -Y, one Drilling
                            ' per row.
                            cabParameterList(cabParameterActive).cabPartList(idFrontAt).partDrillings.Add(New Drilling(zwicheneY, posLinks, startLinks + 0 * abstandHE, zwicheneY, posLinks - tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            cabParameterList(cabParameterActive).cabPartList(idFrontAt).partDrillings.Add(New Drilling(zwicheneZ, posLinks, startLinks + 0 * abstandHE, zwicheneZ, posLinks - tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))

                        End If
                    End If
                End If
            End If


            '###############################################################################################################################
            If Not (cabAreaIn.lastInRowprop And Not (cabAreaIn.idCAprop = cabParameterList(cabParameterActive).lastAreaIDLeft) And cabParameterList(cabParameterActive).cabRowOfHolesType = 1) Then
                ' Back-part rows are skipped for type-1 last-in-row areas other than
                ' lastAreaIDLeft, and for type 1 with directionDividersprop 2. Only a single back
                ' part not named nameRW is drilled.
                If Not (cabAreaIn.directionDividersprop = 2 And cabParameterList(cabParameterActive).cabRowOfHolesType = 1) Then

                    If cabAreaIn.idBackprop.Count = 1 Then 'sollte immer nur ein teil hinten sein
                        If cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partName <> nameRW Then

                            ' The rows cover the overlap of the area's and the back part's X
                            ' ranges, with the *1 distances, and are drilled into +Y from
                            ' posRechts.
                            zBinneY = maxWert(cabAreaIn.posXprop, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posXprop) + abstandBackHE1
                            zBinneZ = minWert(cabAreaIn.posXprop + cabAreaIn.widthprop, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posXprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthXprop) - abstandFrontHE1
                            Dim seite4zahlhöhe As Double = maxHeightatXLeft(zBinneY, zBinneZ, 1, 0.0, slSZ, slA) - abstandOben

                            ' Here any slA above 0 triggers the sloped cap.
                            If slA > 0.0 And seite4zahlhöhe < endHE Then
                                anzWerte = Int((seite4zahlhöhe - startHEinreihen) / abstandHE)
                            End If
                            cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zBinneY, posRechts, startRechts + 0 * abstandHE, zBinneY, posRechts + tiefeHE, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 0))
                            cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zBinneZ, posRechts, startRechts + 0 * abstandHE, zBinneZ, posRechts + tiefeHE, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 0))


                            ' The third row here is drilled on the first left part, so the area
                            ' needs a left part when it is wider than a positive tiefeMax. Shares
                            ' place the row at that share of the width from posXprop.
                            If cabAreaIn.widthprop > tiefeMax And posReihe3HE < 1 And tiefeMax > 0 Then
                                zwicheninneY = cabAreaIn.posXprop + cabAreaIn.widthprop * posReihe3HE
                                cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).partDrillings.Add(New Drilling(zwicheninneY, posLinks, startLinks + 0 * abstandHE, zwicheninneY - tiefeHE, posLinks, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            ElseIf cabAreaIn.widthprop > tiefeMax And tiefeMax > 0 Then
                                zwicheninneY = minWert(cabAreaIn.posXprop + posReihe3HE, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthYprop)
                                cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).partDrillings.Add(New Drilling(zwicheninneY, posLinks, startLinks + 0 * abstandHE, zwicheninneY - tiefeHE, posLinks, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            End If
                        End If
                    End If
                End If
            End If


        ElseIf dirHoles = 2 And cabAreaIn.idSubAreaprop < 10 And anzWerte > 0 Then
            ' dirHoles 2: the right-hand counterpart, using firstAreaIDRight, lastAreaIDRight,
            ' maxHeightatXRight and srA.
            posLinks = cabAreaIn.posYprop
            posRechts = cabAreaIn.posYprop + cabAreaIn.depthprop
            If cabAreaIn.idCAprop = 0 And cabParameterList(cabParameterActive).firstAreaIDRight >= 0 Then
                posLinks = cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).firstAreaIDRight).posYprop
            End If

            ' Front part: the last own one, else the parent's first, else the grandparent's first.
            Dim idFrontAt As Integer = -1
            If cabAreaIn.idFrontprop.Count > 0 Then
                idFrontAt = cabAreaIn.idFrontprop.Last
            ElseIf cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idFrontprop.Count > 0 Then
                idFrontAt = cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idFrontprop.First
            ElseIf cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idParentCAprop).idFrontprop.Count > 0 Then
                idFrontAt = cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idParentCAprop).idFrontprop.First
            End If

            ' Skipped for type-1 first-in-row areas above 0 other than firstAreaIDRight and the
            ' area after it, and for type 1 with directionDividersprop 2.
            If ((cabAreaIn.firstInRowprop And Not cabAreaIn.idCAprop = cabParameterList(cabParameterActive).firstAreaIDRight And Not cabAreaIn.idCAprop = cabParameterList(cabParameterActive).firstAreaIDRight + 1 And cabParameterList(cabParameterActive).cabRowOfHolesType = 1 And cabAreaIn.idCAprop > 0)) Then
            ElseIf (cabAreaIn.directionDividersprop = 2 And cabParameterList(cabParameterActive).cabRowOfHolesType = 1) Then
            Else
                If idFrontAt <> -1 Then
                    If idFrontAt >= 0 Then
                        ' A part oriented "YZ" puts the near row after its far X end.
                        If cabParameterList(cabParameterActive).cabPartList(idFrontAt).partOrientation = "YZ" Then
                            zwicheneY = maxWert(cabAreaIn.posXprop, cabParameterList(cabParameterActive).cabPartList(idFrontAt).posXprop + cabParameterList(cabParameterActive).cabPartList(idFrontAt).lengthXprop) + abstandFrontHE

                        Else
                            ' Otherwise the near row starts from maxWert of the area's right end
                            ' less its depth and the part's posX. With a caller range and a top
                            ' part whose typeOfTop is not 7, it is instead offset by the top's Y
                            ' distance from area 0: top posY 300 and area 0 at 280 give deltaY 20.
                            ' A negative difference is taken again from bottom-polygon vertex 1.
                            If posZMin >= 0 And posZMax > 0 Then
                                zwicheneY = maxWert(cabAreaIn.posXprop + cabAreaIn.widthprop - cabAreaIn.depthprop, cabParameterList(cabParameterActive).cabPartList(idFrontAt).posXprop) + abstandFrontHE
                                If cabAreaIn.idTopprop.Count > 0 And Not cabAreaIn.cabAreaParameters.typeOfTop = 7 Then
                                    Dim deltaY As Double = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posYprop - cabParameterList(cabParameterActive).cabAreaList(0).posYprop
                                    If deltaY < 0 Then
                                        deltaY = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partPolygonBottom(1).y - cabParameterList(cabParameterActive).cabAreaList(0).posYprop
                                    End If
                                    zwicheneY = maxWert(cabAreaIn.posXprop, cabParameterList(cabParameterActive).cabPartList(idFrontAt).posXprop) + deltaY + abstandFrontHE
                                End If
                            Else
                                zwicheneY = maxWert(cabAreaIn.posXprop + cabAreaIn.widthprop - cabAreaIn.depthprop, cabParameterList(cabParameterActive).cabPartList(idFrontAt).posXprop) + abstandFrontHE
                            End If
                        End If


                        ' Far row: maxWert of the area's and the part's X ends, or minWert when
                        ' the part is named nameSeiteRechts.
                        If cabParameterList(cabParameterActive).cabPartList(idFrontAt).partName <> nameSeiteRechts Then
                            zwicheneZ = maxWert(cabAreaIn.posXprop + cabAreaIn.widthprop, cabParameterList(cabParameterActive).cabPartList(idFrontAt).posXprop + cabParameterList(cabParameterActive).cabPartList(idFrontAt).lengthXprop) - abstandBackHE
                        Else
                            zwicheneZ = minWert(cabAreaIn.posXprop + cabAreaIn.widthprop, cabParameterList(cabParameterActive).cabPartList(idFrontAt).posXprop + cabParameterList(cabParameterActive).cabPartList(idFrontAt).lengthXprop) - abstandBackHE
                        End If

                        ' Handling of the caller's range matches the left side, apart from the
                        ' posLinks clipping.
                        If posZMin >= 0 And posZMax > 0 Then
                            If cabParameterList(cabParameterActive).firstAreaIDRight >= 0 And cabParameterList(cabParameterActive).cabRowOfHolesType = 0 Then
                                posLinks = cabParameterList(cabParameterActive).cabPartList(idFrontAt).posYprop + cabParameterList(cabParameterActive).cabPartList(idFrontAt).lengthYprop
                                abstandUnten = 0
                                abstandOben = 0
                            End If
                            startHEinreihen = startHEinreihen + abstandUnten
                            endHE = endHE - abstandOben
                            startLinks = startHEinreihen
                        Else
                            startHEinreihen = cabAreaIn.posZprop + abstandUnten
                            endHE = cabAreaIn.posZprop + cabAreaIn.heightprop - abstandOben

                        End If
                        anzWerte = Int((endHE - startHEinreihen) / abstandHE) + 1
                        ' A sloped right side caps the count as on the left side, triggered by any
                        ' srA above 0.
                        Dim seite4zahlhöhe As Double = maxHeightatXRight(zwicheneY, zwicheneZ, 1, 0.0, srSZ, srA) - abstandOben
                        If srA > 0.0 And seite4zahlhöhe < endHE Then
                            anzWerte = Int((seite4zahlhöhe - startHEinreihen) / abstandHE)
                        End If

                        ' At cabAngleZprop 270 the rows run along Y on the first own front part,
                        ' at posLinks plus the front distance and at posRechts less the back
                        ' distance, drilled into +X. posRechts becomes that part's back face when
                        ' it is a nameSeiteRechts part oriented "XZ". Without own front parts,
                        ' nothing is drilled here.
                        If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                            If cabAreaIn.idFrontprop.Count > 0 Then
                                posLinks = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).posYprop
                                If cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).partName = nameSeiteRechts And cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).partOrientation = "XZ" Then
                                    posRechts = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).lengthYprop
                                End If
                                cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).partDrillings.Add(New Drilling(cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).posXprop, posLinks + abstandFrontHE, startLinks + 0 * abstandHE, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).posXprop + tiefeHE, posLinks + abstandFrontHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).partDrillings.Add(New Drilling(cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).posXprop, posRechts - abstandBackHE, startLinks + 0 * abstandHE, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).posXprop + tiefeHE, posRechts - abstandBackHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                            End If
                        Else
                            ' Otherwise the rows run along X on the first own front part, or on
                            ' the inherited idFrontAt when the area has none.
                            If cabAreaIn.idFrontprop.Count > 0 Then
                                cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).partDrillings.Add(New Drilling(zwicheneY, posLinks, startLinks + 0 * abstandHE, zwicheneY, posLinks - tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).partDrillings.Add(New Drilling(zwicheneZ, posLinks, startLinks + 0 * abstandHE, zwicheneZ, posLinks - tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))

                            ElseIf idFrontAt >= 0 Then
                                cabParameterList(cabParameterActive).cabPartList(idFrontAt).partDrillings.Add(New Drilling(zwicheneY, posLinks, startLinks + 0 * abstandHE, zwicheneY, posLinks - tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))
                                cabParameterList(cabParameterActive).cabPartList(idFrontAt).partDrillings.Add(New Drilling(zwicheneZ, posLinks, startLinks + 0 * abstandHE, zwicheneZ, posLinks - tiefeHE, startLinks + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 5))

                            End If
                        End If
                    End If
                End If
            End If


            '###############################################################################################################################
            If Not (cabAreaIn.lastInRowprop And Not (cabAreaIn.idCAprop = cabParameterList(cabParameterActive).lastAreaIDRight) And cabParameterList(cabParameterActive).cabRowOfHolesType = 1) Then
                ' Back rows for the right side, with the same single-part and nameRW rules as on
                ' the left.
                If Not (cabAreaIn.directionDividersprop = 2 And cabParameterList(cabParameterActive).cabRowOfHolesType = 1) Then

                    If cabAreaIn.idBackprop.Count = 1 Then 'sollte immer nur ein teil hinten sein
                        If cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partName <> nameRW Then

                            zBinneY = maxWert(cabAreaIn.posXprop, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posXprop) + abstandFrontHE1
                            zBinneZ = minWert(cabAreaIn.posXprop + cabAreaIn.widthprop, cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).posXprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthXprop) - abstandBackHE1
                            Dim seite3zahlhöhe As Double = maxHeightatXRight(zBinneY, zBinneZ, 1, 0.0, srSZ, srA) - abstandOben
                            If srA > 0.0 And seite3zahlhöhe < endHE Then
                                anzWerte = Int((seite3zahlhöhe - startHEinreihen) / abstandHE)
                            End If
                            cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zBinneY, posRechts, startRechts + 0 * abstandHE, zBinneY, posRechts + tiefeHE, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 0))
                            cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zBinneZ, posRechts, startRechts + 0 * abstandHE, zBinneZ, posRechts + tiefeHE, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 0))
                            ' For a type-1 area that is not last in its row and sits just before
                            ' lastAreaIDRight, a second pair of rows is added 19 further along Y
                            ' and drilled the other way.
                            If Not cabAreaIn.lastInRowprop And cabAreaIn.idCAprop = cabParameterList(cabParameterActive).lastAreaIDRight - 1 And cabParameterList(cabParameterActive).cabRowOfHolesType = 1 Then
                                cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zBinneY, posRechts + 19, startRechts + 0 * abstandHE, zBinneY, posRechts + 19 - tiefeHE, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 0))
                                cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).partDrillings.Add(New Drilling(zBinneZ, posRechts + 19, startRechts + 0 * abstandHE, zBinneZ, posRechts + 19 - tiefeHE, startRechts + 0 * abstandHE, durchmesserHE, tiefeHE, "RowOfHole", 0, 0, anzWerte, 0, 0, abstandHE, 0))
                            End If
                        End If
                    End If
                End If
            End If

        End If

    End Sub
#End Region

End Module
