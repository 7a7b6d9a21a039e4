' Records the joints between the parts of the active cabinet by appending connectionAreas entries
' to cabParameterList.Item(cabParameterActive).cabConnectionAreas, reading part boxes, part-type
' thicknesses, cabWall and the area tree from the same object. When the last entry of cabPartList
' carries the bottom-part name, it first adds areas between that bottom and id1, id2 and id3, or,
' for a large bottom overlap, hands each later part to calcConnectorAreasYZShort; a second block
' then joins id1 with idDoppel. Part types 21 and 22 on cabWall 0 to 3 each get one area and
' return early. Every other pair gets a generic area between id1 and id2 plus an optional one with
' id3. Many adds are followed by rotateConnectionAreaToWall on index Count - 1, so each add must
' come directly before its rotate call.
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics

Partial Module cabDrawingMiddle

#Region "zeichneInnenSchublade"


    ''' <summary>
    ''' Takes a placement box (px/lx, py/ly, pz/lzIN) and four indexes into the active cabPartList.
    ''' id1 and id2 are read on the first line, so both must be valid indexes. id3 and idDoppel are
    ''' optional and are tested against 0 or -1 before use. Nothing is returned; the only effect is
    ''' new entries in cabConnectionAreas. px, py and pz set the early-return and generic corners,
    ''' lx is used only for the generic x range, and ly only in the sub-area case.
    ''' </summary>
    Public Sub drawWoodenDrawerConnectionArea(px As Double, lx As Double, py As Double, ly As Double, pz As Double, lzIN As Double, id1 As Integer, id2 As Integer, id3 As Integer, idDoppel As Integer) 'DoppelWand nur bei gleiche als Partnerlänge
        ' lz is a working copy of the height, so the bottom block and the id3 step near the end
        ' can reassign it without changing lzIN.
        Dim lz = lzIN
        ' If either part has a type above 990, the call ends before any area is added, so no
        ' connection is recorded for that pair.
        If cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType > 990 Or cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).partType > 990 Then Exit Sub 'kein Verbindungsbereich Tablar
        ' idParent is read only in the branch for an id1 lower than the bottom's top. There it
        ' decides between front-face and back-face placement.
        Dim idParent = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).idParentAreaprop
        ' This whole block runs only when the last entry of cabPartList carries the bottom name.
        ' The block then treats the last index (Count - 1 and Last) as that bottom part
        ' throughout, so the order of the part list matters.
        If cabParameterList.Item(cabParameterActive).cabPartList.Item(cabParameterList.Item(cabParameterActive).cabPartList.Count - 1).partName = cabConstants.nameDrawerboxBottom Then
            Dim pz1 = pz
            ' pz is raised to the top face of the last part. The raised value stays in effect for
            ' every later z1 = pz in the method, including the early-return branches. Example: a
            ' bottom at posZ 100 with lengthZ 16 gives pz = 116.
            pz = cabParameterList.Item(cabParameterActive).cabPartList.Item(cabParameterList.Item(cabParameterActive).cabPartList.Count - 1).posZprop + cabParameterList.Item(cabParameterActive).cabPartList.Item(cabParameterList.Item(cabParameterActive).cabPartList.Count - 1).lengthZprop  '89641: ruckwand auf Boden schlitz
            lz = lz - (pz - pz1)
            ' The area height becomes the smaller of id1's and id2's heights. Example: 500 and 520
            ' give 500.
            lz = cabMath.minWert(cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).lengthZprop, cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).lengthZprop)
            ' When id1's bottom outline has more than five points, the height is reduced by how
            ' far id1 starts above id2. Example: heights 500 and 520, id1.posZ 120 and id2.posZ
            ' 100 give 500 - 20 = 480.
            If cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partPolygonBottom.Count > 5 Then
                lz = cabMath.minWert(cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).lengthZprop, cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).lengthZprop) - (cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posZprop - cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).posZprop)
            End If
            ' bottom chooses between the detailed bottom areas below and the per-part loop in the
            ' Else branch further down.
            Dim bottom As Boolean = False
            ' For part type 23, the flag is set when the top of the last part equals id1's posZ,
            ' or failing that when cabDrawerOverlapBottom is 0. The first test is an exact Double
            ' comparison, so any rounding difference falls through to the overlap test. For every
            ' other type only the overlap test counts.
            If cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType = 23 Then 'Boden oberliegend
                If cabParameterList.Item(cabParameterActive).cabPartList.Last.posZprop + cabParameterList.Item(cabParameterActive).cabPartList.Last.lengthZprop = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posZprop Then
                    bottom = True
                Else
                    If cabParameterList.Item(cabParameterActive).cabDrawerOverlapBottom = 0 Then
                        bottom = True
                    End If
                End If
            Else
                If cabParameterList.Item(cabParameterActive).cabDrawerOverlapBottom = 0 Then
                    bottom = True
                End If
            End If
            ' The flag and checkVersionOK(202330) are combined in one condition. If the version
            ' check fails, control goes to the Else branch even when bottom is True.
            If bottom And checkVersionOK(202330) Then
                ' id3p is the index of the last part. It is held in a Double and passed directly
                ' as a list index and as a partner index in the calls below.
                Dim id3p As Double = cabParameterList.Item(cabParameterActive).cabPartList.Count - 1 '891 letzte id ist Boden
                ' p1 and p2 are the low and high corners of the last part's box, built from its
                ' pos and pos + length in each axis.
                Dim p1x As Double = cabParameterList.Item(cabParameterActive).cabPartList.Last.posXprop
                Dim p2x As Double = cabParameterList.Item(cabParameterActive).cabPartList.Last.posXprop + cabParameterList.Item(cabParameterActive).cabPartList.Last.lengthXprop
                Dim p1y As Double = cabParameterList.Item(cabParameterActive).cabPartList.Last.posYprop
                Dim p2y As Double = cabParameterList.Item(cabParameterActive).cabPartList.Last.posYprop + cabParameterList.Item(cabParameterActive).cabPartList.Last.lengthYprop
                Dim p1z As Double = cabParameterList.Item(cabParameterActive).cabPartList.Last.posZprop
                Dim p2z As Double = cabParameterList.Item(cabParameterActive).cabPartList.Last.posZprop + cabParameterList.Item(cabParameterActive).cabPartList.Last.lengthZprop
                Dim rot As Double = 0
                ' This call is made before cc is taken and before any area is built. Every area in
                ' this block therefore uses the corners and rot as they stand after the call.
                Call rotatePartBackToWallMiddle(p1x, p1y, p1z, p2x, p2y, p2z, rot)
                ' cc remembers the index of the last existing area. After each possible add, a
                ' larger Count - 1 means an entry was appended; only then is the newest entry
                ' rotated. cc is then moved forward so the next check sees only later additions.
                Dim cc As Integer = cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1
                ' An id2 of 0 or less skips every area in this block. The idDoppel block further
                ' down still runs.
                If id2 > 0 Then
                    ' Through the double negation, this branch is taken only when id1's type is
                    ' 20, 23 or 14.
                    If Not (cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType <> 20 And
                                    cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType <> 23 And
                                    cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType <> 14) Then '20180829 decke Schublade
                        ' A negative cabWall skips everything in here.
                        If cabParameterList.Item(cabParameterActive).cabWall >= 0 Then 'Seitenwand
                            If cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType = 23 Then 'Boden oberliegend
                                'Wenn unterster boden
                                If cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posZprop >= p2z Then
                                    ' p1y is moved to id1's front edge. The cabWall 2 and 1 cases
                                    ' below overwrite it again with their own mapping.
                                    p1y = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posYprop
                                    ' For cabWall 2, the area comes from id1's own box with X and
                                    ' Y swapped and negated. Example: posY 20 and lengthY 500 give
                                    ' p1x -520 and p2x -20; roomWidth 3000, posX 400 and lengthX
                                    ' 600 give p1y -2600 and p2y -2000.
                                    If cabParameterList.Item(cabParameterActive).cabWall = 2 Then '20180910 hinterwand innen
                                        p1x = -1 * (cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posYprop + cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).lengthYprop)
                                        p2x = p1x + cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).lengthYprop
                                        p1y = -1 * (roomWidth - cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posXprop)
                                        p2y = p1y + cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).lengthXprop
                                        ' Both z values are p2z, so the area is a flat rectangle
                                        ' on the top face of the last part. id1 is the first
                                        ' partner and the bottom (id3p) the second, with angle 0
                                        ' and the two spans as extents.
                                        Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(p1x, p1y, p2z, p2x, p2y, p2z, id1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).rotateYprop, id3p, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).rotateYprop, 0, 0, True, "XY", p2x - p1x, p2y - p1y, 0, 0))
                                    ElseIf cabParameterList.Item(cabParameterActive).cabWall = 1 Then ' linke wand
                                        ' For cabWall 1, X is roomDepth1 plus id1's Y span and Y
                                        ' is id1's X span negated, so p2y lies below p1y. Example:
                                        ' posX 400 and lengthX 600 give p1y -400 and p2y -1000, so
                                        ' a Y extent of -600 is passed on.
                                        p1x = roomDepth1 + cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posYprop
                                        p2x = p1x + cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).lengthYprop
                                        p1y = -1 * cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posXprop
                                        p2y = -1 * (cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posXprop + cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).lengthXprop)
                                        Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(p1x, p1y, p2z, p2x, p2y, p2z, id1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).rotateYprop, id3p, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).rotateYprop, 270, 0, True, "XY", p2x - p1x, p2y - p1y, 0, 0))
                                    Else
                                        ' Any other cabWall value keeps the bottom's X range and
                                        ' back edge p2y, with p1y taken from id1 and angle 270.
                                        Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(p1x, p1y, p2z, p2x, p2y, p2z, id1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).rotateYprop, id3p, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).rotateYprop, 270, 0, True, "XY", p2x - p1x, p2y - p1y, 0, 0))
                                    End If
                                    ' The newest area is rotated only if the branch above actually
                                    ' appended one.
                                    If cc < cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1 Then '20190314
                                        Call rotateConnectionAreaToWall(cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1)
                                    End If
                                    cc = cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1
                                Else 'Schubladen nichnunterste boden
                                    ' For cabWall 2, the vertical area sits at the bottom's back
                                    ' face y = p2y. It spans the bottom's full X and Z, with the
                                    ' bottom as first partner and id1 as second, at angle 0.
                                    If cabParameterList.Item(cabParameterActive).cabWall = 2 Then '20180831 hinterwand ZX
                                        Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(p1x, p2y, p1z, p2x, p2y, p2z, id3p, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).rotateYprop, id1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).rotateYprop, 0, 0, True, "XZ", p2x - p1x, p2z - p1z, 0, 0))
                                    Else
                                        ' For other walls, a parent area with idSubAreaprop of 10
                                        ' or more puts the area on the bottom's front face p1y
                                        ' with flag True. Otherwise it goes on the back face p2y
                                        ' with flag False. Both use angle 270.
                                        If cabParameterList.Item(cabParameterActive).cabAreaList.Item(idParent).idSubAreaprop >= 10 Then
                                            Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(p1x, p1y, p1z, p2x, p1y, p2z, id3p, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).rotateYprop, id1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).rotateYprop, 270, 0, True, "XZ", p2x - p1x, p2z - p1z, 0, 0))
                                        Else
                                            Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(p1x, p2y, p1z, p2x, p2y, p2z, id3p, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).rotateYprop, id1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).rotateYprop, 270, 0, False, "XZ", p2x - p1x, p2z - p1z, 0, 0))
                                        End If
                                    End If
                                    ' This is the same appended-area check as above, covering
                                    ' whichever of the three areas was added.
                                    If cc < cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1 Then '20190314
                                        Call rotateConnectionAreaToWall(cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1)
                                    End If
                                    cc = cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1
                                End If
                            Else 'WAND
                                ' When id2 starts at or above the bottom's top, no side areas are
                                ' added. The id1 step further down is still checked.
                                If cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).posZprop >= p2z Then 'WennSchublade nicht höher als seitenblende
                                Else
                                    ' Both variants place a vertical area on the bottom's left
                                    ' face x = p1x, across its full Y and Z, joining the bottom
                                    ' with id2. cabWall 2 uses angle 90 with flag True; other
                                    ' walls use angle 0 with flag False.
                                    If cabParameterList.Item(cabParameterActive).cabWall = 2 Then '20180910 hinterwand ZX
                                        Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(p1x, p1y, p1z, p1x, p2y, p2z, id3p, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).rotateYprop, id2, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).rotateYprop, 90, 0, True, "YZ", p2y - p1y, p2z - p1z, 0, 0))
                                    Else
                                        Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(p1x, p1y, p1z, p1x, p2y, p2z, id3p, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).rotateYprop, id2, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).rotateYprop, 0, 0, False, "YZ", p2y - p1y, p2z - p1z, 0, 0))
                                    End If

                                    ' The id2 area is rotated here, before the id3 area is added,
                                    ' because both checks look only at the newest entry.
                                    If cc < cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1 Then '20190314
                                        Call rotateConnectionAreaToWall(cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1)
                                    End If
                                    cc = cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1
                                    ' When id3 is positive, a matching area goes on the bottom's
                                    ' right face x = p2x, joining the bottom with id3. cabWall 0
                                    ' gets a "YZ" area at angle 180. Other walls get the "XY"
                                    ' label at angle 450, while still passing the Y and Z extents.
                                    If id3 > 0 Then
                                        If cabParameterList.Item(cabParameterActive).cabWall = 0 Then '20190124
                                            Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(p2x, p1y, p1z, p2x, p2y, p2z, id3p, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).rotateYprop, id3, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id3).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id3).rotateYprop, 180, 0, False, "YZ", p2y - p1y, p2z - p1z, 0, 0))
                                        Else
                                            Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(p2x, p1y, p1z, p2x, p2y, p2z, id3p, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).rotateYprop, id3, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id3).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id3).rotateYprop, 450, 0, True, "XY", p2y - p1y, p2z - p1z, 0, 0))
                                        End If
                                    End If
                                    ' This check rotates the id3 area when one was appended.
                                    If cc < cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1 Then '20190314
                                        Call rotateConnectionAreaToWall(cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1)
                                    End If
                                    cc = cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1
                                End If
                                ' This step runs whether or not the side areas above were added,
                                ' because it sits after the id2 height test.
                                If id1 > 0 Then
                                    ' An area on the bottom's front face joining it with id1 is
                                    ' added only under three conditions. The bottom's front edge
                                    ' p1y must lie behind id1's front edge, id1 must be type 20,
                                    ' and id1 must start below the bottom's top.
                                    If p1y > cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posYprop Then '20190203 vorne nicht
                                        If cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType = 20 Then 'Schubladen decke
                                            If cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posZprop >= p2z Then 'Wennschublade nicht höher als seitenblende
                                            Else
                                                ' cabWall 2 or more uses angle 180 with flag True.
                                                ' Lower walls use angle 0 with flag False.
                                                If cabParameterList.Item(cabParameterActive).cabWall >= 2 Then '201803141 hinterwand deckeULDR
                                                    Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(p1x, p1y, p1z, p2x, p1y, p2z, id3p, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).rotateYprop, id1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).rotateYprop, 180, 0, True, "XZ", p2x - p1x, p2z - p1z, 0, 0))
                                                Else
                                                    Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(p1x, p1y, p1z, p2x, p1y, p2z, id3p, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).rotateYprop, id1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).rotateYprop, 0, 0, False, "XZ", p2x - p1x, p2z - p1z, 0, 0))
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                                ' This is the same appended-area check, covering the area from the
                                ' id1 step.
                                If cc < cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1 Then '20190314
                                    Call rotateConnectionAreaToWall(cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1)
                                End If
                                cc = cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1
                            End If
                        End If
                    End If
                End If
            Else 'Wenn Boden nicht unten ist, dann auf allen sein also less idparentArea properties 20240127
                ' This branch is reached when the flag is False or the version check failed. Only
                ' an overlap above 10 adds anything here, so smaller non-zero overlaps produce no
                ' bottom-related area in this branch.
                If cabParameterList.Item(cabParameterActive).cabDrawerOverlapBottom > 10 Then
                    If id1 > 0 Then
                        Dim p1x, p2x, p1y, p2y As Double
                        ' Each part from index id2 up to the last one gets its own box handed to
                        ' calcConnectorAreasYZShort with zero offsets. This includes the bottom
                        ' itself when id2 does not exceed its index. If id2 is beyond the last
                        ' index, the loop does not run.
                        For s = id2 To cabParameterList.Item(cabParameterActive).cabPartList.Count - 1
                            p1x = cabParameterList.Item(cabParameterActive).cabPartList.Item(s).posXprop
                            p2x = p1x + cabParameterList.Item(cabParameterActive).cabPartList.Item(s).lengthXprop
                            p1y = cabParameterList.Item(cabParameterActive).cabPartList.Item(s).posYprop
                            p2y = p1y + cabParameterList.Item(cabParameterActive).cabPartList.Item(s).lengthYprop
                            ' lzz and lzz2 are the lower and upper z of part s, not lengths.
                            Dim lzz = cabParameterList.Item(cabParameterActive).cabPartList.Item(s).posZprop
                            Dim lzz2 = lzz + cabParameterList.Item(cabParameterActive).cabPartList.Item(s).lengthZprop
                            'Rückwand nur an sich selbst
                            calcConnectorAreasYZShort(cabParameterList.Item(cabParameterActive).cabPartList.Item(s), cabParameterList.Item(cabParameterActive).cabPartList.Item(s).partName, s, p1x, p2x, p1y, p2y, lzz, lzz2, 0, 0, 0, 0, 0, 0)
                        Next
                    End If
                End If
            End If
            ' This block runs after either branch above whenever the bottom-name test passed,
            ' under its own version check. The box here is id1's own, not the bottom's.
            If checkVersionOK(202428) Then
                ' id3p now holds id1, so id1 itself is the first partner of these areas.
                Dim id3p As Double = id1

                Dim p1x As Double = cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).posXprop
                Dim p2x As Double = cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).posXprop + cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).lengthXprop
                Dim p1y As Double = cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).posYprop
                Dim p2y As Double = cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).posYprop + cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).lengthYprop
                Dim p1z As Double = cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).posZprop
                Dim p2z As Double = cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).posZprop + cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).lengthZprop
                Dim rot As Double = 0
                ' As in the bottom block, the corners and rot are handed to
                ' rotatePartBackToWallMiddle before cc is taken and before any area is built.
                Call rotatePartBackToWallMiddle(p1x, p1y, p1z, p2x, p2y, p2z, rot)
                Dim cc As Integer = cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1


                ' Areas here need both idDoppel and id1 to be positive, and id1 to be of type 14
                ' or 26. Any other case adds nothing, so the rotate check at the end finds no new
                ' entry.
                If idDoppel > 0 And id1 > 0 Then
                    If cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType = 14 Then
                        ' p2z is id1's top as it stands after the rotate call. With unchanged
                        ' values, this test holds for any id1 of positive height.
                        If cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).posZprop < p2z Then

                            If cabParameterList.Item(cabParameterActive).cabWall >= 2 Then
                                ' The area is a vertical plane on id1's front face p1y, across
                                ' id1's X and Z. It joins id1 with idDoppel, using angle value
                                ' 1000 and flag True.
                                Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(p1x, p1y, p1z, p2x, p1y, p2z, id3p, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).rotateYprop, idDoppel, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(idDoppel).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(idDoppel).rotateYprop, 1000, 0, True, "XZ", p2x - p1x, p2z - p1z, 0, 0))
                            Else
                                Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(p1x, p1y, p1z, p2x, p1y, p2z, id3p, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).rotateYprop, idDoppel, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(idDoppel).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(idDoppel).rotateYprop, 1000, 0, True, "XZ", p2x - p1x, p2z - p1z, 0, 0))
                            End If
                        End If
                    ElseIf cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType = 26 Then 'Doppelwand zurückversetzt
                        ' For type 26, the same front-face area joining id1 with idDoppel is added
                        ' under the same height test.
                        If cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).posZprop < p2z Then
                            If cabParameterList.Item(cabParameterActive).cabWall >= 2 Then
                                Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(p1x, p1y, p1z, p2x, p1y, p2z, id3p, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).rotateYprop, idDoppel, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(idDoppel).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(idDoppel).rotateYprop, 1000, 0, True, "XZ", p2x - p1x, p2z - p1z, 0, 0))
                            Else
                                Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(p1x, p1y, p1z, p2x, p1y, p2z, id3p, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(id3p).rotateYprop, idDoppel, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(idDoppel).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(idDoppel).rotateYprop, 1000, 0, True, "XZ", p2x - p1x, p2z - p1z, 0, 0))
                            End If
                        End If
                    End If
                End If


                ' The newest area is rotated only if one of the idDoppel branches appended it.
                If cc < cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1 Then '20190314
                    Call rotateConnectionAreaToWall(cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1)
                End If
                cc = cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1
            End If
        End If

        ' These locals hold one area's corners, the thickness th1 passed as its second extent, and
        ' the two partner indexes i1 and i2.
        Dim x1, y1, z1, x2, y2, z2, th1 As Double
        Dim i1, i2 As Integer
        ' For id1 of type 21 on cabWall 0, the area is a narrow strip at px, with x spanning the
        ' type 21 thickness. z runs from pz up to id1.posZ + lz, because the pz terms cancel.
        ' Example: pz 116, lz 500 and id1.posZ 100 give z2 = 116 + 500 - 16 = 600.
        If cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType = 21 And cabParameterList.Item(cabParameterActive).cabWall = 0 Then 'ausser oberedeckeLR mahgabeSchubladeboen äüpa
            x1 = px
            y1 = py
            z1 = pz
            x2 = px + cabParameterList.Item(cabParameterActive).partType(21).partTypeThickness
            y2 = py + cabParameterList.Item(cabParameterActive).partType(23).partTypeThickness
            z2 = pz + lz - (pz - cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posZprop)
            ' th1 is the type 21 thickness. It is passed as the second extent, next to the height
            ' z2 - z1.
            th1 = cabParameterList.Item(cabParameterActive).partType(21).partTypeThickness
            i1 = id1
            i2 = id2
            ' When id1's parent area has idSubAreaprop of 10 or more, y moves to py - ly +
            ' cabPosYprop; for example py 600, ly 550 and cabPosYprop 20 give 70. If id2 starts
            ' exactly where id1 ends in Y, id2's posY is used instead.
            If cabParameterList.Item(cabParameterActive).cabAreaList.Item(cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).idParentAreaprop).idSubAreaprop >= 10 Then
                y1 = py - ly + cabParameterList.Item(cabParameterActive).cabPosYprop
                y2 = py - ly + cabParameterList.Item(cabParameterActive).cabPosYprop
                If cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).posYprop = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posYprop + cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).lengthYprop Then
                    y1 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).posYprop
                    y2 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).posYprop
                End If
                ' Both corners share y1, so the area is a plane in X and Z with extents z2 - z1
                ' and th1. It uses angle 270 here and 90 in the other case, both with flag True.
                Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x1, y1, z1, x2, y1, z2, i1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).rotateYprop, i2, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).rotateYprop, 270, 0, True, "ZY", z2 - z1, th1, 0, 0))
            Else
                Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x1, y1, z1, x2, y1, z2, i1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).rotateYprop, i2, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).rotateYprop, 90, 0, True, "ZY", z2 - z1, th1, 0, 0))
            End If
            ' Returning here keeps the generic code at the end from adding a second area for the
            ' same pair.
            Exit Sub
        ElseIf cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType = 22 And cabParameterList.Item(cabParameterActive).cabWall = 0 Then 'ausser oberedeckerl
            x1 = px
            y1 = py
            z1 = pz
            x2 = px + cabParameterList.Item(cabParameterActive).partType(22).partTypeThickness
            y2 = py + cabParameterList.Item(cabParameterActive).partType(23).partTypeThickness
            z2 = pz + lz - (pz - cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posZprop)
            th1 = cabParameterList.Item(cabParameterActive).partType(22).partTypeThickness
            i1 = id1
            i2 = id2
            If cabParameterList.Item(cabParameterActive).cabAreaList.Item(cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).idParentAreaprop).idSubAreaprop >= 10 Then
                y1 = py - ly + cabParameterList.Item(cabParameterActive).cabPosYprop
                y2 = py - ly + cabParameterList.Item(cabParameterActive).cabPosYprop
                If cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).posYprop = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posYprop + cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).lengthYprop Then
                    y1 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).posYprop
                    y2 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).posYprop
                End If
                Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x1, y1, z1, x2, y1, z2, i1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).rotateYprop, i2, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).rotateYprop, 270, 0, False, "ZY", z2 - z1, th1, 0, 0))
            Else
                Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x1, y1, z1, x2, y1, z2, i1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).rotateYprop, i2, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).rotateYprop, 90, 0, False, "ZY", z2 - z1, th1, 0, 0))
            End If
            Exit Sub
        ElseIf cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType = 21 And cabParameterList.Item(cabParameterActive).cabWall = 1 Then '20180412 seitenwand
            x1 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posXprop + cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).lengthXprop
            y1 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posYprop
            z1 = pz
            x2 = x1
            y2 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posYprop + cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).lengthYprop
            z2 = pz + lz - (pz - cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posZprop)
            th1 = cabParameterList.Item(cabParameterActive).partType(23).partTypeThickness
            i1 = id1
            i2 = id2
            ' With a parent idSubAreaprop of 10 or more, x moves to id2's right face. Both
            ' variants then use label "XZ", angle 0 and flag True.
            If cabParameterList.Item(cabParameterActive).cabAreaList.Item(cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).idParentAreaprop).idSubAreaprop >= 10 Then
                x1 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).posXprop + cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).lengthXprop
                Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x1, y1, z1, x1, y2, z2, i1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).rotateYprop, i2, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).rotateYprop, 0, 0, True, "XZ", z2 - z1, th1, 0, 0))
            Else
                Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x1, y1, z1, x1, y2, z2, i1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).rotateYprop, i2, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).rotateYprop, 0, 0, True, "XZ", z2 - z1, th1, 0, 0))
            End If
            Exit Sub
        ElseIf cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType = 22 And cabParameterList.Item(cabParameterActive).cabWall = 1 Then '20180412 seitenwand
            x1 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posXprop + cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).lengthXprop
            y1 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posYprop
            z1 = pz
            x2 = x1
            y2 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posYprop + cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).lengthYprop
            z2 = pz + lz - (pz - cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posZprop)
            th1 = cabParameterList.Item(cabParameterActive).partType(23).partTypeThickness
            i1 = id1
            i2 = id2
            If cabParameterList.Item(cabParameterActive).cabAreaList.Item(cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).idParentAreaprop).idSubAreaprop >= 10 Then
                x1 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).posXprop + cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).lengthXprop
                Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x1, y1, z1, x1, y2, z2, i1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).rotateYprop, i2, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).rotateYprop, 180, 0, False, "ZX", z2 - z1, th1, 0, 0))
            Else
                Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x1, y1, z1, x1, y2, z2, i1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).rotateYprop, i2, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).rotateYprop, 270, 0, False, "ZX", z2 - z1, th1, 0, 0))
            End If
            Exit Sub
        ElseIf cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType = 21 And (cabParameterList.Item(cabParameterActive).cabWall = 2 Or cabParameterList.Item(cabParameterActive).cabWall = 3) Then '20180912 hinterwand
            x1 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posXprop
            y1 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posYprop
            z1 = pz
            x2 = x1
            y2 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posYprop + cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).lengthYprop
            z2 = pz + lz - (pz - cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posZprop)
            th1 = cabParameterList.Item(cabParameterActive).partType(23).partTypeThickness
            i1 = id1
            i2 = id2
            If cabParameterList.Item(cabParameterActive).cabAreaList.Item(cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).idParentAreaprop).idSubAreaprop >= 10 Then
                x1 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).posXprop
                Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x1, y1, z1, x1, y2, z2, i1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).rotateYprop, i2, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).rotateYprop, 270, 0, False, "XZ", z2 - z1, th1, 0, 0))
            Else
                Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x1, y1, z1, x1, y2, z2, i1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).rotateYprop, i2, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).rotateYprop, 0, 0, False, "XZ", z2 - z1, th1, 0, 0))
            End If
            Exit Sub
        ElseIf cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType = 22 And (cabParameterList.Item(cabParameterActive).cabWall = 2 Or cabParameterList.Item(cabParameterActive).cabWall = 3) Then '20180912 hinterwand
            x1 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posXprop
            y1 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posYprop
            z1 = pz
            x2 = x1
            y2 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posYprop + cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).lengthYprop
            z2 = pz + lz - (pz - cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posZprop)
            th1 = cabParameterList.Item(cabParameterActive).partType(23).partTypeThickness
            i1 = id1
            i2 = id2
            If cabParameterList.Item(cabParameterActive).cabAreaList.Item(cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).idParentAreaprop).idSubAreaprop >= 10 Then
                x1 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).posXprop
                Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x1, y1, z1, x1, y2, z2, i1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).rotateYprop, i2, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).rotateYprop, 0, 0, True, "ZX", z2 - z1, th1, 0, 0))
            Else
                Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x1, y1, z1, x1, y2, z2, i1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).rotateYprop, i2, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).rotateYprop, 270, 0, True, "ZX", z2 - z1, th1, 0, 0))
            End If
            Exit Sub
        End If

        ' Every other combination reaches the generic case. x runs between the inner faces, from
        ' px plus the type 21 thickness to px + lx minus the type 22 thickness. Example: px 0, lx
        ' 600 and thicknesses 16 and 19 give x1 16 and x2 581.
        x1 = px + cabParameterList.Item(cabParameterActive).partType(21).partTypeThickness
        y1 = py
        z1 = pz
        x2 = px + cabParameterList.Item(cabParameterActive).partType(21).partTypeThickness + lx - cabParameterList.Item(cabParameterActive).partType(22).partTypeThickness - cabParameterList.Item(cabParameterActive).partType(21).partTypeThickness
        y2 = py + cabParameterList.Item(cabParameterActive).partType(23).partTypeThickness
        ' z2 is id1.posZ + lz, then capped at the top of id2 so the area does not reach above id2.
        ' Example: 600 against an id2 top of 580 gives 580.
        z2 = pz + lz - (pz - cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posZprop)
        If z2 > cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).posZprop + cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).lengthZprop Then
            z2 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).posZprop + cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).lengthZprop
        End If
        ' th1 is the type 23 thickness for every generic area, whatever the partner types are.
        th1 = cabParameterList.Item(cabParameterActive).partType(23).partTypeThickness
        i1 = id1
        i2 = id2
        ' For cabWall 2 or 3, x and y are replaced by id1's own span. The first area lies on id1's
        ' front edge y1 and joins id1 with id2.
        If cabParameterList.Item(cabParameterActive).cabWall = 2 Or cabParameterList.Item(cabParameterActive).cabWall = 3 Then 'hinterewand
            x1 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posXprop
            y1 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posYprop
            x2 = x1 + cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).lengthXprop
            y2 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posYprop + cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).lengthYprop
            Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x1, y1, z1, x2, y1, z2, i1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).rotateYprop, i2, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).rotateYprop, 0, 0, True, "ZX", z2 - z1, th1, 0, 0))
            i2 = id3
            ' An id3 of 0 passes this test, unlike the id3 > 0 test in the bottom block. It adds a
            ' second area on id1's back edge y2 joining id1 with id3, labelled "ZX-" at angle 180.
            If id3 > -1 Then
                i2 = id3
                Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x1, y2, z1, x2, y2, z2, i1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).rotateYprop, i2, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).rotateYprop, 180, 0, True, "ZX-", z2 - z1, th1, 0, 0))
            End If
        ElseIf cabParameterList.Item(cabParameterActive).cabWall = 1 Then 'rechteWand
            ' cabWall 1 builds the same two areas from id1's box. Both carry flag False, and the
            ' second area is labelled "ZX" rather than "ZX-".
            x1 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posXprop
            y1 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posYprop
            x2 = x1 + cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).lengthXprop
            y2 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posYprop + cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).lengthYprop
            Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x1, y1, z1, x2, y1, z2, i1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).rotateYprop, i2, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).rotateYprop, 0, 0, False, "ZX", z2 - z1, th1, 0, 0))
            i2 = id3
            If id3 > -1 Then
                i2 = id3
                Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x1, y2, z1, x2, y2, z2, i1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).rotateYprop, i2, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).rotateYprop, 180, 0, False, "ZX", z2 - z1, th1, 0, 0))
            End If
        Else 'vorn
            ' Any other cabWall value, including negative ones, lands here. These areas are planes
            ' at constant x, and each one is rotated right after it is added, with no
            ' appended-area check.
            If cabParameterList.Item(cabParameterActive).cabAreaList.Item(cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).idParentAreaprop).idSubAreaprop >= 10 Then '20180911 zarge unten unter boden
                ' With a parent idSubAreaprop of 10 or more and id1 of type 23, y spans id1's posY
                ' plus the type 23 thickness instead of starting at py.
                If cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).partType = 23 Then
                    y1 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posYprop
                    y2 = y1 + cabParameterList.Item(cabParameterActive).partType(23).partTypeThickness
                End If
                ' The first area sits at x1, the inner face next to the type 21 thickness, and
                ' joins id1 with id2.
                Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x1, y1, z1, x1, y2, z2, i1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).rotateYprop, i2, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).rotateYprop, 0, 0, True, "ZX", z2 - z1, th1, 0, 0))
                Call rotateConnectionAreaToWall(cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1)
                i2 = id3
                If id3 > -1 Then
                    i2 = id3
                    ' The optional id3 area sits at x2, the opposite inner face, labelled "ZX-" at
                    ' angle 180.
                    Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x2, y1, z1, x2, y2, z2, i1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).rotateYprop, i2, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).rotateYprop, 180, 0, True, "ZX-", z2 - z1, th1, 0, 0))
                    Call rotateConnectionAreaToWall(cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1)
                End If
            Else '20180912 zarge oben
                ' Without the sub-area condition, y keeps the range from py to py plus the type 23
                ' thickness set in the generic setup.
                Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x1, y1, z1, x1, y2, z2, i1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).rotateYprop, i2, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).rotateYprop, 0, 0, True, "ZX", z2 - z1, th1, 0, 0))
                Call rotateConnectionAreaToWall(cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1)
                i2 = id3
                If id3 > -1 Then
                    i2 = id3
                    ' For the id3 area, the height is recomputed from the smaller of id1's and
                    ' id3's heights and capped again at id2's top, so it can be lower than the id2
                    ' area. Example: heights 500 and 450 with id1.posZ 100 give z2 = 550.
                    lz = cabMath.minWert(cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).lengthZprop, cabParameterList.Item(cabParameterActive).cabPartList.Item(id3).lengthZprop)
                    z2 = pz + lz - (pz - cabParameterList.Item(cabParameterActive).cabPartList.Item(id1).posZprop)
                    If z2 > cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).posZprop + cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).lengthZprop Then
                        z2 = cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).posZprop + cabParameterList.Item(cabParameterActive).cabPartList.Item(id2).lengthZprop
                    End If
                    Call cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x2, y1, z1, x2, y2, z2, i1, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i1).rotateYprop, i2, cabParameterList.Item(cabParameterActive).partType(cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).partType).partTypeThickness, cabParameterList.Item(cabParameterActive).cabPartList.Item(i2).rotateYprop, 180, 0, True, "ZX-", z2 - z1, th1, 0, 0))
                    Call rotateConnectionAreaToWall(cabParameterList.Item(cabParameterActive).cabConnectionAreas.Count - 1)
                End If
            End If

        End If

    End Sub


#End Region

End Module
