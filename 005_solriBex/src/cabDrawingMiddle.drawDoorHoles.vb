' Generates the drillings for one hinge of a cabinet area in the active cabinet,
' cabParameterList(cabParameterActive), which every step reads. drawDoorHolesMiddle first picks
' from the area's front parts the part to drill and, for some positions, a back part, using
' doorHingePos, part names, idPartStr substrings and positions. It then derives one collision flag
' from all areas near the hinge height. Finally, for each template hole, it derives X reference
' edges from the hole's reference ID, the hinge type and the cabinet's Z angle, and adds at most
' one Drilling through changeVarsUI. Swaps of the drill part and back part made inside the hole
' loop last for one hole only.
Imports solriBex.cabMath
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities.Mesh
Imports devDept.Eyeshot.Entities
Imports cabSupports = solriBex.cabDrawing

Partial Module cabDrawingMiddle

    ''' <summary>
    ''' Books the hinge as hardware and adds the drillings of its template holes to the matching
    ''' parts. referencePosXL1 and referencePosXR1 are the starting left and right X edges.
    ''' referencePosXL2 and referencePosXR2 serve as fallback edges for area-referenced holes, and
    ''' referencePosXR2 is also the X a position 2 face frame must span. referencePosY1 is the depth
    ''' base and referencePosZ1 the hinge height. Parameters are passed ByVal, so reassigning
    ''' referencePosXL1 and referencePosXR1 below stays local. When isInRoH is True, every hole
    ''' whose direction is -X is skipped.
    ''' </summary>
    Sub drawDoorHolesMiddle(ByVal cabAreaIn As cabArea,
                            ByVal createHinge As cncHinges,
                            ByVal referencePosXL1 As Double,
                            ByVal referencePosXR1 As Double,
                            ByVal referencePosXL2 As Double,
                            ByVal referencePosXR2 As Double,
                            ByVal referencePosY1 As Double,
                            ByVal referencePosZ1 As Double,
                            ByVal doorHingePos As Integer,
                            Optional ByVal angleFront As Double = 0,
                            Optional ByVal hingeC As Integer = -1,
                            Optional ByVal isInRoH As Boolean = False,
                            Optional frontUsed As cabAreaParameter.front = Nothing,
                            Optional ByVal noOfHinge As Integer = -1)
        ' These are indexes into the active cabinet's cabPartList. Integer locals start at 0, so
        ' when the area lists no left or right part, leftPartID or rightPartID stays 0 and holes
        ' aimed at it land on the first part of the list. drillBackPartID is set to -1 before use,
        ' and -1 means no back part.
        Dim leftPartID As Integer
        Dim rightPartID As Integer
        Dim drillPartID As Integer
        Dim drillBackPartID As Integer

        'Regionsgrenzen
        Dim drillXLimitL As Double = referencePosXL1
        Dim drillXLimitR As Double = referencePosXR1
        Dim drillXPosL As Double = referencePosXL1
        Dim drillXPosR As Double = referencePosXR1
        Dim drillY As Double = referencePosY1
        Dim drillZ As Double = referencePosZ1

        ' ccCounter numbers the holes of this hinge in template order. Together with drillID it
        ' makes each drilling name distinct: the first hole is named after the hinge, then "_",
        ' then 0, then the drillID suffix.
        Dim ccCounter As Integer = 0
        Dim drillID As String = ""
        Dim yy As Integer
        Dim hingeDrillCollision As Boolean

        'Prüfen ob Hinge-cnc
        If checkVersionOK(202533) Then
            ' The drilling name gets a suffix only when checkVersionOK accepts 202533; otherwise
            ' names carry no suffix. Example: hingeC 0 and noOfHinge 2 give "_1/2/", followed by
            ' frontUsed.positionID and "/TB". Every drilling name then carries the one-based hinge
            ' number, the hinge count and the front's positionID.
            drillID = "_" & (hingeC + 1) & "/" & noOfHinge & "/" & frontUsed.positionID & "/TB"
        End If

        ' VB's And binds tighter than Or. So this exits when position 1 has no left part, when
        ' position 2 has no right part, or when the area has no front part at all. Every later
        ' idFrontprop.Item(0) lookup therefore finds an entry.
        If doorHingePos = 1 And cabAreaIn.idLeftprop.Count = 0 Or doorHingePos = 2 And cabAreaIn.idRightprop.Count = 0 Or cabAreaIn.idFrontprop.Count = 0 Then Exit Sub

        ' The first listed side parts are the defaults. In areas with several side parts, the hole
        ' loop later replaces them with the part spanning the drill height.
        If cabAreaIn.idLeftprop.Count > 0 Then leftPartID = cabAreaIn.idLeftprop.Item(0)
        If cabAreaIn.idRightprop.Count > 0 Then rightPartID = cabAreaIn.idRightprop.Item(0)
        drillPartID = cabAreaIn.idFrontprop.Item(0)
        ' The default drill part is the first front; position 2 takes the second entry when there
        ' is one. The scan below may still replace this choice.
        If doorHingePos = 2 And cabAreaIn.idFrontprop.Count > 1 Then drillPartID = cabAreaIn.idFrontprop.Item(1) 'doorHingePos = 2 For DoorRight

        ' Every later branch is steered by hingeTypeUsed, not by createHinge.hingeType. Position 7
        ' with more than two fronts is handled as type 5, whatever type the template has.
        Dim hingeTypeUsed As Integer = createHinge.hingeType
        If doorHingePos = 7 And cabAreaIn.idFrontprop.Count > 2 Then
            hingeTypeUsed = 5
        End If

        If cabAreaIn.idFrontprop.Count < 1 Then Exit Sub

        ' Scans every front part and overwrites drillPartID on each match, so without a jump the
        ' last matching part wins. The GoTo exitHere cases keep their match and end the scan.
        ' Parts are matched by their name against the door and frame name constants, and frames
        ' also by substrings of idPartStr.
        For Each index In cabAreaIn.idFrontprop
            ' Position 1 takes a part named nameDoorLeft.
            If doorHingePos = 1 And cabParameterList(cabParameterActive).cabPartList(index).partName = nameDoorLeft Then

                drillPartID = index

            ElseIf doorHingePos = 2 And cabParameterList(cabParameterActive).cabPartList(index).partName = nameDoorLeft And cabAreaIn.idSubAreaprop >= 10 Then

                ' For position 2 in a sub-area whose idSubAreaprop is 10 or more, finding any left
                ' door makes the last front the drill part.
                drillPartID = cabAreaIn.idFrontprop.Last

            ElseIf doorHingePos = 1 And cabParameterList(cabParameterActive).cabPartList(index).partName = nameFrame Then

                ' A position 1 frame whose idPartStr contains one of the two marker substrings is
                ' taken only when drillZ lies strictly inside its Z span. Example: posZ 700 and
                ' lengthZ 40 accept drillZ 720 but not 700 or 740.
                If cabParameterList(cabParameterActive).cabPartList(index).idPartStr.Contains("5ODOL\") Or cabParameterList(cabParameterActive).cabPartList(index).idPartStr.Contains("5UDOL\") Then
                    If drillZ > cabParameterList(cabParameterActive).cabPartList(index).posZprop And drillZ < cabParameterList(cabParameterActive).cabPartList(index).posZprop + cabParameterList(cabParameterActive).cabPartList(index).lengthZprop Then
                        drillPartID = index
                    End If
                Else
                    'Linker Türanschlag
                    If cabParameterList(cabParameterActive).cabPartList(index).idPartStr.Contains("LDOL\") And hingeTypeUsed = 6 Then
                        ' With hinge type 6, a frame marked "LDOL\" is taken at once and ends the
                        ' scan.
                        drillPartID = index
                        GoTo exitHere

                    Else
                        ' Any other position 1 frame sets the drill part to the first front. It
                        ' uses the last front instead when the first starts more than 10 to the
                        ' right of the area: area posX 500 and first-front posX 518 give 518 >
                        ' 510, so the last front is used.
                        drillPartID = cabAreaIn.idFrontprop.First
                        If cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop > cabAreaIn.posXprop + 10 Then drillPartID = cabAreaIn.idFrontprop.Last
                    End If
                End If

            ElseIf doorHingePos = 2 And cabParameterList(cabParameterActive).cabPartList(index).partName = nameDoorRight Then

                ' Position 2 takes a part named nameDoorRight.
                drillPartID = index

            Else
                ' Positions 7 and 71 stop at the first right door, and positions 8 and 81 at the
                ' first left door. The index overrides after exitHere can still replace this
                ' choice when the area has enough fronts.
                If doorHingePos = 7 And cabParameterList(cabParameterActive).cabPartList(index).partName = nameDoorRight Then
                    drillPartID = index
                    GoTo exitHere
                End If
                If doorHingePos = 8 And cabParameterList(cabParameterActive).cabPartList(index).partName = nameDoorLeft Then
                    drillPartID = index
                    GoTo exitHere
                End If

                If doorHingePos = 71 And cabParameterList(cabParameterActive).cabPartList(index).partName = nameDoorRight Then
                    drillPartID = index
                    GoTo exitHere
                End If
                If doorHingePos = 81 And cabParameterList(cabParameterActive).cabPartList(index).partName = nameDoorLeft Then
                    drillPartID = index
                    GoTo exitHere
                End If

                ' Position 2 frames mirror the position 1 frame rules. A frame with one of the two
                ' right-hand markers is taken only when drillZ lies strictly inside its Z span,
                ' and "RDOR\" with type 6 is taken at once. Otherwise the last front is used,
                ' unless it starts left of the area's posX + 10; then the first front is used.
                If doorHingePos = 2 And cabParameterList(cabParameterActive).cabPartList(index).partName = nameFrame Then
                    'Rechter Türanschlag
                    If cabParameterList(cabParameterActive).cabPartList(index).idPartStr.Contains("5ODOR\") Or cabParameterList(cabParameterActive).cabPartList(index).idPartStr.Contains("5UDOR\") Then
                        If drillZ > cabParameterList(cabParameterActive).cabPartList(index).posZprop And drillZ < cabParameterList(cabParameterActive).cabPartList(index).posZprop + cabParameterList(cabParameterActive).cabPartList(index).lengthZprop Then
                            drillPartID = index
                        End If
                    Else
                        'Rechter Türanschlag#
                        If cabParameterList(cabParameterActive).cabPartList(index).idPartStr.Contains("RDOR\") And hingeTypeUsed = 6 Then
                            drillPartID = index
                            GoTo exitHere

                        Else
                            drillPartID = cabAreaIn.idFrontprop.Last
                            If cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop < cabAreaIn.posXprop + 10 Then drillPartID = cabAreaIn.idFrontprop.First
                        End If
                    End If

                ElseIf doorHingePos = 9 And cabParameterList(cabParameterActive).cabPartList(index).partName = nameDoorRight Then
                    ' Position 9 with a right door takes the last front, and so does position 91
                    ' with a left door.
                    drillPartID = cabAreaIn.idFrontprop.Last

                ElseIf doorHingePos = 91 And cabParameterList(cabParameterActive).cabPartList(index).partName = nameDoorLeft Then
                    drillPartID = cabAreaIn.idFrontprop.Last
                    drillBackPartID = cabAreaIn.idFrontprop.First

                ElseIf doorHingePos = 1 And cabParameterList(cabParameterActive).cabPartList(index).partName = nameDoorRight And cabParameterList(cabParameterActive).cabEndRightprop = 5 Then
                    ' Position 1 also accepts a right door when the cabinet's cabEndRightprop is
                    ' 5.
                    drillPartID = index
                End If
            End If
        Next

' All paths of the scan meet here, whether by GoTo or by running out of front parts.
exitHere:

        'Keine Kollisionsbohrung für AGR bei Einzeltüre oder Front AGR bei Kompakt-Obenscharnier
        drillBackPartID = -1
        ' drillBackPartID has just been set to -1. Only hinge type 6 searches for a back part
        ' here; for other types it stays -1 unless the index overrides after this block assign
        ' one. Within each loop, later matches overwrite earlier ones, so the last qualifying
        ' front wins.
        If hingeTypeUsed = 6 Then  'AGR- Topscharnier angepasst für Blumscharnier
            For Each index In cabAreaIn.idFrontprop
                ' A front other than the drill part qualifies when three things hold: its posX is
                ' within 5 of referencePosXL1, its Z span strictly contains referencePosZ1, and
                ' the cabinet is unrotated. With referencePosXL1 600, fronts at posX 596 to 604
                ' pass the X test. Otherwise, for positions 1 and 2, a front named nameFrontBlende
                ' qualifies.
                If Not drillPartID = index And Math.Abs(cabParameterList(cabParameterActive).cabPartList(index).posXprop - referencePosXL1) < 5 And cabParameterList(cabParameterActive).cabPartList(index).posZprop < referencePosZ1 And
                        cabParameterList(cabParameterActive).cabPartList(index).posZprop + cabParameterList(cabParameterActive).cabPartList(index).lengthZprop > referencePosZ1 And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                    drillBackPartID = index

                ElseIf doorHingePos = 1 And cabParameterList(cabParameterActive).cabPartList(index).partName = nameFrontBlende Then
                    drillBackPartID = index

                ElseIf doorHingePos = 2 And cabParameterList(cabParameterActive).cabPartList(index).partName = nameFrontBlende Then
                    drillBackPartID = index

                ElseIf doorHingePos = 2 And cabParameterList(cabParameterActive).cabPartList(index).partName = nameFaceFrame And
                        cabParameterList(cabParameterActive).cabPartList(index).posXprop < referencePosXR2 And cabParameterList(cabParameterActive).cabPartList(index).posXprop + cabParameterList(cabParameterActive).cabPartList(index).lengthXprop > referencePosXR2 And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                    ' For position 2, a face frame qualifies when its X span strictly contains
                    ' referencePosXR2 and the cabinet is unrotated; posX 880 and lengthX 40
                    ' contain 900.
                    drillBackPartID = index

                End If
            Next

            ' With cabTrimFaceFrame set, the search continues in the front list of the cabinet's
            ' first area, cabAreaList(0), and any match there replaces the back part found above.
            ' The test depends on the cabinet's Z angle; angles other than 0, 90 and 270 add
            ' nothing.
            If cabParameterList(cabParameterActive).cabTrimFaceFrame Then
                If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                    'suche in VR nach Blende bei schnittkante
                    For Each index In cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop
                        ' The first test repeats the within-5 X rule and the Z-span rule used for
                        ' the area's own fronts.
                        If Not drillPartID = index And Math.Abs(cabParameterList(cabParameterActive).cabPartList(index).posXprop - referencePosXL1) < 5 And cabParameterList(cabParameterActive).cabPartList(index).posZprop < referencePosZ1 And
                                cabParameterList(cabParameterActive).cabPartList(index).posZprop + cabParameterList(cabParameterActive).cabPartList(index).lengthZprop > referencePosZ1 And
                                cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                            drillBackPartID = index

                        ElseIf doorHingePos = 1 And cabParameterList(cabParameterActive).cabPartList(index).partName = nameFaceFrame And
                                cabParameterList(cabParameterActive).cabPartList(index).posXprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthXprop < cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop Then
                            ' A position 1 face frame qualifies when its posX plus the drill
                            ' part's lengthX stays left of the drill part's posX. With the drill
                            ' part at posX 600 and lengthX 450, a frame at 100 gives 550 < 600 and
                            ' qualifies; a frame at 200 gives 650 and does not.
                            drillBackPartID = index

                        ElseIf doorHingePos = 2 And cabParameterList(cabParameterActive).cabPartList(index).partName = nameFaceFrame And
                                Math.Abs(cabParameterList(cabParameterActive).cabPartList(index).posXprop - (cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthXprop)) < 50 Then
                            ' A position 2 face frame qualifies when its posX lies within 50 of
                            ' the drill part's right edge. Drill posX 600 and lengthX 450 put that
                            ' edge at 1050, so frames starting strictly between 1000 and 1100
                            ' qualify.
                            drillBackPartID = index

                        End If
                    Next

                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                    'suche in VR nach Blende bei schnittkante
                    For Each index In cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop
                        ' At 270 degrees the fronts are compared along Y. For position 1, a face
                        ' frame qualifies when its far Y edge (posY plus lengthY) lies within 50
                        ' of the drill part's posY. For position 2, its posY must lie within 50 of
                        ' the drill part's far Y edge.
                        If doorHingePos = 1 And cabParameterList(cabParameterActive).cabPartList(index).partName = nameFaceFrame And
                                Math.Abs(cabParameterList(cabParameterActive).cabPartList(index).posYprop + cabParameterList(cabParameterActive).cabPartList(index).lengthYprop - cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop) < 50 Then
                            drillBackPartID = index

                        ElseIf doorHingePos = 2 And cabParameterList(cabParameterActive).cabPartList(index).partName = nameFaceFrame And
                                    Math.Abs(cabParameterList(cabParameterActive).cabPartList(index).posYprop - (cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop)) < 50 Then
                            drillBackPartID = index

                        End If
                    Next
                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                    'suche in VR nach Blende bei schnittkante
                    For Each index In cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop
                        ' At 90 degrees the same two Y tests apply with the positions swapped:
                        ' position 2 uses the far-edge-to-start test and position 1 the
                        ' start-to-far-edge test.
                        If doorHingePos = 2 And cabParameterList(cabParameterActive).cabPartList(index).partName = nameFaceFrame And
                                Math.Abs(cabParameterList(cabParameterActive).cabPartList(index).posYprop + cabParameterList(cabParameterActive).cabPartList(index).lengthYprop - cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop) < 50 Then
                            drillBackPartID = index

                        ElseIf doorHingePos = 1 And cabParameterList(cabParameterActive).cabPartList(index).partName = nameFaceFrame And
                                    Math.Abs(cabParameterList(cabParameterActive).cabPartList(index).posYprop - (cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop)) < 50 Then
                            drillBackPartID = index

                        End If
                    Next
                End If
            End If
        End If

        ' These fixed index assignments override every choice above when the area has enough
        ' fronts; with fewer fronts, the earlier choices stand. Position 7 or 71 with three fronts
        ' drills the second front and uses the third as back part, and 8 or 81 do the reverse.
        ' Position 9 with four fronts drills the fourth against the third, and 91 with two fronts
        ' drills the first against the second.
        If doorHingePos = 7 And cabAreaIn.idFrontprop.Count > 2 Then
            drillPartID = cabAreaIn.idFrontprop(1)
            drillBackPartID = cabAreaIn.idFrontprop(2)
        End If
        If doorHingePos = 8 And cabAreaIn.idFrontprop.Count > 2 Then
            drillPartID = cabAreaIn.idFrontprop(2)
            drillBackPartID = cabAreaIn.idFrontprop(1)
        End If
        If doorHingePos = 71 And cabAreaIn.idFrontprop.Count > 2 Then
            drillPartID = cabAreaIn.idFrontprop(1)
            drillBackPartID = cabAreaIn.idFrontprop(2)
        End If
        If doorHingePos = 81 And cabAreaIn.idFrontprop.Count > 2 Then
            drillPartID = cabAreaIn.idFrontprop(2)
            drillBackPartID = cabAreaIn.idFrontprop(1)
        End If
        If doorHingePos = 9 And cabAreaIn.idFrontprop.Count > 3 Then
            drillPartID = cabAreaIn.idFrontprop(3)
            drillBackPartID = cabAreaIn.idFrontprop(2)
        End If
        If doorHingePos = 91 And cabAreaIn.idFrontprop.Count > 1 Then
            drillPartID = cabAreaIn.idFrontprop(0)
            drillBackPartID = cabAreaIn.idFrontprop(1)
        End If

        ' A drill part that is neither a door nor a part whose name starts with nameFrame is
        ' replaced by the second front when there are two or more fronts. VB gives And and AndAlso
        ' the same precedence and evaluates them left to right, so all four conditions must hold.
        If Not cabParameterList(cabParameterActive).cabPartList(drillPartID).partName = nameDoorLeft And Not cabParameterList(cabParameterActive).cabPartList(drillPartID).partName = nameDoorRight And
                Not cabParameterList(cabParameterActive).cabPartList(drillPartID).partName.StartsWith(nameFrame) AndAlso cabAreaIn.idFrontprop.Count > 1 Then

            drillPartID = cabAreaIn.idFrontprop(1)
        End If

        ' Each call books the hinge once as hardware and raises the active cabinet's dv_band_stk
        ' count by 1, however many holes are drilled.
        addHWtoPartList(createHinge.hingeName, createHinge.hingePrice, createHinge.hingeDescription, createHinge.hingeDescription, "", False)
        priceDV(cabParameterActive).dv_band_stk.valueDV += 1

        'Tür mit Klaue hinten ausrüsten - globalvariable auf True/False setzten - klaue nacher nur bei true einsetzen
        hingeDrillCollision = False
        ' hingeDrillCollision starts False just above and can only be set True, so one matching
        ' area marks every drilling of this hinge. hingeDistCollision serves as both the depth
        ' window and the height window.
        Dim collisionDepth As Double = createHinge.hingeDistCollision
        Dim collisionHeight As Double = createHinge.hingeDistCollision
        ' Checks every area of the cabinet, cabAreaIn included.
        For Each areaIndex In cabParameterList(cabParameterActive).cabAreaList
            ' Areas meeting this first test leave the flag as it is and, because of the ElseIf
            ' chain, skip both tests below.
            If startPelraTo And areaIndex.idCI > 0 And Not cabParameterList(cabParameterActive).cabRowOfHolesType = 0 And areaIndex.cabAreaParameters.noHoles = False Then
                hingeDrillCollision = hingeDrillCollision
            ElseIf (areaIndex.idCI = 0 Or startPelraTo) And areaIndex.posZprop - 20 < drillZ + collisionHeight / 2 And
                    areaIndex.posZprop > drillZ - collisionHeight / 2 And
                    cabAreaIn.posYprop + cabAreaIn.cabAreaParameters.offsetInterior <= referencePosY1 + collisionDepth Then
                ' The test above needs three things. First, idCI must be 0 or startPelraTo set.
                ' Second, the area's posZ must satisfy posZ - 20 < drillZ + h/2 and posZ > drillZ
                ' - h/2; with drillZ 300 and window 40, that admits posZ strictly between 280 and
                ' 340. Third, cabAreaIn's posY plus offsetInterior must be at most referencePosY1
                ' plus the depth window. Position 1 then needs the same left edge and position 2
                ' the same right edge: cabAreaIn at posX 0 width 600 and an area at posX 200 width
                ' 400 share the right edge 600.
                If doorHingePos = 1 And cabAreaIn.posXprop = areaIndex.posXprop Then
                    hingeDrillCollision = True
                ElseIf doorHingePos = 2 And cabAreaIn.posXprop + cabAreaIn.widthprop = areaIndex.posXprop + areaIndex.widthprop Then
                    hingeDrillCollision = True
                End If
            ElseIf startPelraTo And areaIndex.posZprop < drillZ And
                    areaIndex.posZprop + areaIndex.heightprop > drillZ And
                    cabAreaIn.posYprop + cabAreaIn.cabAreaParameters.offsetInterior <= referencePosY1 + collisionDepth AndAlso
                    areaIndex.cabAreaParameters.interiors.Count > 0 Then
                ' With startPelraTo set and the same depth condition, an area whose Z span
                ' strictly contains drillZ sets the flag when any of its interiors has typeID
                ' 2222.
                For holeCounter As Integer = 0 To areaIndex.cabAreaParameters.interiors.Count - 1
                    If areaIndex.cabAreaParameters.interiors(holeCounter).typeID = 2222 Then
                        hingeDrillCollision = True
                    End If
                Next
            End If
        Next

        ' For type 6, drillY is capped at the area's posY: drillY 25 with area posY 18 becomes 18.
        If drillY > cabAreaIn.posYprop And hingeTypeUsed = 6 Then
            'Schnittkante ist auf Breite cabArea
            drillY = cabAreaIn.posYprop
        End If

        ' One pass per template hole, in list order. drillPartID and drillBackPartID are saved
        ' here and restored after the hole. drillY, referencePosXR1, leftPartID and rightPartID
        ' are not restored, so a value a branch assigns to them stays for the following holes.
        For Each hingeHole As cncHoles In createHinge.hingeHoles
            Dim rotHingeVertex As New vec3DTC(0, 0, 0)
            Dim drillPartIDg As Integer = drillPartID
            Dim drillBackPartIDg As Integer = drillBackPartID

            'refresh ref X für ZV und HS Bohrungen
            drillXPosR = drillXLimitR
            drillXPosL = drillXLimitL
            referencePosXL1 = drillXLimitL

            ' rotHingeVertex is built only when a back part exists, and only the type 6,
            ' area-referenced, position 2 case below reads it. At 90 degrees, the back part's posY
            ' plus partWidth is passed to rotateVertexToMiddleWall instead of its posY.
            If drillBackPartID >= 0 Then
                If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                    rotHingeVertex = rotateVertexToMiddleWall(New vec3DTC(cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop, cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).partWidth, cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posZprop))
                Else
                    rotHingeVertex = rotateVertexToMiddleWall(New vec3DTC(cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop, cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop, cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posZprop))
                End If
            End If

            ' holeReferenceID 0 takes its X edges from parts chosen by hinge type and position, ID
            ' 1 starts from the current reference edges, and any other ID keeps the edges restored
            ' above. Type 5 at position 3 sets only drillXPosL, to the cabinet's posX plus
            ' cabEndLeftDepthprop.
            If hingeHole.holeReferenceID = 0 Then
                '####Referenz zu gesamte cabArea
                If hingeTypeUsed = 6 Then
                    'Top Mount
                    ' With no back part, the part before the drill part in the list becomes the
                    ' back part. Because the IDs are restored after each hole, this lasts only for
                    ' the current hole.
                    If drillBackPartID = -1 Then
                        drillBackPartID = drillPartID - 1
                    End If
                    ' For type 6, position 1 spans from the drill part's left edge to the back
                    ' part's right edge. Other positions span from the back part's right edge to
                    ' the drill part's right edge. Example for position 1: drill part posX 400,
                    ' back part posX 380 and lengthX 16 give L 400 and R 396.
                    If doorHingePos = 1 Then
                        drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                        drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthXprop
                    Else
                        drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthXprop
                        drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthXprop
                    End If
                    ' Position 2 replaces both edges with the X of rotHingeVertex. That X is 0
                    ' when the hole started without a back part, since the vertex keeps its (0, 0,
                    ' 0) default.
                    If doorHingePos = 2 Then
                        drillXPosL = rotHingeVertex.x
                        drillXPosR = rotHingeVertex.x
                    End If
                    ' referencePosXR1 keeps this right edge beyond the current hole, since it is
                    ' not reset per hole.
                    referencePosXR1 = drillXPosR


                ElseIf hingeTypeUsed = 5 And doorHingePos = 3 Then
                    '-----Blum Hinge
                    drillXPosL = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabEndLeftDepthprop
                ElseIf hingeTypeUsed = 5 And doorHingePos = 4 Then
                    '-----Blum Hinge
                    drillXPosR = cabParameterList(cabParameterActive).cabPartList(rightPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(rightPartID).lengthXprop
                    ' Type 5 at position 4 takes R from the right side part's right edge and, with
                    ' more than two fronts, drills the second front for this hole.
                    If cabAreaIn.idFrontprop.Count > 2 Then
                        drillPartID = cabAreaIn.idFrontprop(1)
                    End If

                ElseIf hingeTypeUsed = 5 And doorHingePos = 7 Then
                    '-----Blum Hinge
                    drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop
                    drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthYprop

                    ' For type 5 at position 7, the drill part gives the final values: L and
                    ' referencePosXL1 take its posX, and R takes its posY plus lengthY. R thus
                    ' holds a Y coordinate, which the -X and -Y hole code for this case later uses
                    ' as drillY.
                    drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                    referencePosXL1 = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                    drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop

                ElseIf hingeTypeUsed = 5 And doorHingePos = 8 Then
                    '-----Blum Hinge
                    drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop
                    drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthYprop

                    ' Type 5 at position 8 takes the same drill-part values as position 7.
                    drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                    referencePosXL1 = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                    drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop

                ElseIf hingeTypeUsed = 7 And doorHingePos = 8 Then
                    '-----Grass Grau Cup
                    drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop
                    drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthYprop

                    ' Type 7 at position 8 also takes L and referencePosXL1 from the drill part's
                    ' posX. R takes the drill part's far Y edge only when neither cabinet end
                    ' setting is 5; otherwise R keeps the edge restored from drillXLimitR.
                    drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                    referencePosXL1 = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                    If Not cabParameterList(cabParameterActive).cabEndLeftprop = 5 And Not cabParameterList(cabParameterActive).cabEndRightprop = 5 Then
                        drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop
                    End If

                ElseIf hingeTypeUsed = 5 And doorHingePos = 71 Then
                    '-----Kolision Bohrungen Blum Hinge
                    drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop
                    drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthXprop

                    ' Type 5 at positions 71 and 81 takes the drill part's X span: posX 300 and
                    ' lengthX 19 give L 300 and R 319.
                    drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                    referencePosXL1 = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                    drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthXprop

                ElseIf hingeTypeUsed = 5 And doorHingePos = 81 Then
                    '-----Kolision Bohrungen Blum Hinge
                    drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop
                    drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthXprop

                    drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                    referencePosXL1 = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                    drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthXprop

                ElseIf hingeTypeUsed = 7 And doorHingePos = 9 Then
                    '-----Grass Grau Bohrung oben
                    drillBackPartID = cabAreaIn.idFrontprop.Item(0)
                    ' Type 7 at position 9 measures from a back part picked here: the first front,
                    ' or the third when the area has exactly four fronts. L and referencePosXL1
                    ' take its posX, and R takes its right edge.
                    If cabAreaIn.idFrontprop.Count = 4 Then
                        drillBackPartID = cabAreaIn.idFrontprop.Item(2)
                    End If
                    drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop
                    referencePosXL1 = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop
                    drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthXprop

                ElseIf hingeTypeUsed = 7 And doorHingePos = 91 Then
                    '-----Blum Hinge
                    If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                        ' Type 7 at position 91 depends on the cabinet angle. At 270 degrees,
                        ' referencePosXL1 is the cabinet's posX minus the back part's posY plus
                        ' its lengthY, and both edges become the back part's posY plus roomDepth1.
                        referencePosXL1 = 1 * (cabParameterList(cabParameterActive).cabPosXprop + (-1 * cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthYprop))
                        drillXPosR = 1 * (cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop) + cabDimensions.roomDepth1
                        drillXPosL = drillXPosR
                    ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then

                        ' At 90 degrees, both edges and referencePosXL1 are the negated back-part
                        ' posY minus its lengthY: posY -600 and lengthY 19 give 600 - 19 = 581.
                        drillXPosL = 1 * (0 + (-1 * cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop - cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthYprop))
                        referencePosXL1 = 1 * (0 + (-1 * cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop - cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthYprop))
                        drillXPosR = drillXPosL
                    Else
                        ' At any other angle, the first front becomes the back part for this hole
                        ' and supplies the X span.
                        drillBackPartID = cabAreaIn.idFrontprop.Item(0)

                        drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop
                        referencePosXL1 = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop
                        drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthXprop
                    End If

                Else
                    ' Any other combination of type and position uses the caller's second pair of
                    ' edges.
                    drillXPosL = referencePosXL2
                    referencePosXL1 = referencePosXL2
                    drillXPosR = referencePosXR2
                End If

            ElseIf hingeHole.holeReferenceID = 1 Then
                '####Referenz zu cabPart 
                drillXPosL = referencePosXL1
                ' Part-referenced holes start from the current reference edges. referencePosXL1
                ' was reset for this hole, but referencePosXR1 may still hold a value set by an
                ' earlier hole. Only types 5, 6 and 7 adjust these edges below; other types drill
                ' from them as they are.
                drillXPosR = referencePosXR1

                If hingeTypeUsed = 6 Or hingeTypeUsed = 5 Or hingeTypeUsed = 7 Then   'AGR- Topscharnier angepasst für Blumscharnier oder Blum
                    If Not hingeTypeUsed = 7 Then ' Grass x+x 90 Grad cupboard

                        If drillBackPartID >= 0 Then

                            If Not cabParameterList(cabParameterActive).cabPartList(drillPartID).partName.Contains("_blind") AndAlso Not cabParameterList(cabParameterActive).cabPartList(drillBackPartID).partName = nameFrontBlende AndAlso cabParameterList(cabParameterActive).cabPartList(drillBackPartID).partName = nameFaceFrame Then

                            End If
                        End If
                    End If

                    ' Position 2 works from the drill part's right edge, adjusted for the cabinet
                    ' angle. At 90 degrees X is taken from negated Y: L and referencePosXL1 are
                    ' -posY - lengthY, and R is -posY. So posY -600 and lengthY 19 give L 581 and
                    ' R 600.
                    If doorHingePos = 2 Then
                        If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                            drillXPosL = -1 * cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop - cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop
                            referencePosXL1 = -1 * cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop - cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop
                            drillXPosR = -1 * cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop

                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                            ' At 270 degrees, only type 6 changes the edges, shifting the drill
                            ' part's Y span by roomDepth1; other types keep the starting edges.
                            If hingeTypeUsed = 6 Then
                                '----- only for top mounting hinge 
                                drillXPosL = cabDimensions.roomDepth1 + cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop
                                referencePosXL1 = cabDimensions.roomDepth1 + cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop
                                drillXPosR = cabDimensions.roomDepth1 + cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop
                            End If

                        Else
                            ' Unrotated, both edges sit on the drill part's right edge: posX 800
                            ' and lengthX 19 give 819.
                            drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthXprop
                            referencePosXL1 = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthXprop

                            drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthXprop
                        End If

                    ElseIf hingeTypeUsed = 5 And doorHingePos = 7 Then
                        '-----Blum Hinge
                        drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                        ' For type 5 at position 7, L and R end on the back part's values: L its
                        ' posX and R its far Y edge. referencePosXL1 holds the drill part's posX
                        ' until the assignment after this chain replaces it.
                        referencePosXL1 = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                        drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop

                        drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop
                        drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthYprop

                    ElseIf hingeTypeUsed = 7 And doorHingePos = 7 Then
                        '-----Grass Grau Cup
                        drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                        ' Type 7 at positions 7 and 8, and type 5 at position 8, follow the same
                        ' pattern: the back part's posX and far Y edge become L and R.
                        referencePosXL1 = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                        drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop

                        drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop
                        drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthYprop

                    ElseIf hingeTypeUsed = 7 And doorHingePos = 8 Then
                        '-----Grass Grau Cup
                        drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                        referencePosXL1 = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                        drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop

                        drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop
                        drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthYprop

                    ElseIf hingeTypeUsed = 5 And doorHingePos = 8 Then
                        '-----Blum Hinge
                        drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                        referencePosXL1 = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                        drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop

                        drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop
                        drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthYprop

                    ElseIf hingeTypeUsed = 5 And doorHingePos = 71 Then
                        '-----kollision Bohrungen Blum Hinge
                        drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                        ' Type 5 at positions 71 and 81 ends on the back part's X span instead.
                        referencePosXL1 = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                        drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop

                        drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop
                        drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthXprop
                    ElseIf hingeTypeUsed = 5 And doorHingePos = 81 Then
                        '-----kollision Bohrungen Blum Hinge
                        drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                        referencePosXL1 = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                        drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop

                        drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop
                        drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthXprop

                    ElseIf hingeTypeUsed = 5 And doorHingePos = 3 Then
                        '-----Blum Hinge
                        drillXPosL = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabEndLeftDepthprop + cabParameterList(cabParameterActive).cabGapLeftprop
                    ElseIf hingeTypeUsed = 5 And doorHingePos = 4 Then
                        '-----Blum Hinge
                        If Not cabParameterList(cabParameterActive).cabPartList(drillPartID).partName = nameDoorRight And hingeHole.holeDirection.y = -1 Then
                            ' For type 5 at position 4, a hole pointing -Y whose drill part is not
                            ' a right door moves to the last front for this hole, when there are
                            ' more than two fronts.
                            If cabAreaIn.idFrontprop.Count > 2 Then
                                drillPartID = cabAreaIn.idFrontprop(cabAreaIn.idFrontprop.Count - 1)
                            End If
                        End If
                    ElseIf hingeTypeUsed = 5 And doorHingePos = 31 OrElse hingeTypeUsed = 5 And doorHingePos = 41 Then
                        '-----Blum Hinge 

                    ElseIf hingeTypeUsed = 7 And doorHingePos = 9 Then
                        ' Type 7 at position 9 handles each cabinet angle separately. Unrotated,
                        ' the drill part's X span is taken first.
                        If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                            drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                            referencePosXL1 = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                            drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthXprop

                            ' Without a back part, the search walks down the part list from the
                            ' index before the drill part. It stops at the first part named
                            ' nameDoorRight or at index 0. Example: drill part 12 with a right
                            ' door at 9 stops at 9; with no right door it stops at 0.
                            If drillBackPartID < 0 Then
                                drillBackPartID = drillPartID - 1
                                Do
                                    If cabParameterList(cabParameterActive).cabPartList(drillBackPartID).partName = nameDoorRight Or drillBackPartID <= 0 Then
                                        Exit Do
                                    End If
                                    drillBackPartID -= 1
                                Loop
                            End If

                            ' The final edges come from the back part, with R extended by half the
                            ' inside gap. Back posX 300, lengthX 19 and cabGapInsideprop 3 give L
                            ' 300 and R 320.5.
                            drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop
                            drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthXprop + cabParameterList(cabParameterActive).cabGapInsideprop / 2

                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                            ' At 90 degrees, the edges come from the negated Y span of the drill
                            ' part, and the same back-part search runs.
                            drillXPosL = -1 * (cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop)
                            referencePosXL1 = -1 * (cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop)
                            drillXPosR = -1 * (cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop)

                            If drillBackPartID < 0 Then
                                drillBackPartID = drillPartID - 1
                                Do
                                    If cabParameterList(cabParameterActive).cabPartList(drillBackPartID).partName = nameDoorRight Or drillBackPartID <= 0 Then
                                        Exit Do
                                    End If
                                    drillBackPartID -= 1
                                Loop
                            End If

                            ' L is the negated far Y edge of the drill part, and R is the negated
                            ' back-part posY less half the gap. Back posY -300 and gap 3 give R
                            ' 301.5.
                            drillXPosL = -1 * (cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop)
                            drillXPosR = -1 * (cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop - cabParameterList(cabParameterActive).cabGapInsideprop / 2)

                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                            ' At 270 degrees, the drill part's Y values are shifted by roomDepth1.
                            drillXPosL = cabDimensions.roomDepth1 + cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop
                            referencePosXL1 = cabDimensions.roomDepth1 + cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop
                            drillXPosR = cabDimensions.roomDepth1 + (cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop)

                            If drillBackPartID < 0 Then
                                drillBackPartID = drillPartID - 1
                                Do
                                    If cabParameterList(cabParameterActive).cabPartList(drillBackPartID).partName = nameDoorRight Or drillBackPartID <= 0 Then
                                        Exit Do
                                    End If
                                    drillBackPartID -= 1
                                Loop
                            End If

                            ' R adds the back part's posY and the drill part's lengthY to
                            ' roomDepth1 and subtracts half the gap.
                            drillXPosL = cabDimensions.roomDepth1 + cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop
                            drillXPosR = cabDimensions.roomDepth1 + (cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop - cabParameterList(cabParameterActive).cabGapInsideprop / 2)
                        End If

                    ElseIf hingeTypeUsed = 7 And doorHingePos = 91 Then
                        '-----Grass Grau Cup
                        drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                        ' For type 7 at position 91 without a back part, the part listed just
                        ' before the drill part serves as back part for this hole.
                        referencePosXL1 = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                        drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthXprop

                        If drillBackPartID < 0 Then
                            drillBackPartID = drillPartID - 1
                        End If

                        ' Unrotated, the edges are the drill part's X span, with R extended by
                        ' half the inside gap.
                        drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                        drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthXprop + cabParameterList(cabParameterActive).cabGapInsideprop / 2

                        ' At 270 and 90 degrees, the edges are recomputed from the back part's Y
                        ' values, using the same formulas as the area-referenced position 91 case.
                        If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                            referencePosXL1 = 1 * (cabParameterList(cabParameterActive).cabPosXprop + (-1 * cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthYprop))
                            drillXPosR = 1 * (cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop) + cabDimensions.roomDepth1
                            drillXPosL = drillXPosR
                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                            drillXPosL = 1 * (0 + (-1 * cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop - cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthYprop))
                            referencePosXL1 = 1 * (0 + (-1 * cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop - cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthYprop))
                            drillXPosR = drillXPosL
                        End If

                    ElseIf hingeTypeUsed = 6 And doorHingePos = 1 Then
                        '# Topfelx #- Bohrung auf Rechte Schnittkante der cabPart 
                        drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                        ' For type 6 at position 1, both edges and referencePosXR1 start on the
                        ' drill part's posX.
                        drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                        referencePosXR1 = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                        If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then

                            ' At 270 degrees, both edges end on the drill part's posY plus
                            ' roomDepth1.
                            drillXPosL = 1 * (cabParameterList(cabParameterActive).cabPosXprop + (-1 * cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop))
                            referencePosXL1 = 1 * (cabParameterList(cabParameterActive).cabPosXprop + (-1 * cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop))
                            drillXPosR = 1 * (cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop) + cabDimensions.roomDepth1
                            drillXPosL = drillXPosR
                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                            ' At 90 degrees several formulas are assigned in turn and the last
                            ' ones decide. L and referencePosXL1 end as the negated drill-part
                            ' posY minus its lengthY, and R equals L.
                            drillXPosL = 1 * (-1 * cabParameterList(cabParameterActive).cabPosYprop + (-1 * cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthXprop))
                            referencePosXL1 = 1 * (-1 * cabParameterList(cabParameterActive).cabPosYprop + (-1 * cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthXprop))
                            drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                            referencePosXL1 = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                            drillXPosL = 1 * (-1 * cabParameterList(cabParameterActive).cabPosYprop + (-1 * cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop - cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop))
                            referencePosXL1 = 1 * (-1 * cabParameterList(cabParameterActive).cabPosYprop + (-1 * cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop - cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop))
                            drillXPosL = 1 * (0 + (-1 * cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop - cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop))
                            referencePosXL1 = 1 * (0 + (-1 * cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop - cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop))
                            drillXPosR = drillXPosL
                        End If
                    Else

                        ' Every other combination starts both edges on the drill part's posX. At
                        ' 270 degrees, L becomes the cabinet's posX minus the drill part's posY
                        ' plus its lengthY, and R becomes that posY. At 90 degrees, L is -posY -
                        ' lengthY and R is the posY.
                        drillXPosL = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                        drillXPosR = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                        referencePosXR1 = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                        If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then

                            drillXPosL = 1 * (cabParameterList(cabParameterActive).cabPosXprop + (-1 * cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop))
                            referencePosXL1 = 1 * (cabParameterList(cabParameterActive).cabPosXprop + (-1 * cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop))
                            drillXPosR = 1 * (cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop)
                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                            drillXPosL = 1 * (0 + (-1 * cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop - cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop))
                            referencePosXL1 = 1 * (0 + (-1 * cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop - cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop))
                            drillXPosR = 1 * (cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop)
                        End If
                    End If

                    '#### für Typ 1 drillpartID immer die vordere Bohrung
                    referencePosXL1 = drillXPosL
                    ' Both reference edges are set to the final L and R, so the hole code below
                    ' can use either pair. referencePosXR1 keeps this value into later holes.
                    referencePosXR1 = drillXPosR

                    ' A hole with negative holePosX is drilled into the back part instead of the
                    ' drill part; the swap lasts for this hole only.
                    If hingeHole.holePosX < 0 Then
                        drillPartID = drillBackPartID
                    End If
                End If
            End If

            ' When the area has several left parts and idSubAreaprop is below 10, the left part
            ' whose Z span strictly contains drillZ becomes leftPartID. The last such part wins,
            ' and the choice stays for later holes.
            If cabAreaIn.idLeftprop.Count > 1 And cabAreaIn.idSubAreaprop < 10 Then
                'Anz left part
                For Each partIndex In cabAreaIn.idLeftprop
                    If leftPartID <> partIndex Then
                        'Links auch
                        If cabParameterList(cabParameterActive).cabPartList(partIndex).posZprop < drillZ And cabParameterList(cabParameterActive).cabPartList(partIndex).posZprop + cabParameterList(cabParameterActive).cabPartList(partIndex).lengthZprop > drillZ Then
                            leftPartID = partIndex
                        End If
                    End If
                Next
            End If
            ' Right side parts are scanned the same way to set rightPartID.
            If cabAreaIn.idRightprop.Count > 1 And cabAreaIn.idSubAreaprop < 10 Then
                'Anz right part
                For Each partIndex In cabAreaIn.idRightprop
                    If leftPartID <> partIndex Then
                        'rechts auch
                        If cabParameterList(cabParameterActive).cabPartList(partIndex).posZprop < drillZ And cabParameterList(cabParameterActive).cabPartList(partIndex).posZprop + cabParameterList(cabParameterActive).cabPartList(partIndex).lengthZprop > drillZ Then
                            rightPartID = partIndex
                        End If
                    End If
                Next
            End If

            ' In sub-areas whose idSubAreaprop is 10 or more, _prop flips the sign of the hole's Y
            ' offset and additionalC shifts the Y start by the negated partType(12) thickness.
            ' Example: drillY 0, holePosY 37 and thickness 19 give Y 37 normally, but -19 - 37 =
            ' -56 in such a sub-area.
            Dim _prop As Integer = 1
            Dim additionalC As Integer = 0

            ' The code treats positions 1, 7, 8 and 9 as the left side. A hole is drilled along X
            ' when its direction x is exactly ±1, and otherwise along Y when y is ±1. Any other
            ' direction adds no drilling, though ccCounter still advances.
            If doorHingePos = 1 Or doorHingePos = 7 Or doorHingePos = 8 Or doorHingePos = 9 Then    'left Side
                If Math.Abs(hingeHole.holeDirection.x) = 1 Then
                    ' A +X hole is marked yy 1000 and drilled into rightPartID. It starts at
                    ' drillXPosL + holePosX and ends holeDepth further along +X: L 19, holePosX 9
                    ' and depth 12 run from 28 to 40.
                    If hingeHole.holeDirection.x = 1 Then
                        yy = 1000
                        If cabAreaIn.idSubAreaprop >= 10 Then
                            _prop = -1
                            additionalC = -1 * cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                        End If
                        If doorHingePos = 71 Then
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, rightPartID, New cabParts.Drilling(drillXPosR - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                     drillXPosR - hingeHole.holePosX + hingeHole.holeDirection.x * hingeHole.holeDepth, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                        Else
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, rightPartID, New cabParts.Drilling(drillXPosL + hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                     drillXPosL + hingeHole.holePosX + hingeHole.holeDirection.x * hingeHole.holeDepth, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                        End If
                    ElseIf hingeHole.holeDirection.x = -1 And Not isInRoH Then
                        ' A -X hole, skipped when isInRoH is True, is marked yy 1001. Its target
                        ' part and axis depend on the hinge type and position.
                        yy = 1001
                        If cabAreaIn.idSubAreaprop >= 10 Then
                            _prop = -1
                            additionalC = -1 * cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                        End If
                        ' Type 5 at position 7 drills the drill part along Y, and drillY becomes
                        ' R, the drill part's far Y edge set above. The X start is referencePosXL1
                        ' + holePosY, and the Y start is drillY + additionalC - holePosX, since
                        ' _prop is forced to -1. The roles of holePosX and holePosY are thus
                        ' swapped, and the hole runs toward -Y.
                        If hingeTypeUsed = 5 And doorHingePos = 7 Then
                            _prop = -1 'Hole close to end
                            drillY = drillXPosR
                            'conditon too check groove in bottom tab and right tab.
                            If cabParameterList(cabParameterActive).cabPartList(drillPartID).idPartStr.Contains("frontDOR") And cabParameterList(cabParameterActive).cabEndRightprop = 5 Then
                                ' When the drill part has "frontDOR" in its ID and cabEndRightprop
                                ' is 5, the X is mirrored to the part's far end. referencePosXL1
                                ' 500, lengthX 450 and holePosY 22 give 500 + 450 - 44 = 906, so
                                ' the hole sits at 928, which is 22 before 950.
                                referencePosXL1 = referencePosXL1 + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthXprop - 2 * hingeHole.holePosY
                            End If
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillPartID, New cabParts.Drilling(referencePosXL1 + hingeHole.holePosY, drillY + additionalC + _prop * hingeHole.holePosX, drillZ + hingeHole.holePosZ,
                                                 referencePosXL1 + hingeHole.holePosY, drillY + additionalC + _prop * hingeHole.holePosX + hingeHole.holeDirection.x * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                        ElseIf hingeTypeUsed = 7 And doorHingePos = 8 Then '90 Front drilliing
                            ' Type 7 at position 8 also uses R as drillY, but drills along X into
                            ' the drill part, starting at referencePosXL1 + holePosX.
                            ' referencePosXL1 moves by the drill part's lengthX when the back
                            ' part's ID contains "frontDOL" and cabEndRightprop is 5.
                            _prop = -1 'Hole close to end
                            drillY = drillXPosR
                            If cabParameterList(cabParameterActive).cabPartList(drillBackPartID).idPartStr.Contains("frontDOL") And cabParameterList(cabParameterActive).cabEndRightprop = 5 Then
                                referencePosXL1 = referencePosXL1 + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthXprop
                            End If

                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillPartID, New cabParts.Drilling(referencePosXL1 + hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                referencePosXL1 + hingeHole.holePosX + hingeHole.holeDirection.x * hingeHole.holeDepth, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                        ElseIf hingeTypeUsed = 5 And doorHingePos = 8 Then
                            'n holeID=1 & doorHingePos = 8
                            drillY = drillXPosR
                            ' Type 5 at position 8 subtracts both offsets and reverses the
                            ' direction. With direction x -1, the hole runs from referencePosXL1 -
                            ' holePosX to that point plus holeDepth, at Y drillY - holePosY.
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillPartID, New cabParts.Drilling(referencePosXL1 - hingeHole.holePosX, drillY - hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                referencePosXL1 - hingeHole.holePosX - hingeHole.holeDirection.x * hingeHole.holeDepth, drillY - hingeHole.holePosY, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))

                        ElseIf hingeTypeUsed = 7 And doorHingePos = 9 Then
                            drillY = drillY
                            ' Type 7 at position 9 drills the part listed just before the drill
                            ' part. It starts at X referencePosXR1 - holePosY and Y referencePosY1
                            ' - holePosX, and runs along Y.
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, (drillPartID - 1), New cabParts.Drilling(referencePosXR1 - hingeHole.holePosY, referencePosY1 - hingeHole.holePosX, drillZ + hingeHole.holePosZ,
                                                     referencePosXR1 - hingeHole.holePosY, referencePosY1 - hingeHole.holePosX + hingeHole.holeDirection.x * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                        Else
                            ' All other -X holes go into leftPartID, starting at drillXPosL +
                            ' holePosX.
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, leftPartID, New cabParts.Drilling(drillXPosL + hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                     drillXPosL + hingeHole.holePosX + hingeHole.holeDirection.x * hingeHole.holeDepth, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                        End If
                    End If
                Else ' for " x - x "                       '----------------####cabPart Y Bohrung from Backside Part (drillBackPinr)#### -x + x - angepasst für Blumscharnier, ---- 5 Blum####
                    If Math.Abs(hingeHole.holeDirection.y) = 1 Then
                        'X - X
                        If hingeHole.holeDirection.y = 1 Then
                            ' A +Y hole is marked yy 1001 and normally drilled into the drill
                            ' part.
                            yy = 1001
                            If cabAreaIn.idSubAreaprop >= 10 Then
                                _prop = -1
                                additionalC = -1 * cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                            End If
                            'Dia=8
                            Dim GM As Integer = drillPartID
                            If leftPartID >= 0 Then
                                ' When the hole's X falls strictly inside the left part's
                                ' thickness band, the hole moves to the left part and is marked yy
                                ' 90, and drillXPosL snaps to the left part's inner face. Example:
                                ' left part posX 0 and thickness 19 with L 10 and holePosX 5 test
                                ' 15, which lies in 0 to 19, so the hole starts at 19 + 5 = 24.
                                If cabParameterList(cabParameterActive).cabPartList(leftPartID).posXprop < drillXPosL + hingeHole.holePosX And
                                cabParameterList(cabParameterActive).cabPartList(leftPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(leftPartID).partThickness > drillXPosL + hingeHole.holePosX Then
                                    yy = 90
                                    drillXPosL = cabParameterList(cabParameterActive).cabPartList(leftPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(leftPartID).partThickness
                                    GM = leftPartID
                                End If
                            End If

                            ' The hole starts at drillY + additionalC + _prop * holePosY and runs
                            ' holeDepth along Y, scaled by _prop and the direction.
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, GM, New cabParts.Drilling(drillXPosL + hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ, drillXPosL + hingeHole.holePosX,
                                             drillY + additionalC + _prop * hingeHole.holePosY + _prop * hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))

                        ElseIf hingeHole.holeDirection.y = -1 Then
                            ' A -Y hole is marked yy 1000. The cases below are tried in order, and
                            ' the first match decides the target part.
                            yy = 1000
                            If cabAreaIn.idSubAreaprop >= 10 Then
                                _prop = -1
                                additionalC = -1 * cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                            End If
                            If hingeTypeUsed = 5 And doorHingePos = 8 Then
                                ' Type 5 at position 8 drills the back part along -Y, with R as
                                ' drillY. It starts at X referencePosXL1 + holePosX and Y drillY -
                                ' holePosY.
                                drillY = drillXPosR
                                'conditon too check groove in bottom tab and right tab.
                                If cabParameterList(cabParameterActive).cabPartList(drillPartID).idPartStr.Contains("frontDOR") And cabParameterList(cabParameterActive).cabEndRightprop = 5 Then
                                    ' When the drill part has "frontDOR" in its ID and
                                    ' cabEndRightprop is 5, the X is mirrored over the back part's
                                    ' length, as in the -X case but using holePosX.
                                    referencePosXL1 = referencePosXL1 + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthXprop - 2 * hingeHole.holePosX
                                End If
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillBackPartID, New cabParts.Drilling(referencePosXL1 + hingeHole.holePosX, drillY - hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                     referencePosXL1 + hingeHole.holePosX, drillY - hingeHole.holePosY + hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                            ElseIf hingeTypeUsed = 7 And doorHingePos = 8 And hingeHole.holeReferenceID = 0 Then
                                'Grass Cup To vertical Part Back on 90
                                drillY = drillXPosR
                                ' Type 7 at position 8 with an area-referenced hole drills the
                                ' drill part along X. It starts at X drillXPosL + holePosY and Y
                                ' drillY + holePosX, and with direction y -1 it ends holeDepth
                                ' further along +X.
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillPartID, New cabParts.Drilling(drillXPosL + hingeHole.holePosY, drillY + hingeHole.holePosX, drillZ + hingeHole.holePosZ,
                                                     drillXPosL + hingeHole.holePosY - hingeHole.holeDirection.y * hingeHole.holeDepth, drillY + hingeHole.holePosX, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                            ElseIf hingeTypeUsed = 7 And doorHingePos = 8 And hingeHole.holeReferenceID = 1 Then
                                'Grass Cup To vertical Part Back on 90               ####--y + y ---# DrillHole on Front Part of left Tab on room Depth#---- specific for Grass Cup Hinge

                                drillY = referencePosY1
                                'conditon too check groove in bottom tab and right tab.
                                If cabParameterList(cabParameterActive).cabPartList(drillPartID).idPartStr.Contains("frontDOL") And cabParameterList(cabParameterActive).cabEndRightprop = 5 Then
                                    ' For part-referenced holes, the back part is drilled along Y
                                    ' from referencePosY1. When the drill part has "frontDOL" in
                                    ' its ID and cabEndRightprop is 5, L moves by the back part's
                                    ' lengthX and the hole's X offset is subtracted instead of
                                    ' added.
                                    drillXPosL = drillXPosL + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthXprop
                                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillBackPartID, New cabParts.Drilling(drillXPosL - hingeHole.holePosX, drillY + hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                     drillXPosL - hingeHole.holePosX, drillY + hingeHole.holePosY + hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                                Else
                                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillBackPartID, New cabParts.Drilling(drillXPosL + hingeHole.holePosX, drillY + hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                     drillXPosL + hingeHole.holePosX, drillY + hingeHole.holePosY + hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                                End If
                            ElseIf hingeTypeUsed = 7 And doorHingePos = 9 Then
                                ' Type 7 at position 9 sets drillY to R, then drills from X R +
                                ' holePosX and Y referencePosY1 - holePosY. A negative holePosX
                                ' sends the hole to the back part; other holes go to the drill
                                ' part.
                                drillY = drillXPosR
                                If hingeHole.holePosX < 0 Then
                                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillBackPartID, New cabParts.Drilling(drillXPosR + hingeHole.holePosX, referencePosY1 - hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                         drillXPosR + hingeHole.holePosX, referencePosY1 - hingeHole.holePosY + hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                                Else
                                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillPartID, New cabParts.Drilling(drillXPosR + hingeHole.holePosX, referencePosY1 - hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                         drillXPosR + hingeHole.holePosX, referencePosY1 - hingeHole.holePosY + hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                                End If
                            ElseIf drillBackPartID >= 0 Then
                                'Drilling for back part
                                If cabParameterList(cabParameterActive).cabPartList(drillBackPartID).partOrientation = "XZ" And (drillXPosL + hingeHole.holePosX > cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop) And
                                    (drillXPosL + hingeHole.holePosX <= cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthXprop) Then
                                    ' A back part oriented "XZ" takes the hole when its X span
                                    ' contains the hole's X: above posX, and up to posX + lengthX
                                    ' inclusive. depthCorrection shifts the Y start by the
                                    ' partType(44) thickness minus the partType(12) thickness. It
                                    ' is 0 when the back part and drill part have the same
                                    ' thickness.
                                    Dim depthCorrection = cabParameterList(cabParameterActive).partType(44).partTypeThickness - cabParameterList(cabParameterActive).partType(12).partTypeThickness
                                    If cabParameterList(cabParameterActive).cabPartList(drillBackPartID).partThickness = cabParameterList(cabParameterActive).cabPartList(drillPartID).partThickness Then
                                        depthCorrection = 0
                                    End If
                                    If hingeTypeUsed = 7 And doorHingePos = 8888 Then '90 back part
                                        drillXPosL = drillXPosL + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthXprop
                                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillBackPartID, New cabParts.Drilling(drillXPosL - hingeHole.holePosX, drillY + depthCorrection + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                         drillXPosL - hingeHole.holePosX, drillY + depthCorrection + additionalC + _prop * hingeHole.holePosY + _prop * hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                                    Else

                                        ' The hole starts at X drillXPosL + holePosX and Y drillY
                                        ' + depthCorrection + additionalC + _prop * holePosY, and
                                        ' runs holeDepth along Y.
                                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillBackPartID, New cabParts.Drilling(drillXPosL + hingeHole.holePosX, drillY + depthCorrection + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                         drillXPosL + hingeHole.holePosX, drillY + depthCorrection + additionalC + _prop * hingeHole.holePosY + _prop * hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                                    End If
                                ElseIf hingeTypeUsed = 5 And doorHingePos = 7 Then
                                    'doorHingePos = 2 Blum Hinge 
                                    _prop = -1 'Hole close to end
                                    ' This is type 5 at position 7 when the back part did not take
                                    ' the hole: _prop is -1 and drillY becomes R. Four cases, set
                                    ' by the drill part's ID and the cabinet end settings, choose
                                    ' the target and the edge. Otherwise the back part is drilled
                                    ' along X from drillXPosL + holePosY, at Y drillY - holePosX.
                                    drillY = drillXPosR
                                    'conditon too check groove in bottom tab and right tab.
                                    If (cabParameterList(cabParameterActive).cabPartList(drillPartID).idPartStr.Contains("frontDOR") And cabParameterList(cabParameterActive).cabEndRightprop = 5) And hingeHole.holePosX >= 0 Then
                                        ' Case: drill part marked "frontDOR", cabEndRightprop 5,
                                        ' holePosX not negative. drillXPosL is mirrored over the
                                        ' back part's length, so the X ends at L + lengthX -
                                        ' holePosY, and the back part is drilled along -X.
                                        drillXPosL = drillXPosL + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthXprop - 2 * hingeHole.holePosY
                                        '-----Drill Red Tab for the End right rOW
                                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillBackPartID, New cabParts.Drilling(drillXPosL + hingeHole.holePosY, drillY + _prop * hingeHole.holePosX, drillZ + hingeHole.holePosZ,
                                                         drillXPosL + hingeHole.holePosY + hingeHole.holeDirection.y * hingeHole.holeDepth * 1, drillY + _prop * hingeHole.holePosX, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                                    ElseIf (cabParameterList(cabParameterActive).cabPartList(drillPartID).idPartStr.Contains("frontDOR") And cabParameterList(cabParameterActive).cabEndRightprop = 5) And hingeHole.holePosX < 0 Then
                                        'Blum dran kollision bohrung rechte cabPart wird gebohrt außer bei Endseite = aus,
                                        Dim hingeX As Double = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthXprop
                                        ' With a negative holePosX, the drill part's right edge
                                        ' and far Y edge form the hinge point. posX 300, lengthX
                                        ' 19, posY -600 and lengthY 19 give (319, -581). The hole
                                        ' starts at 319 + holePosX and -581 - holePosY and runs
                                        ' along -Y.
                                        Dim hingeY As Double = cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop
                                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillPartID, New cabParts.Drilling(hingeX + hingeHole.holePosX, hingeY + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                         hingeX + hingeHole.holePosX, hingeY + _prop * hingeHole.holePosY + hingeHole.holeDirection.y * hingeHole.holeDepth * 1, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                                    ElseIf (cabParameterList(cabParameterActive).cabPartList(drillPartID).idPartStr.Contains("frontDOR") And cabParameterList(cabParameterActive).cabEndLeftprop = 5) And hingeHole.holePosX < 0 Then
                                        'Blum dran kollision bohrung rechte cabPart wird gebohrt außer bei Endseite = aus,Delta abzug für Rahmentiefe
                                        Dim hingeX As Double = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                                        ' When cabEndLeftprop is 5 instead, the hinge point uses
                                        ' the drill part's left edge, and the X offset is
                                        ' subtracted.
                                        Dim hingeY As Double = cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop

                                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillPartID, New cabParts.Drilling(hingeX - hingeHole.holePosX, hingeY + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                         hingeX - hingeHole.holePosX, hingeY + _prop * hingeHole.holePosY + hingeHole.holeDirection.y * hingeHole.holeDepth * 1, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))

                                    ElseIf (frontUsed.typeID = 1) And (cabParameterList(cabParameterActive).cabPartList(drillPartID).idPartStr.Contains("frontDOL") And cabParameterList(cabParameterActive).cabEndLeftprop = 5) And hingeHole.holePosX <= 0 Then
                                        ' This case also needs frontUsed.typeID 1 and "frontDOL"
                                        ' in the drill part's ID, and it accepts a holePosX of 0.
                                        Dim hingeX As Double = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                                        Dim hingeY As Double = cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop
                                        ' A drill part oriented "YZ" is swapped for the first
                                        ' front, or for the second when the first one's ID does
                                        ' not start with "front". The hinge point is then
                                        ' recomputed from the new part; the swap lasts for this
                                        ' hole only.
                                        If cabParameterList(cabParameterActive).cabPartList(drillPartID).partOrientation = "YZ" Then
                                            drillPartID = cabAreaIn.idFrontprop(0)
                                            If Not cabParameterList(cabParameterActive).cabPartList(drillPartID).idPartStr.StartsWith("front") Then
                                                drillPartID = cabAreaIn.idFrontprop(1)
                                            End If
                                            hingeX = cabParameterList(cabParameterActive).cabPartList(drillPartID).posXprop
                                            hingeY = cabParameterList(cabParameterActive).cabPartList(drillPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillPartID).lengthYprop
                                        End If

                                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillPartID, New cabParts.Drilling(hingeX - hingeHole.holePosX, hingeY + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                         hingeX - hingeHole.holePosX, hingeY + _prop * hingeHole.holePosY + hingeHole.holeDirection.y * hingeHole.holeDepth * 1, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))

                                    ElseIf (cabParameterList(cabParameterActive).cabPartList(drillPartID).idPartStr.Contains("frontDOR") And cabParameterList(cabParameterActive).cabEndLeftprop = 5) And hingeHole.holePosX >= 0 Then
                                        'Blum dran kollision bohrung linke cabPart wird gebohrt außer bei Endseite = aus
                                        Dim hingeX As Double = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop - cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthXprop
                                        ' Case: drill part marked "frontDOR", cabEndLeftprop 5,
                                        ' holePosX not negative. hingeX is the back part's posX
                                        ' minus its lengthX, raised to posX when smaller; posX 300
                                        ' and lengthX 19 give 281, raised to 300. The hole runs
                                        ' along +X from hingeX + holePosY.
                                        If hingeX < cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop Then
                                            hingeX = cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop
                                        End If
                                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillBackPartID, New cabParts.Drilling(hingeX + hingeHole.holePosY, drillY + _prop * hingeHole.holePosX, drillZ + hingeHole.holePosZ,
                                                         hingeX + hingeHole.holePosY + hingeHole.holeDirection.y * hingeHole.holeDepth * -1, drillY + _prop * hingeHole.holePosX, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))

                                    Else
                                        ' In the remaining case, the back part is drilled along +X
                                        ' from drillXPosL + holePosY.
                                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillBackPartID, New cabParts.Drilling(drillXPosL + hingeHole.holePosY, drillY + _prop * hingeHole.holePosX, drillZ + hingeHole.holePosZ,
                                                         drillXPosL + hingeHole.holePosY + hingeHole.holeDirection.y * hingeHole.holeDepth * -1, drillY + _prop * hingeHole.holePosX, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                                    End If

                                ElseIf hingeTypeUsed = 7 And doorHingePos = 7 Then
                                    'Grass Cup To vertical Part Back on 90
                                    _prop = -1 'Hole close to first bohrung
                                    ' Type 7 at position 7 follows the type 5 pattern: _prop is
                                    ' -1, drillY becomes R, and the back part is drilled along X.
                                    drillY = drillXPosR

                                    ' When the drill part has "frontDOR" in its ID and
                                    ' cabEndLeftprop is 5, L is mirrored over the back part's
                                    ' length and the hole runs along -X. Otherwise the hole runs
                                    ' along +X from L + holePosY.
                                    If cabParameterList(cabParameterActive).cabPartList(drillPartID).idPartStr.Contains("frontDOR") And cabParameterList(cabParameterActive).cabEndLeftprop = 5 Then
                                        '-----Grass Cup Hinge
                                        drillXPosL = drillXPosL + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthXprop - 2 * hingeHole.holePosY
                                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillBackPartID, New cabParts.Drilling(drillXPosL + hingeHole.holePosY, drillY + _prop * hingeHole.holePosX, drillZ + hingeHole.holePosZ,
                                                         drillXPosL + hingeHole.holePosY + hingeHole.holeDirection.y * hingeHole.holeDepth * 1, drillY + _prop * hingeHole.holePosX, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                                    Else

                                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillBackPartID, New cabParts.Drilling(drillXPosL + hingeHole.holePosY, drillY + _prop * hingeHole.holePosX, drillZ + hingeHole.holePosZ,
                                                         drillXPosL + hingeHole.holePosY + hingeHole.holeDirection.y * hingeHole.holeDepth * -1, drillY + _prop * hingeHole.holePosX, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                                    End If
                                ElseIf hingeTypeUsed = 6 And cabParameterList(cabParameterActive).cabPartList(drillBackPartID).idPartStr.Contains("blind") And hingeHole.holePosX < 0 Then
                                    'only for top Mounting Hinge 
                                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillBackPartID, New cabParts.Drilling(referencePosXL1 + hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                           referencePosXL1 + hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY + _prop * hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                                ElseIf hingeTypeUsed = 6 And Not cabParameterList(cabParameterActive).cabPartList(drillPartID).idPartStr.Contains("blind") And hingeHole.holePosX > 0 Then
                                    'only for top Mounting Hinge 
                                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillPartID, New cabParts.Drilling(referencePosXR1 + hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                           referencePosXR1 + hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY + _prop * hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                                Else
                                    ' Type 6 splits by holePosX in the two cases just above. A
                                    ' negative offset goes to a back part whose ID contains
                                    ' "blind", measured from referencePosXL1. A positive offset
                                    ' goes to a drill part without "blind" in its ID, measured
                                    ' from referencePosXR1. All remaining cases, including
                                    ' holePosX 0 for type 6, drill the drill part along Y from
                                    ' referencePosXL1 + holePosX.
                                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillPartID, New cabParts.Drilling(referencePosXL1 + hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                    referencePosXL1 + hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY + _prop * hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                                End If
                            Else
                                ' Without a back part, -Y holes go into the drill part, starting
                                ' at drillXPosL + holePosX.
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillPartID, New cabParts.Drilling(drillXPosL + hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                     drillXPosL + hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY + _prop * hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                            End If
                        End If
                    End If
                End If

            ElseIf doorHingePos = 2 Or doorHingePos = 91 Or doorHingePos = 71 Or doorHingePos = 81 Then  'Right Side
                ' The code treats positions 2, 91, 71 and 81 as the right side. Here holePosX is
                ' subtracted from a right edge in every case except the position 91 -X case.
                If Math.Abs(hingeHole.holeDirection.x) = 1 Then
                    If hingeHole.holeDirection.x = -1 And Not isInRoH Then
                        ' A -X hole, skipped when isInRoH is True, is marked yy 1000.
                        yy = 1000
                        If cabAreaIn.idSubAreaprop >= 10 Then
                            _prop = -1
                            additionalC = -1 * cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                        End If
                        If doorHingePos = 91 Then
                            ' Position 91 drills the drill part along Y from X referencePosXR1 +
                            ' holePosY, with holePosX giving the Y offset. Since direction x is
                            ' -1, the hole runs holeDepth toward -Y.
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillPartID, New cabParts.Drilling(referencePosXR1 + hingeHole.holePosY, drillY + additionalC + _prop * hingeHole.holePosX, drillZ + hingeHole.holePosZ,
                                                    referencePosXR1 + hingeHole.holePosY, drillY + additionalC + _prop * hingeHole.holePosX + hingeHole.holeDirection.x * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                        Else
                            ' Other positions drill rightPartID from R - holePosX along +X: R 600,
                            ' holePosX 9 and depth 12 run from 591 to 603.
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, rightPartID, New cabParts.Drilling(drillXPosR - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                    drillXPosR - hingeHole.holePosX - hingeHole.holeDirection.x * hingeHole.holeDepth, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                        End If
                    ElseIf hingeHole.holeDirection.x = 1 Then
                        yy = 1001
                        If cabAreaIn.idSubAreaprop >= 10 Then
                            _prop = -1
                            additionalC = -1 * cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                        End If
                        ' A +X hole is marked yy 1001 and drilled into leftPartID from R -
                        ' holePosX, running holeDepth along -X.
                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, leftPartID, New cabParts.Drilling(drillXPosR - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                drillXPosR - hingeHole.holePosX - hingeHole.holeDirection.x * hingeHole.holeDepth, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                    End If
                Else
                    If Math.Abs(hingeHole.holeDirection.y) = 1 Then
                        If hingeHole.holeDirection.y = 1 Then
                            yy = 1001
                            If cabAreaIn.idSubAreaprop >= 10 Then
                                _prop = -1
                                additionalC = -1 * cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                            End If
                            'Dia=8
                            Dim GM As Integer = drillPartID
                            ' The +Y case mirrors the left side. When the hole's X lies strictly
                            ' inside the right part's thickness band, the hole moves to the right
                            ' part, is marked yy 90, and drillXPosR is set to the right part's
                            ' posX, its inner face. Example: right part posX 581 and thickness 19
                            ' with R 600 and holePosX 10 test 590, inside 581 to 600, so the hole
                            ' starts at 581 - 10 = 571.
                            If rightPartID >= 0 Then
                                If cabParameterList(cabParameterActive).cabPartList(rightPartID).posXprop < drillXPosR - hingeHole.holePosX And
                                cabParameterList(cabParameterActive).cabPartList(rightPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(rightPartID).partThickness > drillXPosR - hingeHole.holePosX Then
                                    yy = 90
                                    drillXPosR = cabParameterList(cabParameterActive).cabPartList(rightPartID).posXprop
                                    GM = rightPartID
                                End If
                            End If
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, GM, New cabParts.Drilling(drillXPosR - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                    drillXPosR - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY + _prop * hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))

                        ElseIf hingeHole.holeDirection.y = -1 Then
                            ' A -Y hole is marked yy 1000.
                            yy = 1000
                            If cabAreaIn.idSubAreaprop >= 10 Then
                                _prop = -1
                                additionalC = -1 * cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                            End If
                            ' With a back part and a position other than 91, the hole goes into
                            ' the back part when the back part spans the hole. The span check
                            ' converts the hole's X into the back part's axis for each cabinet
                            ' angle. Otherwise the drill part takes the hole, starting from R.
                            If drillBackPartID >= 0 And Not doorHingePos = 91 Then

                                If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                    ' At 270 degrees, the hole's X minus roomDepth1 is tested
                                    ' against the back part's Y span, start inclusive and end
                                    ' exclusive. Example: referencePosXR1 1300, holePosX 20 and
                                    ' roomDepth1 600 test 680.
                                    If -cabDimensions.roomDepth1 + referencePosXR1 - hingeHole.holePosX >= cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop And
                                        -cabDimensions.roomDepth1 + referencePosXR1 - hingeHole.holePosX < cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthYprop Then

                                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillBackPartID, New cabParts.Drilling(referencePosXR1 - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                    referencePosXR1 - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY + _prop * hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                                    Else

                                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillPartID, New cabParts.Drilling(drillXPosR - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                    drillXPosR - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY + _prop * hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                                    End If
                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                    ' At 90 degrees, the negated hole X, -referencePosXR1 +
                                    ' holePosX, is tested against the back part's Y span.
                                    If -referencePosXR1 + hingeHole.holePosX >= cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop And
                                       -referencePosXR1 + hingeHole.holePosX < cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthYprop Then

                                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillBackPartID, New cabParts.Drilling(referencePosXR1 - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                    referencePosXR1 - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY + _prop * hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                                    Else
                                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillPartID, New cabParts.Drilling(drillXPosR - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                    drillXPosR - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY + _prop * hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                                    End If

                                Else
                                    ' Unrotated, the hole's X is tested against the back part's X
                                    ' span. referencePosXR1 820 and holePosX 20 test 800, which
                                    ' lies inside a back part at posX 790 with lengthX 19, so the
                                    ' back part is drilled.
                                    If referencePosXR1 - hingeHole.holePosX >= cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop And
                                    referencePosXR1 - hingeHole.holePosX < cabParameterList(cabParameterActive).cabPartList(drillBackPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(drillBackPartID).lengthXprop Then

                                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillBackPartID, New cabParts.Drilling(referencePosXR1 - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                    referencePosXR1 - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY + _prop * hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                                    Else

                                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillPartID, New cabParts.Drilling(drillXPosR - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                    drillXPosR - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY + _prop * hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                                    End If
                                End If
                            ElseIf doorHingePos = 91 Then
                                ' Position 91 drills the first front, or the last front for a
                                ' negative holePosX, from R - holePosX.
                                Dim drillCorpID As Integer = cabAreaIn.idFrontprop.First
                                If hingeHole.holePosX < 0 Then drillCorpID = cabAreaIn.idFrontprop.Last
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillCorpID, New cabParts.Drilling(drillXPosR - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                                                                                                                       drillXPosR - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY + _prop * hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                            Else
                                ' Any other right-side -Y hole goes into the drill part, starting
                                ' from R.
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillPartID, New cabParts.Drilling(drillXPosR - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                    drillXPosR - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY + _prop * hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                            End If
                        End If
                    End If
                End If

            ElseIf doorHingePos = 3 Or doorHingePos = 31 Then   'LeftUp
                ' The code labels positions 3 and 31 LeftUp. They drill -X holes only when isInRoH
                ' is False, and Y holes in both directions.
                If Math.Abs(hingeHole.holeDirection.x) = 1 Then
                    If hingeHole.holeDirection.x = -1 And Not isInRoH Then

                        yy = 1000
                        If cabAreaIn.idSubAreaprop >= 10 Then
                            _prop = -1
                            additionalC = -1 * cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                        End If
                        ' When referencePosXL1 exactly equals the area's posX, the hole goes into
                        ' leftPartID from referencePosXL1 + holePosX. Type 5 holes run along -X;
                        ' other types run along +X.
                        If referencePosXL1 = cabAreaIn.posXprop Then
                            If hingeTypeUsed = 5 Then
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, leftPartID, New cabParts.Drilling(referencePosXL1 + hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                     referencePosXL1 + hingeHole.holePosX + hingeHole.holeDirection.x * hingeHole.holeDepth, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                            Else
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, leftPartID, New cabParts.Drilling(referencePosXL1 + hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                     referencePosXL1 + hingeHole.holePosX - hingeHole.holeDirection.x * hingeHole.holeDepth, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                            End If

                        Else
                            ' Otherwise the first front is drilled along Y. The hole starts at X
                            ' referencePosXL1 - holePosY, takes holePosX as its Y offset, and ends
                            ' holeDepth toward -Y.
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, cabAreaIn.idFrontprop.Item(0), New cabParts.Drilling(referencePosXL1 - hingeHole.holePosY, drillY + additionalC + _prop * hingeHole.holePosX, drillZ + hingeHole.holePosZ,
                                                   referencePosXL1 - hingeHole.holePosY, drillY + additionalC + _prop * hingeHole.holePosX + hingeHole.holeDirection.x * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                        End If

                    End If
                Else
                    If Math.Abs(hingeHole.holeDirection.y) = 1 Then
                        If hingeHole.holeDirection.y = 1 Then
                            yy = 1001
                            If cabAreaIn.idSubAreaprop >= 10 Then
                                _prop = -1
                                additionalC = -1 * cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                            End If
                            ' +Y holes go into the drill part from R - holePosX.
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillPartID, New cabParts.Drilling(drillXPosR - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                           drillXPosR - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY + _prop * hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))

                        ElseIf hingeHole.holeDirection.y = -1 Then
                            yy = 1000
                            ' A -Y hole moves to the second front for this hole when there is one,
                            ' and starts at referencePosXL1 + holePosX. Neither _prop nor
                            ' additionalC applies here.
                            If cabAreaIn.idFrontprop.Count > 1 Then drillPartID = cabAreaIn.idFrontprop(1)

                            Dim startPosct As vec3DTC = New vec3DTC(referencePosXL1 + hingeHole.holePosX, drillY + hingeHole.holePosY, drillZ + hingeHole.holePosZ)
                            Dim endPosct As vec3DTC = New vec3DTC(referencePosXL1 + hingeHole.holePosX, drillY + hingeHole.holePosY + (hingeHole.holeDirection.y * hingeHole.holeDepth), drillZ + hingeHole.holePosZ)
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillPartID, New cabParts.Drilling(startPosct.x, startPosct.y, startPosct.z,
                                                     endPosct.x, endPosct.y, endPosct.z, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy, hingeDrillCollision))
                        End If
                    End If
                End If

            ElseIf doorHingePos = 4 Or doorHingePos = 41 Then   'RightDown
                ' The code labels positions 4 and 41 RightDown. They follow the same direction
                ' split, and the drillings made here are created without the collision flag
                ' argument.
                If Math.Abs(hingeHole.holeDirection.x) = 1 Then
                    If hingeHole.holeDirection.x = -1 And Not isInRoH Then
                        yy = 1000
                        If cabAreaIn.idSubAreaprop >= 10 Then
                            _prop = -1
                            additionalC = -1 * cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                        End If
                        ' When the first front is named nameSeiteRechts, the -X hole goes into it
                        ' along Y. It starts at X posX + holePosY of that front and at Y its far Y
                        ' edge plus additionalC plus _prop * holePosX, and ends holeDepth toward
                        ' -Y.
                        If cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop.Item(0)).partName = nameSeiteRechts Then
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, cabAreaIn.idFrontprop.Item(0), New cabParts.Drilling(cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop.Item(0)).posXprop + hingeHole.holePosY,
                                                   cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop.Item(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop.Item(0)).lengthYprop + additionalC + _prop * hingeHole.holePosX, drillZ + hingeHole.holePosZ,
                                                   cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop.Item(0)).posXprop + hingeHole.holePosY,
                                                   cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop.Item(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop.Item(0)).lengthYprop + additionalC + _prop * hingeHole.holePosX + hingeHole.holeDirection.x * hingeHole.holeDepth, drillZ + hingeHole.holePosZ,
                                                    hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy))
                        Else
                            ' Otherwise R is reduced by the partType(6) thickness, and rightPartID
                            ' is drilled along +X from R - holePosX, with Y measured from the
                            ' area's posY instead of drillY. R 600 and thickness 19 give 581, so
                            ' holePosX 9 starts the hole at 572.
                            drillXPosR = drillXPosR - cabParameterList(cabParameterActive).partType(6).partTypeThicknessGes
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, rightPartID, New cabParts.Drilling(drillXPosR - hingeHole.holePosX, cabAreaIn.posYprop + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                    drillXPosR - hingeHole.holePosX - hingeHole.holeDirection.x * hingeHole.holeDepth, cabAreaIn.posYprop + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                                    hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy))
                        End If

                    ElseIf hingeHole.holeDirection.x = 1 Then
                        yy = 1001
                        If cabAreaIn.idSubAreaprop >= 10 Then
                            _prop = -1
                            additionalC = -1 * cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                        End If
                        ' +X holes go into leftPartID from R - holePosX and run along -X.
                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, leftPartID, New cabParts.Drilling(drillXPosR - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                               drillXPosR - hingeHole.holePosX - hingeHole.holeDirection.x * hingeHole.holeDepth, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                               hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy))
                    End If
                Else
                    If Math.Abs(hingeHole.holeDirection.y) = 1 Then
                        If hingeHole.holeDirection.y = 1 Then
                            yy = 1001
                            If cabAreaIn.idSubAreaprop >= 10 Then
                                _prop = -1
                                additionalC = -1 * cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                            End If
                            ' +Y holes go into the last part of the active cabinet's cabPartList,
                            ' at index Count - 1.
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, cabParameterList(cabParameterActive).cabPartList.Count - 1, New cabParts.Drilling(drillXPosR - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY, drillZ + hingeHole.holePosZ,
                                    drillXPosR - hingeHole.holePosX, drillY + additionalC + _prop * hingeHole.holePosY + _prop * hingeHole.holeDirection.y * hingeHole.holeDepth, drillZ + hingeHole.holePosZ, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy))

                        ElseIf hingeHole.holeDirection.y = -1 Then
                            yy = 1000
                            ' -Y holes go into the drill part from referencePosXL1 - holePosX,
                            ' without _prop or additionalC.
                            Dim startPosct As vec3DTC = New vec3DTC(referencePosXL1 - hingeHole.holePosX, drillY + hingeHole.holePosY, drillZ + hingeHole.holePosZ)
                            Dim endPosct As vec3DTC = New vec3DTC(referencePosXL1 - hingeHole.holePosX, drillY + hingeHole.holePosY + (hingeHole.holeDirection.y * hingeHole.holeDepth), drillZ + hingeHole.holePosZ)
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, drillPartID, New cabParts.Drilling(startPosct.x, startPosct.y, startPosct.z,
                                                     endPosct.x, endPosct.y, endPosct.z, hingeHole.holeDiameter, hingeHole.holeDepth, createHinge.hingeName & "_" & ccCounter & drillID, yy))
                        End If
                    End If
                End If
            End If

            ' ccCounter advances for every template hole, drilled or not, so each drilling name
            ' carries its hole's template index.
            ccCounter += 1
            ' Restoring the saved IDs undoes per-hole swaps, such as the move of a
            ' negative-holePosX hole to the back part.
            drillPartID = drillPartIDg
            drillBackPartID = drillBackPartIDg
        Next hingeHole

    End Sub

End Module
