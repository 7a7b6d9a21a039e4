' Adds one cabinet part to the active cabinet's part list. Before adding it, the part is filled
' in: materials, veneers, surfaces, edges, cutouts and a remark are copied from a matching backup
' entry, a thick veneer adds a rough-cut allowance, the grain columns are set, and
' partNonRectangular is decided from the bottom polygon. For trims, plinths, benchtops, visible
' back panels and profiles, the part can continue a same-named part of the previous cabinet
' (cabParameterActive - 1). In that case the earlier part is lengthened, its CAD entity is scaled,
' and the new part is collapsed to zero length and hidden. All of this works on shared module
' state: cabParameterList with cabParameterActive, cabPartsBackupList, cabVeneerList,
' cabPanelList, INI settings and the CAD model's entity list. The code reads the entities just
' before a part's body entity as that part's edge strips.
Imports devDept.Geometry

Partial Public Module changeVarsUI

  ''' <summary>
  ''' valVar is changed in place and is the object that is finally appended. panelName is used only
  ''' for the early exit below and for removing handle cutouts from fronts. grainRotated is stored
  ''' on the part and can swap its two size columns. Both StartsWith calls on panelName need it to
  ''' be a real string, because calling a method on Nothing throws.
  ''' </summary>
  Public Sub cabParameterList_cabPartList_Add(valVar As cabParts, panelName As String, grainRotated As Boolean)
    ' When startPelraTo is set, panels whose name starts with "interiorCR" are not added at all.
    If panelName.StartsWith("interiorCR") And startPelraTo Then Exit Sub
    ' The numbered console markers (Start, 01, 02, Ende) show in a trace how far a call got. Early
    ' exits never print the Ende marker.
    Console_WriteLine("cabParameterList_cabPartList_Add(Start)")

    ' The lookup key is built as area ID + "_part_" + part name. For example, areaIDString "A3"
    ' and partName "Door" give "A3_part_Door". Backup entries whose newPartListFullName equals
    ' this key are preferred over matches by name alone.
    Dim rahmen As String = cabParameterList(cabParameterActive).cabAreaList(valVar.idParentAreaprop).cabAreaParameters.areaIDString + "_part_" + valVar.partName
    If checkVersionOK(202316) Then
      ' When checkVersionOK(202316) is true, the key instead puts partDividedStr between "_part"
      ' and "_". It must be built the same way that newPartListFullName was stored, or the
      ' exact-match branch below never fires.
      rahmen = cabParameterList(cabParameterActive).cabAreaList(valVar.idParentAreaprop).cabAreaParameters.areaIDString + "_part" + partDividedStr + "_" + valVar.partName
    End If
    ' There are two candidate sources. The exact-key matches are used first. The name-only matches
    ' in the next list are used only when no exact match exists.
    Dim materialPanelList As List(Of cabPartsParameter) = cabPartsBackupList.Where(Function(a) (a.newPartListFullName = rahmen)).ToList
    Dim materialPanelListOld As List(Of cabPartsParameter) = cabPartsBackupList.Where(Function(a) (a.newPartListName = valVar.partName)).ToList
    ' In the exact-match branch, only the first matching backup entry is used. Each property is
    ' copied only when the backup holds a non-Nothing object, so values already on valVar stay in
    ' place for anything the backup leaves empty.
    If materialPanelList.Count > 0 Then
      If materialPanelList(0).partMaterialPanel IsNot Nothing Then
        valVar.Materialprop = materialPanelList(0).partMaterialPanel.panelName
        Dim packungsdicke As Double = materialPanelList(0).partMaterialPanel.panelUnit
      End If
      If materialPanelList(0).partMaterialVeneerOutside IsNot Nothing Then
        valVar.veneerOutsideprop = materialPanelList(0).partMaterialVeneerOutside.veneerName
      End If
      If materialPanelList(0).partMaterialVeneerInside IsNot Nothing Then
        valVar.veneerInsideprop = materialPanelList(0).partMaterialVeneerInside.veneerName
      End If
      If materialPanelList(0).partMaterialSurfaceOutside IsNot Nothing Then
        valVar.surfaceOutsideprop = materialPanelList(0).partMaterialSurfaceOutside.surfaceName
      End If
      If materialPanelList(0).partMaterialSurfaceInside IsNot Nothing Then
        valVar.surfaceInsideprop = materialPanelList(0).partMaterialSurfaceInside.surfaceName
      End If
      ' The edge columns come in groups of three per side: 6–8 front, 9–11 right, 12–14 back,
      ' 15–17 left. Each group holds the edge name, the edge thickness as text, and an emptied
      ' third column. The same layout is repeated for the other sides and in the fallback branch,
      ' so index changes must be made in all eight places.
      If materialPanelList(0).partMaterialEdgeFront IsNot Nothing Then
        valVar.edgeFrontprop = materialPanelList(0).partMaterialEdgeFront.edgeName
        valVar.partListArray(6) = materialPanelList(0).partMaterialEdgeFront.edgeName
        valVar.partListArray(7) = materialPanelList(0).partMaterialEdgeFront.edgeThickness.ToString
        valVar.partListArray(8) = ""
      End If
      If materialPanelList(0).partMaterialEdgeRight IsNot Nothing Then
        valVar.edgeRightprop = materialPanelList(0).partMaterialEdgeRight.edgeName
        valVar.partListArray(9) = materialPanelList(0).partMaterialEdgeRight.edgeName
        valVar.partListArray(10) = materialPanelList(0).partMaterialEdgeRight.edgeThickness.ToString
        valVar.partListArray(11) = ""
      End If
      If materialPanelList(0).partMaterialEdgeBack IsNot Nothing Then
        valVar.edgeBackprop = materialPanelList(0).partMaterialEdgeBack.edgeName
        valVar.partListArray(12) = materialPanelList(0).partMaterialEdgeBack.edgeName
        valVar.partListArray(13) = materialPanelList(0).partMaterialEdgeBack.edgeThickness.ToString
        valVar.partListArray(14) = ""
      End If
      If materialPanelList(0).partMaterialEdgeLeft IsNot Nothing Then
        valVar.edgeLeftprop = materialPanelList(0).partMaterialEdgeLeft.edgeName
        valVar.partListArray(15) = materialPanelList(0).partMaterialEdgeLeft.edgeName
        valVar.partListArray(16) = materialPanelList(0).partMaterialEdgeLeft.edgeThickness.ToString
        valVar.partListArray(17) = ""
      End If
      ' The cutouts are replaced only when the backup has at least one. An empty backup list keeps
      ' whatever cutouts valVar already carried.
      If materialPanelList(0).cutoutsList.Count > 0 Then
        valVar.partCutouts = materialPanelList(0).cutoutsList
      End If
      ' The remark receives the full backup key. The part is renamed only when the backup stores a
      ' non-empty new name, and this exact-match branch is the only place where valVar.partName
      ' can change.
      If materialPanelList(0).newPartListFullName IsNot Nothing Then valVar.partRemark = materialPanelList(0).newPartListFullName
      If Not materialPanelList(0).newPartListName Is Nothing And materialPanelList(0).newPartListName <> "" Then valVar.partName = materialPanelList(0).newPartListName

      ' fillArray runs after every property has been copied, so it sees the restored material,
      ' veneer, surface and edge values.
      Call valVar.fillArray()

    ElseIf materialPanelListOld.Count > 0 Then
      Dim oldValue As Integer = materialPanelListOld.Count - 1
      If materialPanelListOld(oldValue).partMaterialPanel IsNot Nothing Then
        valVar.Materialprop = materialPanelListOld(oldValue).partMaterialPanel.panelName
      End If
      If materialPanelListOld(oldValue).partMaterialVeneerOutside IsNot Nothing Then
        valVar.veneerOutsideprop = materialPanelListOld(oldValue).partMaterialVeneerOutside.veneerName
      End If
      If materialPanelListOld(oldValue).partMaterialVeneerInside IsNot Nothing Then
        valVar.veneerInsideprop = materialPanelListOld(oldValue).partMaterialVeneerInside.veneerName
      End If
      If materialPanelListOld(oldValue).partMaterialSurfaceOutside IsNot Nothing Then
        valVar.surfaceOutsideprop = materialPanelListOld(oldValue).partMaterialSurfaceOutside.surfaceName
      End If
      If materialPanelListOld(oldValue).partMaterialSurfaceInside IsNot Nothing Then
        valVar.surfaceInsideprop = materialPanelListOld(oldValue).partMaterialSurfaceInside.surfaceName
      End If
      If materialPanelListOld(oldValue).partMaterialEdgeFront IsNot Nothing Then
        valVar.edgeFrontprop = materialPanelListOld(oldValue).partMaterialEdgeFront.edgeName
        valVar.partListArray(6) = materialPanelListOld(oldValue).partMaterialEdgeFront.edgeName
        valVar.partListArray(7) = materialPanelListOld(oldValue).partMaterialEdgeFront.edgeThickness.ToString
        valVar.partListArray(8) = ""
      End If
      If materialPanelListOld(oldValue).partMaterialEdgeRight IsNot Nothing Then
        valVar.edgeRightprop = materialPanelListOld(oldValue).partMaterialEdgeRight.edgeName
        valVar.partListArray(9) = materialPanelListOld(oldValue).partMaterialEdgeRight.edgeName
        valVar.partListArray(10) = materialPanelListOld(oldValue).partMaterialEdgeRight.edgeThickness.ToString
        valVar.partListArray(11) = ""
      End If
      If materialPanelListOld(oldValue).partMaterialEdgeBack IsNot Nothing Then
        valVar.edgeBackprop = materialPanelListOld(oldValue).partMaterialEdgeBack.edgeName
        valVar.partListArray(12) = materialPanelListOld(oldValue).partMaterialEdgeBack.edgeName
        valVar.partListArray(13) = materialPanelListOld(oldValue).partMaterialEdgeBack.edgeThickness.ToString
        valVar.partListArray(14) = ""
      End If
      If materialPanelListOld(oldValue).partMaterialEdgeLeft IsNot Nothing Then
        valVar.edgeLeftprop = materialPanelListOld(oldValue).partMaterialEdgeLeft.edgeName
        valVar.partListArray(15) = materialPanelListOld(oldValue).partMaterialEdgeLeft.edgeName
        valVar.partListArray(16) = materialPanelListOld(oldValue).partMaterialEdgeLeft.edgeThickness.ToString
        valVar.partListArray(17) = ""
      End If
      If materialPanelListOld(oldValue).cutoutsList.Count > 0 Then
        valVar.partCutouts = materialPanelListOld(oldValue).cutoutsList
      End If
      ' The fallback sets the remark but never renames the part.
      If materialPanelListOld(oldValue).newPartListFullName IsNot Nothing Then valVar.partRemark = materialPanelListOld(oldValue).newPartListFullName

      valVar.fillArray()
    End If

    Console_WriteLine("cabParameterList_cabPartList_Add(01)")

    ' The outer veneer's thickness is looked up by name in cabVeneerList, using the first match.
    ' If the name is unknown, the thickness stays 0 and nothing below changes.
    If valVar.veneerOutsideprop <> "" And valVar.veneerOutsideprop IsNot Nothing Then
      Dim veneerValue As Double = 0
      Dim tempVeneerList As List(Of Veneers) = cabVeneerList.Where(Function(a) a.veneerName = valVar.veneerOutsideprop).ToList
      If tempVeneerList.Count > 0 Then
        Dim tempVeneer As Veneers = tempVeneerList(0)
        veneerValue = tempVeneerList(0).veneerThickness
      End If

      ' The rough-cut allowance applies only when the veneer is strictly thicker than 10. A
      ' thickness of exactly 10 does not qualify. Columns 2 and 3 are rewritten through
      ' valFromString, and columns 46 and 47 each grow by addGrobZuschnitt. For example, 800 and
      ' 500 with an allowance of 20 become 820 and 520. The thickness is then kept in
      ' VeneerThicknessOutside.
      If veneerValue > 10 Then
        valVar.partListArray(2) = valFromString(valVar.partListArray(2))
        valVar.partListArray(3) = valFromString(valVar.partListArray(3))
        valVar.partListArray(46) = valFromString(valVar.partListArray(46)) + addGrobZuschnitt
        valVar.partListArray(47) = valFromString(valVar.partListArray(47)) + addGrobZuschnitt
        valVar.VeneerThicknessOutside = veneerValue
      End If
    End If

    If valVar.veneerInsideprop <> "" And valVar.veneerInsideprop IsNot Nothing Then
      Dim veneerValue As Double = 0
      Dim tempVeneerList As List(Of Veneers) = cabVeneerList.Where(Function(a) a.veneerName = valVar.veneerInsideprop).ToList
      If tempVeneerList.Count > 0 Then
        Dim tempVeneer As Veneers = tempVeneerList(0)
        veneerValue = tempVeneerList(0).veneerThickness
      End If

      ' The inner veneer adds the same allowance only when there is no outer veneer name. This way
      ' columns 46 and 47 grow at most once, even when both sides carry a thick veneer.
      If veneerValue > 10 And (valVar.veneerOutsideprop = "" Or valVar.veneerOutsideprop Is Nothing) Then
        valVar.partListArray(2) = valFromString(valVar.partListArray(2))
        valVar.partListArray(3) = valFromString(valVar.partListArray(3))
        valVar.partListArray(46) = valFromString(valVar.partListArray(46)) + addGrobZuschnitt
        valVar.partListArray(47) = valFromString(valVar.partListArray(47)) + addGrobZuschnitt
        valVar.VeneerThicknessInside = veneerValue
      End If
    End If

    ' Wall, floor and ceiling parts skip pricing, grain handling and shape detection. Further down
    ' they are appended and marked partOfRoom.
    If Not (valVar.partName = nameWall Or valVar.partName = nameFloor Or valVar.partName = nameCeiling) Then
      ' fillDVCabPart receives the part before the grain columns are derived, and column 56 is
      ' read right after this call.
      priceDV(cabParameterActive).fillDVCabPart(valVar)

      ' Column 61 holds the grain code. If column 56 is "1", the code is "0"; otherwise it is "1".
      ' A non-empty iniUseGrainFalse or iniUseGrainTrue replaces the default text in each case.
      If valVar.partListArray(56) = "1" Then
        valVar.partListArray(61) = "0"
        If iniUseGrainFalse <> "" Then valVar.partListArray(61) = iniUseGrainFalse
      Else
        valVar.partListArray(61) = "1"
        If iniUseGrainTrue <> "" Then valVar.partListArray(61) = iniUseGrainTrue
      End If

      valVar.partGrainRotated = grainRotated
      ' For a rotated grain, columns 2 and 3 are swapped unless inikeepSizeGrain is "1". For
      ' example, 600 and 400 become 400 and 600. Column 73 is set to "1" either way.
      If grainRotated Then
        If inikeepSizeGrain <> "1" Then
          Dim tempStr As String = valVar.partListArray(2)
          valVar.partListArray(2) = valVar.partListArray(3)
          valVar.partListArray(3) = tempStr
        End If

        valVar.partListArray(73) = "1"
        ' When iniCADMaticGrain is "1", the grain code is recomputed for rotated parts. Because
        ' partGrainRotated was just set to True, only column 56 decides here: "0" gives "2" (or
        ' iniUseGrainTrue), and anything else gives "0" (or iniUseGrainFalse).
        If iniCADMaticGrain = "1" Then
          If valVar.partGrainRotated And valVar.partListArray(56) = "0" Then
            valVar.partListArray(61) = "2"
            If iniUseGrainTrue <> "" Then valVar.partListArray(61) = iniUseGrainTrue
          Else
            valVar.partListArray(61) = "0"
            If iniUseGrainFalse <> "" Then valVar.partListArray(61) = iniUseGrainFalse
          End If
        End If
      End If

      ' Column 125 mirrors column 61 through a second pair of INI values. Both tests run in order,
      ' so if iniUseGrainFalse and iniUseGrainTrue hold the same text, column 125 ends with
      ' iniUseGrainTrue2.
      If valVar.partListArray(61) = iniUseGrainFalse Then valVar.partListArray(125) = iniUseGrainFalse2
      If valVar.partListArray(61) = iniUseGrainTrue Then valVar.partListArray(125) = iniUseGrainTrue2

      ' Drawer boxes, system frame parts, drawer-box bottoms, plinth feet and handles count as
      ' rectangular whenever openFront is True, whatever their polygon looks like.
      If (valVar.partName = nameDrawerBox Or valVar.partName.StartsWith("ZargenSystem") Or valVar.partName = nameSystemDrawerboxBottom Or valVar.partName = nameSockelfuss Or valVar.partName.StartsWith("handle")) And openFront = True Then
        valVar.partNonRectangular = 0
      Else
        ' The code treats a five-point bottom polygon as the closed rectangle outline, where the
        ' last point repeats the first. Any other point count marks the part as non-rectangular
        ' with no further checks.
        If valVar.partPolygonBottom.Count <> 5 Then
          valVar.partNonRectangular = 1
        Else
          ' In the XY plane, every polygon point must lie within 0.01 of one of the two X borders
          ' (posX or posX + lengthX) and of one of the two Y borders. For example, with posX 100
          ' and lengthX 500 the borders are 100 and 600, so a point at x = 350 flags the part.
          If valVar.partOrientation = "XY" Then

            Dim xMax As Double = valVar.posXprop + valVar.lengthXprop
            Dim yMax As Double = valVar.posYprop + valVar.lengthYprop

            For i1 As Integer = 0 To valVar.partPolygonBottom.Count - 1
              ' Drawer-box sides and bottoms are exempt from this point test when openFront is
              ' True. Among the remaining parts, any point off the bounding box sets
              ' partNonRectangular to 1, and later points never reset it, except in the top-panel
              ' case below.
              If (
                  (valVar.partPolygonBottom.Count > 5) Or
                  Not (
                  (valVar.partName = nameDrawerboxSideLeft Or valVar.partName = nameDrawerboxSideRight Or valVar.partName = nameDrawerboxBottom) And
                  openFront = True
                  )
              ) AndAlso
              (
              ((Math.Abs(valVar.partPolygonBottom(i1).x - valVar.posXprop) > 0.01) And
              (Math.Abs(valVar.partPolygonBottom(i1).x - xMax) > 0.01)) Or
              ((Math.Abs(valVar.partPolygonBottom(i1).y - valVar.posYprop) > 0.01) And
              (Math.Abs(valVar.partPolygonBottom(i1).y - yMax) > 0.01))
              ) Then
                valVar.partNonRectangular = 1

                ' For nameBodenOben, a flagged point is cleared again when its Y lies off either Y
                ' border. It is then flagged once more only if the bottom and top polygons agree
                ' at that index within 0.01 in both X and Y.
                If valVar.partName = nameBodenOben And valVar.partPolygonBottom.Count = 5 Then
                  If (Math.Abs(valVar.partPolygonBottom(i1).y - valVar.posYprop) > 0.01) Or (Math.Abs(valVar.partPolygonBottom(i1).y - yMax) > 0.01) Then
                    valVar.partNonRectangular = 0
                    If Math.Abs(valVar.partPolygonBottom(i1).x - valVar.partPolygonTop(i1).x) < 0.01 And
                        Math.Abs(valVar.partPolygonBottom(i1).y - valVar.partPolygonTop(i1).y) < 0.01 Then valVar.partNonRectangular = 1
                  End If
                End If
              End If
            Next
            ' When any edge angle is non-zero, the result of the loop above is discarded and the
            ' shape is decided again from the edges alone. The part is flagged only if two
            ' consecutive points differ in both X and Y by more than 0.01, which means a slanted
            ' edge. For example, (0,0) to (500,0) stays rectangular, while (0,0) to (500,30) flags
            ' the part.
            If (valVar.angleLeftprop <> 0 Or valVar.angleRightprop <> 0 Or valVar.angleFrontprop <> 0 Or valVar.angleBackprop <> 0) And valVar.partPolygonBottom.Count = 5 Then
              valVar.partNonRectangular = 0
              For i1 As Integer = 0 To valVar.partPolygonBottom.Count - 2
                If ((Math.Abs(valVar.partPolygonBottom(i1).x - valVar.partPolygonBottom(i1 + 1).x) > 0.01) And
                    Math.Abs(valVar.partPolygonBottom(i1).y - valVar.partPolygonBottom(i1 + 1).y) > 0.01) Then
                  valVar.partNonRectangular = 1
                End If
              Next
            End If

          ElseIf valVar.partOrientation = "XZ" Then

            ' In the XZ plane, the check uses X and Z. The variable yMax holds the far Z border
            ' here.
            Dim xMax As Double = valVar.posXprop + valVar.lengthXprop
            Dim yMax As Double = valVar.posZprop + valVar.lengthZprop

            For i1 As Integer = 0 To valVar.partPolygonBottom.Count - 1
              ' VB evaluates And before Or, so the second condition means: openFront is False, or
              ' the part is none of front, profileE or system drawer back. With openFront set,
              ' those three kinds are never flagged by this loop.
              If ((
              (Math.Abs(valVar.partPolygonBottom(i1).x - valVar.posXprop) > 0.01) And
              (Math.Abs(valVar.partPolygonBottom(i1).x - xMax) > 0.01)
              ) Or
              ((Math.Abs(valVar.partPolygonBottom(i1).z - valVar.posZprop) > 0.01) And
              (Math.Abs(valVar.partPolygonBottom(i1).z - yMax) > 0.01)
              )) AndAlso
              (openFront = False Or valVar.idPartStr.Contains("_front") = False And valVar.idPartStr.Contains("_profileE") = False And valVar.partName <> nameSystemDrawerboxBack) Then
                valVar.partNonRectangular = 1
              End If
            Next
          ElseIf valVar.partOrientation = "YZ" And cabParameterList(valVar.partCabinetActive).cabAngleZprop <> 0 Then

            Dim xMax As Double = valVar.posXprop + valVar.lengthXprop
            Dim yMax As Double = valVar.posZprop + valVar.lengthZprop

            For i1 As Integer = 0 To valVar.partPolygonBottom.Count - 1
              If (
              (Math.Abs(valVar.partPolygonBottom(i1).x - valVar.posXprop) > 0.01) And
              (Math.Abs(valVar.partPolygonBottom(i1).x - xMax) > 0.01)
              ) Or
              ((Math.Abs(valVar.partPolygonBottom(i1).z - valVar.posZprop) > 0.01) And
              (Math.Abs(valVar.partPolygonBottom(i1).z - yMax) > 0.01)
              ) Then
                valVar.partNonRectangular = 1
              End If
            Next
          ElseIf valVar.partOrientation = "YZ" Then

            ' An unrotated YZ part is checked on Y and Z. Here xMax holds the far Y border and
            ' yMax the far Z border. The drawer exemption from the XY case applies again.
            Dim xMax As Double = valVar.posYprop + valVar.lengthYprop
            Dim yMax As Double = valVar.posZprop + valVar.lengthZprop

            For i1 As Integer = 0 To valVar.partPolygonBottom.Count - 1
              If (
                  (valVar.partPolygonBottom.Count > 5) Or
                  Not (
                  (valVar.partName = nameDrawerboxSideLeft Or valVar.partName = nameDrawerboxSideRight Or valVar.partName = nameDrawerboxBottom) And
                  openFront = True
                  )
              ) AndAlso
              (
              ((Math.Abs(valVar.partPolygonBottom(i1).y - valVar.posYprop) > 0.01) And
              (Math.Abs(valVar.partPolygonBottom(i1).y - xMax) > 0.01)) Or
              ((Math.Abs(valVar.partPolygonBottom(i1).z - valVar.posZprop) > 0.01) And
              (Math.Abs(valVar.partPolygonBottom(i1).z - yMax) > 0.01))
              ) Then
                valVar.partNonRectangular = 1
              End If
            Next

            ' As in the XY case, non-zero edge angles replace the point test. Only consecutive
            ' points that differ in both Z and Y by more than 0.01 flag the part.
            If (valVar.angleLeftprop <> 0 Or valVar.angleRightprop <> 0 Or valVar.angleFrontprop <> 0 Or valVar.angleBackprop <> 0) And valVar.partPolygonBottom.Count = 5 Then
              valVar.partNonRectangular = 0
              For i1 As Integer = 0 To valVar.partPolygonBottom.Count - 2
                If ((Math.Abs(valVar.partPolygonBottom(i1).z - valVar.partPolygonBottom(i1 + 1).z) > 0.01) And
                    Math.Abs(valVar.partPolygonBottom(i1).y - valVar.partPolygonBottom(i1 + 1).y) > 0.01) Then
                  valVar.partNonRectangular = 1
                End If
              Next
            End If
            ' Side panels in an area that has fronts are also marked non-rectangular when any
            ' front is a pocket type and the CNC setting FormatCutoutsOnlyAsPocket reads "0". The
            ' loop stops at the first such front.
            If (cabParameterList(valVar.partCabinetActive).cabAreaList(valVar.idParentAreaprop).cabAreaParameters.fronts.Count > 0 And
         (valVar.partName = nameSeiteLinks Or valVar.partName = nameSeiteRechts Or
          valVar.partName = nameSeiteInnenLinks Or valVar.partName = nameSeiteInnenRechts Or
          valVar.partName = nameMittelSeite Or valVar.partName = nameSeite)
            ) Then
              For Each frontHole In cabParameterList(valVar.partCabinetActive).cabAreaList(valVar.idParentAreaprop).cabAreaParameters.fronts
                If frontHole.typeID = frontID.pocketP And INI.Lesen("CNC", "FormatCutoutsOnlyAsPocket", iniTelteDex) = "0" Then
                  valVar.partNonRectangular = 1
                  Exit For
                End If
              Next
            End If

          End If
        End If
      End If
    End If

    ' rotateYprop is rounded to three decimals, so, for example, 89.99996 is stored as 90. Later
    ' code that compares it with exact values then sees clean numbers.
    If valVar.rotateYprop <> 0 Then
      valVar.rotateYprop = Math.Round(valVar.rotateYprop, 3)
    End If

    ' The raw board length limit on merging applies only when startPelraTo is set.
    Dim versionNew As Boolean = False
    If startPelraTo = True Then
      versionNew = True
    End If
    Console_WriteLine("cabParameterList_cabPartList_Add(02)")
    ' profileStr is the prefix that marks profile parts in all the checks that follow.
    Dim profileStr As String = "profile" + "\"

    If valVar.partName.StartsWith(profileStr) = True Then
      ' When checkVersionOK(202330) is false for a profile part, the prefix is replaced by another
      ' literal. Later prefix tests then no longer look for "profile\", and the profile-specific
      ' merge and drop paths are not selected by that prefix.
      If checkVersionOK(202330) = False Then
        profileStr = "jafdjgflkjagflkajgf"
      End If
    End If

    ' Parts whose name starts with "profileE\" skip everything below, including the append at the
    ' end, so this method never adds them to the cabinet's part list.
    If Not valVar.partName.StartsWith("profileE" + "\") Then
      Dim testPart As Boolean = False
      ' testPart selects the kinds of part that may be merged with a neighbour running along the
      ' same line: plinth, plinth panel, benchtop, top and bottom trims, visible back panel and
      ' profiles.
      If valVar.partName = nameSockel Or valVar.partName = nameSockelplatte Or
        valVar.partName = nameBenchtop Or
        valVar.partName = nameBlendeOben Or valVar.partName = nameBlendeUnten Or
        valVar.partName = nameSichtRückwand Or
        valVar.partName.StartsWith(profileStr) Then
        testPart = True
        ' A top trim lying flat (XY) is excluded from merging when PartList/ExtendTrimMountOff is
        ' "1".
        If valVar.partName = nameBlendeOben And valVar.partOrientation = "XY" Then
          If INI.Lesen("PartList", "ExtendTrimMountOff", iniTelteDex) = "1" Then testPart = False
        End If
      End If

      ' Merging needs a rectangular part, an active cabinet index above 0 (so that
      ' cabParameterActive - 1 is a real cabinet), and a snap link on at least one side. The first
      ' entry of each snap array is taken, and a value of -1 there means no link.
      If testPart = True And valVar.partNonRectangular = 0 And cabParameterActive > 0 And (cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(0) > -1 Or cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(0) > -1) Then
        Dim tempIDLeft As Integer = cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(0)
        Dim tempIDRight As Integer = cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(0)

        ' A right snap, when present, wins. The neighbour whose cabAngleZprop chooses the merge
        ' direction below is the right snap target if there is one, otherwise the left.
        If cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(0) > -1 Then
          tempIDLeft = cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(0)
          tempIDRight = cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(0)
        End If

        Dim tempLastId As Integer = cabParameterActive
        ' A neighbour angle of 0 means the parts are joined along X. The left-snap case extends
        ' the earlier part toward +X, and the right-snap case extends it toward -X.
        If cabParameterList(tempIDRight).cabAngleZprop = 0 Then
          If cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(0) > -1 Then
            Dim tempListPart As List(Of cabParts)

            ' The loop walks downward and overwrites tempLastId at every hit, so it ends at the
            ' lowest cabinet index that holds a part of this name. For example, with active
            ' cabinet 3 and matches in cabinets 2 and 1, it ends at 1. With no match it stays at
            ' cabParameterActive.
            For j = cabParameterActive - 1 To 0 Step -1
              If cabParameterList(j).cabPartList.Where(Function(a) a.partName = valVar.partName).ToList.Count > 0 Then
                tempLastId = j
              End If
            Next

            ' Within that cabinet's list, only a part belonging to the previous cabinet
            ' (partCabinetActive = cabParameterActive - 1) is a merge target, and the first one is
            ' taken.
            tempListPart = cabParameterList(tempLastId).cabPartList.Where(Function(a) a.partName = valVar.partName And a.partCabinetActive = cabParameterActive - 1).ToList
            Dim partNonRectangular As Integer = 0
            If tempListPart.Count > 0 Then partNonRectangular = tempListPart(0).partNonRectangular
            Dim colorMaterial As Boolean = False
            ' The left-snap X merge also requires the same material and a grain that is not
            ' rotated. The other snap and angle cases below check only shape and length.
            If tempListPart.Count > 0 AndAlso tempListPart(0).Materialprop = valVar.Materialprop Then colorMaterial = True
            If tempListPart.Count > 0 And partNonRectangular = 0 And valVar.partGrainRotated = False And colorMaterial = True Then
              Dim cabPanelListTemp As List(Of Panels) = cabPanelList.Where(Function(a) a.panelName = valVar.Materialprop).ToList
              Dim testLength As Boolean = True
              If cabPanelListTemp.Count > 0 Then
                ' A raw board length above 0 caps the merged length. For example, with a raw
                ' length of 2800, an existing 2000 plus a new 1000 makes 3000, which blocks the
                ' merge when versionNew is set. Without startPelraTo the limit is ignored, and a
                ' raw length of 0 means no limit.
                If cabPanelListTemp.First.panelRawLength > 0 And cabPanelListTemp.First.panelRawLength < tempListPart(0).lengthXprop + valVar.lengthXprop Then
                  If versionNew Then testLength = False
                End If
              End If
              If testLength = True Then
                ' Column 2 is compared with a Double by implicit conversion. When it still holds
                ' the Z length, it is first rewritten to the X length, so that the scale ratio
                ' below divides by the X length.
                If (valVar.partName = nameBlendeUnten Or valVar.partName = nameSichtRückwand And valVar.partGrainRotated = True) AndAlso tempListPart(0).partListArray(2) = tempListPart(0).lengthZprop Then
                  tempListPart(0).partListArray(2) = tempListPart(0).lengthXprop
                End If
                Dim oldLengthX As Double = tempListPart(0).lengthXprop
                ' The old X length is kept before the earlier part grows by the new part's length,
                ' because the linked profile entry is found by a name that contains the old
                ' length.
                tempListPart(0).lengthXprop = tempListPart(0).lengthXprop + valVar.lengthXprop

                If valVar.partName.StartsWith(profileStr) Then
                  ' For a profile, the entity is stretched in X about the part's position by the
                  ' new length divided by column 3. Column 3 still holds the old length here and
                  ' is updated only afterwards; doing that first would make the factor 1. For
                  ' example, 600 growing to 1000 gives a factor of about 1.667.
                  TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Scale(New Point3D(tempListPart(0).posXprop, tempListPart(0).posYprop, tempListPart(0).posZprop), tempListPart(0).lengthXprop / tempListPart(0).partListArray(3), 1, 1)
                  ' A companion entry named nameProfile + "_" + old length is renamed with the new
                  ' length, and its column 22 is scaled by the same ratio. For example, 12 becomes
                  ' 20 for 600 growing to 1000.
                  Dim tempProfileListFront As List(Of cabParts) = cabParameterList(tempLastId).cabPartList.Where(Function(a) a.partName = nameProfile + "_" + oldLengthX.ToString And a.partCabinetActive = cabParameterActive - 1).ToList
                  If tempProfileListFront.Count > 0 Then
                    tempProfileListFront(0).partName = nameProfile + "_" + tempListPart(0).lengthXprop.ToString
                    tempProfileListFront(0).partListArray(22) = valFromString(tempProfileListFront(0).partListArray(22)) * (valFromString(tempListPart(0).lengthXprop.ToString) / valFromString(tempListPart(0).partListArray(3)))
                    tempProfileListFront(0).partListArray(1) = nameProfile + "_" + tempListPart(0).lengthXprop.ToString
                  End If
                  tempListPart(0).partListArray(3) = tempListPart(0).lengthXprop
                ElseIf valVar.partOrientation = "XYZ" Then
                  ' An XYZ part is stretched by the new length over column 2. Its entity vertices
                  ' 3 and 7 then take their X from point 3 of the top polygon.
                  TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Scale(New Point3D(tempListPart(0).posXprop, tempListPart(0).posYprop, tempListPart(0).posZprop), tempListPart(0).lengthXprop / tempListPart(0).partListArray(2), 1, 1)
                  TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Vertices(3).X = tempListPart(0).partPolygonTop(3).x
                  TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Vertices(7).X = tempListPart(0).partPolygonTop(3).x

                  ' For plinth type 5 with a right plinth panel, entity vertices 2 and 6 are
                  ' pulled back in X by the entity's BoxSize.Y.
                  If cabParameterList(cabParameterActive).cabPlinthType = 5 AndAlso cabParameterList(cabParameterActive).cabPlinthPanelRight = True Then
                    For i1 As Integer = 0 To TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Vertices.Count - 1
                      Dim tempX As Double = TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Vertices(i1).X
                      Dim tempY As Double = TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Vertices(i1).Y
                      Dim tempZ As Double = TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Vertices(i1).Z

                    Next

                    TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Vertices(2).X = TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Vertices(2).X - TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).BoxSize.Y
                    TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Vertices(6).X = TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Vertices(6).X - TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).BoxSize.Y
                  End If
                  tempListPart(0).partListArray(2) = tempListPart(0).lengthXprop
                ElseIf valVar.partName = nameSichtRückwand Then
                  ' A visible back panel keeps its length in column 3, so it is scaled and updated
                  ' through that column. Every other part uses column 2.
                  TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Scale(New Point3D(tempListPart(0).posXprop, tempListPart(0).posYprop, tempListPart(0).posZprop), tempListPart(0).lengthXprop / tempListPart(0).partListArray(3), 1, 1)
                  tempListPart(0).partListArray(3) = tempListPart(0).lengthXprop
                Else
                  TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Scale(New Point3D(tempListPart(0).posXprop, tempListPart(0).posYprop, tempListPart(0).posZprop), tempListPart(0).lengthXprop / tempListPart(0).partListArray(2), 1, 1)
                  tempListPart(0).partListArray(2) = tempListPart(0).lengthXprop
                End If

                Dim partDetailsLastKantNr01 As partDetails
                Dim partDetailsLastKantNr02 As partDetails
                Dim partDetailsLastKantNr03 As partDetails
                Dim partDetailsLastKantNr04 As partDetails
                ' The four entities just before the earlier part's body entity are read as its
                ' edge strips. Those whose texture name is "__EDGE__" are hidden so that no edge
                ' shows at the joint. The cast expects each to carry partDetails data.
                partDetailsLastKantNr01 = CType(TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 1).EntityData, partDetails)
                partDetailsLastKantNr02 = CType(TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 2).EntityData, partDetails)
                partDetailsLastKantNr03 = CType(TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 3).EntityData, partDetails)
                partDetailsLastKantNr04 = CType(TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 4).EntityData, partDetails)
                If partDetailsLastKantNr01.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 1).Visible = False
                If partDetailsLastKantNr02.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 2).Visible = False
                If partDetailsLastKantNr03.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 3).Visible = False
                If partDetailsLastKantNr04.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 4).Visible = False

                Dim partDetailsLastKantNr05 As partDetails
                Dim partDetailsLastKantNr06 As partDetails
                Dim partDetailsLastKantNr07 As partDetails
                Dim partDetailsLastKantNr08 As partDetails
                ' The same check runs on the entities at Count - 2 down to Count - 5 of the model
                ' list, which are the most recently added ones. Count - 1 is left out.
                partDetailsLastKantNr05 = CType(TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 2).EntityData, partDetails)
                partDetailsLastKantNr06 = CType(TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 3).EntityData, partDetails)
                partDetailsLastKantNr07 = CType(TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 4).EntityData, partDetails)
                partDetailsLastKantNr08 = CType(TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 5).EntityData, partDetails)
                If partDetailsLastKantNr05.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 2).Visible = False
                If partDetailsLastKantNr06.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 3).Visible = False
                If partDetailsLastKantNr07.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 4).Visible = False
                If partDetailsLastKantNr08.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 5).Visible = False

                ' Column 28 and the raw-size column (47 for a visible back panel, 46 for the
                ' others) take the new length.
                tempListPart(0).partListArray(28) = tempListPart(0).lengthXprop
                If valVar.partName = nameSichtRückwand Then
                  tempListPart(0).partListArray(47) = tempListPart(0).lengthXprop
                Else
                  tempListPart(0).partListArray(46) = tempListPart(0).lengthXprop
                End If
                ' Column 44 is column 2 times column 3 divided by 1,000,000, rounded to two
                ' places. For example, 3000 and 400 give 1.2. Column 45 is recomputed only when it
                ' already holds a positive value: columns 2, 3 and 4 multiplied together and
                ' divided by 1,000,000,000.
                tempListPart(0).partListArray(44) = Math.Round(valFromString(tempListPart(0).partListArray(2)) * valFromString(tempListPart(0).partListArray(3)) / 1000000, 2)
                If valFromString(tempListPart(0).partListArray(45)) > 0 Then tempListPart(0).partListArray(45) = Math.Round(valFromString(tempListPart(0).partListArray(2)) * valFromString(tempListPart(0).partListArray(3)) * valFromString(tempListPart(0).partListArray(4)) / 1000000000, 2)

                ' Points 1 and 2 of both polygons form the far X side, so they move by the added
                ' length. For example, bottom X values 0, 2000, 2000, 0, 0 become 0, 3000, 3000,
                ' 0, 0 when 1000 is added.
                If valVar.partOrientation = "XZ" Then
                  tempListPart(0).partPolygonBottom(1).x = tempListPart(0).partPolygonBottom(1).x + valVar.lengthXprop
                  tempListPart(0).partPolygonBottom(2).x = tempListPart(0).partPolygonBottom(2).x + valVar.lengthXprop
                  tempListPart(0).partPolygonTop(1).x = tempListPart(0).partPolygonTop(1).x + valVar.lengthXprop
                  tempListPart(0).partPolygonTop(2).x = tempListPart(0).partPolygonTop(2).x + valVar.lengthXprop
                ElseIf valVar.partOrientation = "XY" Then
                  tempListPart(0).partPolygonBottom(1).x = tempListPart(0).partPolygonBottom(1).x + valVar.lengthXprop
                  tempListPart(0).partPolygonBottom(2).x = tempListPart(0).partPolygonBottom(2).x + valVar.lengthXprop
                  tempListPart(0).partPolygonTop(1).x = tempListPart(0).partPolygonTop(1).x + valVar.lengthXprop
                  tempListPart(0).partPolygonTop(2).x = tempListPart(0).partPolygonTop(2).x + valVar.lengthXprop
                End If

                ' The absorbed part is collapsed: its start moves past its old extent, its length
                ' drops to 0, its entity is hidden and its size columns become 0. It is still
                ' appended below as a zero-size entry.
                If valVar.partName = nameSichtRückwand Then
                  valVar.posXprop = valVar.posXprop + valVar.lengthXprop
                  valVar.lengthXprop = 0
                  TelteDex2017.Model1.Entities(valVar.idPartCAD).Visible = False
                  valVar.partListArray(2) = 0
                  valVar.partListArray(3) = 0
                  valVar.partListArray(4) = 0
                ElseIf valVar.partName.StartsWith(profileStr) Then
                  valVar.posXprop = valVar.posXprop + valVar.lengthXprop
                  valVar.lengthXprop = 0
                  TelteDex2017.Model1.Entities(valVar.idPartCAD).Visible = False

                  Dim tempProfileListFront As List(Of cabParts) = cabParameterList(cabParameterActive).cabPartList.Where(Function(a) a.partName = "").ToList
                  If tempProfileListFront.Count > 0 Then
                    tempProfileListFront(0).partName = ""
                    tempProfileListFront(0).partListArray(2) = "0"
                    tempProfileListFront(0).partListArray(1) = ""
                  End If

                  valVar.partListArray(0) = "0"
                  valVar.partListArray(1) = ""
                  valVar.partListArray(2) = "0"
                  valVar.partListArray(3) = "0"
                  valVar.partListArray(4) = "0"
                Else
                  valVar.posXprop = valVar.posXprop + valVar.lengthXprop
                  valVar.lengthXprop = 0
                  TelteDex2017.Model1.Entities(valVar.idPartCAD).Visible = False
                  valVar.partListArray(2) = 0
                End If
              End If
            End If
          ElseIf cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(0) > -1 Then
            Dim tempListPart As List(Of cabParts)
            For j = cabParameterActive - 1 To 0 Step -1
              If cabParameterList(j).cabPartList.Where(Function(a) a.partName = valVar.partName).ToList.Count > 0 Then
                tempLastId = j
              End If
            Next

            tempListPart = cabParameterList(tempLastId).cabPartList.Where(Function(a) a.partName = valVar.partName And a.partCabinetActive = cabParameterActive - 1).ToList
            Dim partNonRectangular As Integer = 0
            If tempListPart.Count > 0 Then partNonRectangular = tempListPart(0).partNonRectangular
            If tempListPart.Count > 0 And partNonRectangular = 0 Then
              Dim cabPanelListTemp As List(Of Panels) = cabPanelList.Where(Function(a) a.panelName = valVar.Materialprop).ToList
              Dim testLength As Boolean = True
              If cabPanelListTemp.Count > 0 Then
                If cabPanelListTemp.First.panelRawLength > 0 And cabPanelListTemp.First.panelRawLength < tempListPart(0).lengthXprop + valVar.lengthXprop Then
                  If versionNew Then testLength = False
                End If
              End If
              If testLength = True Then
                tempListPart(0).posXprop = tempListPart(0).posXprop - valVar.lengthXprop
                tempListPart(0).lengthXprop = tempListPart(0).lengthXprop + valVar.lengthXprop
                TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Translate(-valVar.lengthXprop, 0, 0)
                If valVar.partName.StartsWith(profileStr) Then
                  TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Scale(New Point3D(tempListPart(0).posXprop, tempListPart(0).posYprop, tempListPart(0).posZprop), tempListPart(0).lengthXprop / tempListPart(0).partListArray(3), 1, 1)
                  tempListPart(0).partListArray(3) = tempListPart(0).lengthXprop
                Else
                  ' The ratio for non-profile parts here divides by column 28, not column 2, and
                  ' the grown length is then written to column 2.
                  TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Scale(New Point3D(tempListPart(0).posXprop, tempListPart(0).posYprop, tempListPart(0).posZprop), tempListPart(0).lengthXprop / tempListPart(0).partListArray(28), 1, 1)
                  tempListPart(0).partListArray(2) = tempListPart(0).lengthXprop
                End If

                ' The absorbed part is only zeroed and hidden; its position is left as it was.
                valVar.lengthXprop = 0
                TelteDex2017.Model1.Entities(valVar.idPartCAD).Visible = False
                valVar.partListArray(2) = 0
              End If
            End If
          End If
        ElseIf cabParameterList(tempIDRight).cabAngleZprop = 270 Then
          If cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(0) > -1 Then
            Dim tempListPart As List(Of cabParts)

            For j = cabParameterActive - 1 To 0 Step -1
              If cabParameterList(j).cabPartList.Where(Function(a) a.partName = valVar.partName).ToList.Count > 0 Then
                tempLastId = j
              End If
            Next

            tempListPart = cabParameterList(tempLastId).cabPartList.Where(Function(a) a.partName = valVar.partName And a.partCabinetActive = cabParameterActive - 1).ToList
            Dim partNonRectangular As Integer = 0
            If tempListPart.Count > 0 Then partNonRectangular = tempListPart(0).partNonRectangular
            If tempListPart.Count > 0 And partNonRectangular = 0 Then
              Dim cabPanelListTemp As List(Of Panels) = cabPanelList.Where(Function(a) a.panelName = valVar.Materialprop).ToList
              Dim testLength As Boolean = True
              If cabPanelListTemp.Count > 0 Then
                If cabPanelListTemp.First.panelRawLength > 0 And cabPanelListTemp.First.panelRawLength < tempListPart(0).lengthYprop + valVar.lengthYprop Then
                  If versionNew Then testLength = False
                End If
              End If
              If testLength = True Then
                ' Column 2 is rewritten to the Y length when it currently equals the X length, or,
                ' for plinths and bottom trims, the Z length. Val reads the leading number of the
                ' text.
                If Val(tempListPart(0).partListArray(2)) = tempListPart(0).lengthXprop Then
                  tempListPart(0).partListArray(2) = tempListPart(0).lengthYprop
                ElseIf (valVar.partName = nameSockel Or valVar.partName = nameBlendeUnten) And Val(tempListPart(0).partListArray(2)) = tempListPart(0).lengthZprop Then
                  tempListPart(0).partListArray(2) = tempListPart(0).lengthYprop
                End If

                ' The ratio is taken from column 2 at first. Profiles, and parts whose column 3 is
                ' larger and equals the old Y length, use column 3 instead.
                Dim oldLengthY As Double = tempListPart(0).lengthYprop
                tempListPart(0).lengthYprop = tempListPart(0).lengthYprop + valVar.lengthYprop
                Dim sclY As Double = tempListPart(0).lengthYprop / Val(tempListPart(0).partListArray(2))

                If valVar.partName.StartsWith(profileStr) Then
                  sclY = tempListPart(0).lengthYprop / Val(tempListPart(0).partListArray(3))
                  tempListPart(0).partListArray(3) = tempListPart(0).lengthYprop
                ElseIf Val(tempListPart(0).partListArray(3)) > Val(tempListPart(0).partListArray(2)) And Val(tempListPart(0).partListArray(3)) = oldLengthY Then
                  sclY = tempListPart(0).lengthYprop / Val(tempListPart(0).partListArray(3))
                  tempListPart(0).partListArray(3) = tempListPart(0).lengthYprop
                Else
                  tempListPart(0).partListArray(2) = tempListPart(0).lengthYprop
                End If

                ' The earlier part's entity is stretched only in Y, about its position point. For
                ' example, column 2 of 600 and a Y length growing from 600 to 1000 give sclY of
                ' about 1.667.
                TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Scale(New Point3D(tempListPart(0).posXprop, tempListPart(0).posYprop, tempListPart(0).posZprop), 1, sclY, 1)

                Dim partDetailsLastKantNr01 As partDetails
                Dim partDetailsLastKantNr02 As partDetails
                Dim partDetailsLastKantNr03 As partDetails
                Dim partDetailsLastKantNr04 As partDetails
                partDetailsLastKantNr01 = CType(TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 1).EntityData, partDetails)
                partDetailsLastKantNr02 = CType(TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 2).EntityData, partDetails)
                partDetailsLastKantNr03 = CType(TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 3).EntityData, partDetails)
                partDetailsLastKantNr04 = CType(TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 4).EntityData, partDetails)
                If partDetailsLastKantNr01.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 1).Visible = False
                If partDetailsLastKantNr02.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 2).Visible = False
                If partDetailsLastKantNr03.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 3).Visible = False
                If partDetailsLastKantNr04.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 4).Visible = False

                Dim partDetailsLastKantNr05 As partDetails
                Dim partDetailsLastKantNr06 As partDetails
                Dim partDetailsLastKantNr07 As partDetails
                Dim partDetailsLastKantNr08 As partDetails
                partDetailsLastKantNr05 = CType(TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 2).EntityData, partDetails)
                partDetailsLastKantNr06 = CType(TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 3).EntityData, partDetails)
                partDetailsLastKantNr07 = CType(TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 4).EntityData, partDetails)
                partDetailsLastKantNr08 = CType(TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 5).EntityData, partDetails)
                If partDetailsLastKantNr05.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 2).Visible = False
                If partDetailsLastKantNr06.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 3).Visible = False
                If partDetailsLastKantNr07.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 4).Visible = False
                If partDetailsLastKantNr08.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 5).Visible = False

                ' As in the X case, columns 28 and 46 or 47 take the new Y length, and the area
                ' and volume columns are recomputed from columns 2, 3 and 4.
                tempListPart(0).partListArray(28) = tempListPart(0).lengthYprop
                If valVar.partName = nameSichtRückwand Then
                  tempListPart(0).partListArray(47) = tempListPart(0).lengthYprop
                Else
                  tempListPart(0).partListArray(46) = tempListPart(0).lengthYprop
                End If

                tempListPart(0).partListArray(44) = Math.Round(valFromString(tempListPart(0).partListArray(2)) * valFromString(tempListPart(0).partListArray(3)) / 1000000, 2)
                If valFromString(tempListPart(0).partListArray(45)) > 0 Then tempListPart(0).partListArray(45) = Math.Round(valFromString(tempListPart(0).partListArray(2)) * valFromString(tempListPart(0).partListArray(3)) * valFromString(tempListPart(0).partListArray(4)) / 1000000000, 2)

                ' Points 1 and 2 of both polygons are pushed out by the added Y length.
                If valVar.partOrientation = "XZ" Then
                  tempListPart(0).partPolygonBottom(1).y = tempListPart(0).partPolygonBottom(1).y + valVar.lengthYprop
                  tempListPart(0).partPolygonBottom(2).y = tempListPart(0).partPolygonBottom(2).y + valVar.lengthYprop
                  tempListPart(0).partPolygonTop(1).y = tempListPart(0).partPolygonTop(1).y + valVar.lengthYprop
                  tempListPart(0).partPolygonTop(2).y = tempListPart(0).partPolygonTop(2).y + valVar.lengthYprop
                ElseIf valVar.partOrientation = "XY" Then
                  tempListPart(0).partPolygonBottom(1).y = tempListPart(0).partPolygonBottom(1).y + valVar.lengthYprop
                  tempListPart(0).partPolygonBottom(2).y = tempListPart(0).partPolygonBottom(2).y + valVar.lengthYprop
                  tempListPart(0).partPolygonTop(1).y = tempListPart(0).partPolygonTop(1).y + valVar.lengthYprop
                  tempListPart(0).partPolygonTop(2).y = tempListPart(0).partPolygonTop(2).y + valVar.lengthYprop
                End If

                ' The absorbed part moves past its old Y extent, and both its Y and X lengths drop
                ' to 0 before it is hidden.
                valVar.posYprop = valVar.posYprop + valVar.lengthYprop
                valVar.lengthYprop = 0
                valVar.lengthXprop = 0
                TelteDex2017.Model1.Entities(valVar.idPartCAD).Visible = False
                valVar.partListArray(2) = 0
              End If
            End If
          ElseIf cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(0) > -1 Then
            Dim tempListPart As List(Of cabParts)
            For j = cabParameterActive - 1 To 0 Step -1
              If cabParameterList(j).cabPartList.Where(Function(a) a.partName = valVar.partName).ToList.Count > 0 Then
                tempLastId = j
              End If
            Next
            tempListPart = cabParameterList(tempLastId).cabPartList.Where(Function(a) a.partName = valVar.partName And a.partCabinetActive = cabParameterActive - 1).ToList
            Dim partNonRectangular As Integer = 0
            If tempListPart.Count > 0 Then partNonRectangular = tempListPart(0).partNonRectangular
            If tempListPart.Count > 0 And partNonRectangular = 0 Then
              Dim cabPanelListTemp As List(Of Panels) = cabPanelList.Where(Function(a) a.panelName = valVar.Materialprop).ToList
              Dim testLength As Boolean = True
              If cabPanelListTemp.Count > 0 Then
                If cabPanelListTemp.First.panelRawLength > 0 And cabPanelListTemp.First.panelRawLength < tempListPart(0).lengthYprop + valVar.lengthYprop Then
                  If versionNew Then testLength = False
                End If
              End If
              If testLength = True Then

                tempListPart(0).lengthYprop = tempListPart(0).lengthYprop + valVar.lengthYprop
                ' Column 2 is not normalised in this case, so the ratio divides by column 2 (or
                ' column 3 for profiles) exactly as stored.
                Dim sclY As Double = tempListPart(0).lengthYprop / Val(tempListPart(0).partListArray(2))

                If valVar.partName.StartsWith(profileStr) Then
                  sclY = tempListPart(0).lengthYprop / Val(tempListPart(0).partListArray(3))
                  tempListPart(0).partListArray(3) = tempListPart(0).lengthYprop
                Else
                  tempListPart(0).partListArray(2) = tempListPart(0).lengthYprop
                End If

                TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Scale(New Point3D(tempListPart(0).posXprop, tempListPart(0).posYprop, tempListPart(0).posZprop), 1, sclY, 1)
                TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Translate(0, -valVar.lengthYprop, 0)
                tempListPart(0).posYprop = tempListPart(0).posYprop - valVar.lengthYprop
                valVar.posYprop = valVar.posYprop
                valVar.lengthYprop = 0
                valVar.lengthXprop = 0
                TelteDex2017.Model1.Entities(valVar.idPartCAD).Visible = False
                valVar.partListArray(2) = 0
              End If
            End If
          End If
        ElseIf cabParameterList(tempIDRight).cabAngleZprop = 90 Then
          If cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(0) > -1 Then
            Dim tempListPart As List(Of cabParts)
            For j = cabParameterActive - 1 To 0 Step -1
              If cabParameterList(j).cabPartList.Where(Function(a) a.partName = valVar.partName).ToList.Count > 0 Then
                tempLastId = j
              End If
            Next
            tempListPart = cabParameterList(tempLastId).cabPartList.Where(Function(a) a.partName = valVar.partName And a.partCabinetActive = cabParameterActive - 1).ToList
            Dim partNonRectangular As Integer = 0
            If tempListPart.Count > 0 Then partNonRectangular = tempListPart(0).partNonRectangular
            If tempListPart.Count > 0 And partNonRectangular = 0 Then
              Dim cabPanelListTemp As List(Of Panels) = cabPanelList.Where(Function(a) a.panelName = valVar.Materialprop).ToList
              Dim testLength As Boolean = True
              If cabPanelListTemp.Count > 0 Then
                If cabPanelListTemp.First.panelRawLength > 0 And cabPanelListTemp.First.panelRawLength < tempListPart(0).lengthYprop + valVar.lengthYprop Then
                  If versionNew Then testLength = False
                End If
              End If
              ' A plinth lying in YZ whose Y length equals its thickness is never merged. For
              ' example, a 19-thick plinth with lengthY 19 keeps its own entry.
              If valVar.partName = nameSockel And valVar.lengthYprop = valVar.partThickness And valVar.partOrientation = "YZ" Then testLength = False
              If testLength = True Then


                If Val(tempListPart(0).partListArray(2)) = tempListPart(0).lengthXprop Then
                  tempListPart(0).partListArray(2) = tempListPart(0).lengthYprop
                End If
                tempListPart(0).posYprop = tempListPart(0).posYprop - valVar.lengthYprop
                tempListPart(0).lengthYprop = tempListPart(0).lengthYprop + valVar.lengthYprop
                ' The default ratio divides by maxWert of columns 2 and 3. Profiles use column 3
                ' and benchtops use column 2 instead, and the same column then takes the new
                ' length.
                Dim sclY As Double = tempListPart(0).lengthYprop / maxWert(Val(tempListPart(0).partListArray(2)), Val(tempListPart(0).partListArray(3)))
                If valVar.partName.StartsWith(profileStr) Then
                  sclY = tempListPart(0).lengthYprop / Val(tempListPart(0).partListArray(3))
                  tempListPart(0).partListArray(3) = tempListPart(0).lengthYprop
                ElseIf valVar.partName = nameBenchtop Then
                  sclY = tempListPart(0).lengthYprop / Val(tempListPart(0).partListArray(2))
                  tempListPart(0).partListArray(2) = tempListPart(0).lengthYprop
                Else
                  tempListPart(0).partListArray(2) = tempListPart(0).lengthYprop
                End If


                ' The scale anchor is posY + lengthY. Since the start moved back by exactly the
                ' added length, this is the unchanged far end, so the entity stretches toward -Y.
                ' For example, 1000 to 1600 becomes 600 to 1600.
                TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Scale(New Point3D(tempListPart(0).posXprop, tempListPart(0).posYprop + tempListPart(0).lengthYprop, tempListPart(0).posZprop), 1, sclY, 1)
                Dim partDetailsLastKantNr01 As partDetails
                Dim partDetailsLastKantNr02 As partDetails
                Dim partDetailsLastKantNr03 As partDetails
                Dim partDetailsLastKantNr04 As partDetails
                partDetailsLastKantNr01 = CType(TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 1).EntityData, partDetails)
                partDetailsLastKantNr02 = CType(TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 2).EntityData, partDetails)
                partDetailsLastKantNr03 = CType(TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 3).EntityData, partDetails)
                partDetailsLastKantNr04 = CType(TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 4).EntityData, partDetails)
                If partDetailsLastKantNr01.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 1).Visible = False
                If partDetailsLastKantNr02.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 2).Visible = False
                If partDetailsLastKantNr03.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 3).Visible = False
                If partDetailsLastKantNr04.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 4).Visible = False

                Dim partDetailsLastKantNr05 As partDetails
                Dim partDetailsLastKantNr06 As partDetails
                Dim partDetailsLastKantNr07 As partDetails
                Dim partDetailsLastKantNr08 As partDetails
                partDetailsLastKantNr05 = CType(TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 2).EntityData, partDetails)
                partDetailsLastKantNr06 = CType(TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 3).EntityData, partDetails)
                partDetailsLastKantNr07 = CType(TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 4).EntityData, partDetails)
                partDetailsLastKantNr08 = CType(TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 5).EntityData, partDetails)
                If partDetailsLastKantNr05.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 2).Visible = False
                If partDetailsLastKantNr06.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 3).Visible = False
                If partDetailsLastKantNr07.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 4).Visible = False
                If partDetailsLastKantNr08.partTextureName = "__EDGE__" Then TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 5).Visible = False

                tempListPart(0).partListArray(28) = tempListPart(0).lengthYprop
                If valVar.partName = nameSichtRückwand Then
                  tempListPart(0).partListArray(47) = tempListPart(0).lengthYprop
                Else
                  tempListPart(0).partListArray(46) = tempListPart(0).lengthYprop
                End If

                tempListPart(0).partListArray(44) = Math.Round(valFromString(tempListPart(0).partListArray(2)) * valFromString(tempListPart(0).partListArray(3)) / 1000000, 2)
                If valFromString(tempListPart(0).partListArray(45)) > 0 Then tempListPart(0).partListArray(45) = Math.Round(valFromString(tempListPart(0).partListArray(2)) * valFromString(tempListPart(0).partListArray(3)) * valFromString(tempListPart(0).partListArray(4)) / 1000000000, 2)

                ' In XZ, both polygons' Y values are rebuilt from the new position and length,
                ' with points 0, 3 and 4 at the start and points 1 and 2 at the far end. In XY,
                ' only the start-side points 0, 3 and 4 move back.
                If valVar.partOrientation = "XZ" Then
                  tempListPart(0).partPolygonBottom(0).y = tempListPart(0).posYprop
                  tempListPart(0).partPolygonBottom(1).y = tempListPart(0).posYprop + tempListPart(0).lengthYprop
                  tempListPart(0).partPolygonBottom(2).y = tempListPart(0).posYprop + tempListPart(0).lengthYprop
                  tempListPart(0).partPolygonBottom(3).y = tempListPart(0).posYprop
                  tempListPart(0).partPolygonBottom(4).y = tempListPart(0).posYprop

                  tempListPart(0).partPolygonTop(0).y = tempListPart(0).posYprop
                  tempListPart(0).partPolygonTop(1).y = tempListPart(0).posYprop + tempListPart(0).lengthYprop
                  tempListPart(0).partPolygonTop(2).y = tempListPart(0).posYprop + tempListPart(0).lengthYprop
                  tempListPart(0).partPolygonTop(3).y = tempListPart(0).posYprop
                  tempListPart(0).partPolygonTop(4).y = tempListPart(0).posYprop
                ElseIf valVar.partOrientation = "XY" Then
                  tempListPart(0).partPolygonBottom(0).y = tempListPart(0).partPolygonBottom(0).y - valVar.lengthYprop
                  tempListPart(0).partPolygonBottom(3).y = tempListPart(0).partPolygonBottom(3).y - valVar.lengthYprop
                  tempListPart(0).partPolygonBottom(4).y = tempListPart(0).partPolygonBottom(4).y - valVar.lengthYprop

                  tempListPart(0).partPolygonTop(0).y = tempListPart(0).partPolygonTop(0).y - valVar.lengthYprop
                  tempListPart(0).partPolygonTop(3).y = tempListPart(0).partPolygonTop(3).y - valVar.lengthYprop
                  tempListPart(0).partPolygonTop(4).y = tempListPart(0).partPolygonTop(4).y - valVar.lengthYprop
                End If

                valVar.posYprop = valVar.posYprop
                valVar.lengthYprop = 0
                valVar.lengthXprop = 0
                TelteDex2017.Model1.Entities(valVar.idPartCAD).Visible = False
                ' For a top trim, the four entities before both body entities are hidden without
                ' checking their texture name.
                If valVar.partName = nameBlendeOben Then
                  TelteDex2017.Model1.Entities(valVar.idPartCAD - 1).Visible = False
                  TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 1).Visible = False
                  TelteDex2017.Model1.Entities(valVar.idPartCAD - 2).Visible = False
                  TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 2).Visible = False
                  TelteDex2017.Model1.Entities(valVar.idPartCAD - 3).Visible = False
                  TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 3).Visible = False
                  TelteDex2017.Model1.Entities(valVar.idPartCAD - 4).Visible = False
                  TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - 4).Visible = False
                End If
                valVar.partListArray(2) = 0
              End If
            End If
          ElseIf cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(0) > -1 Then
            Dim tempListPart As List(Of cabParts)
            For j = cabParameterActive - 1 To 0 Step -1
              If cabParameterList(j).cabPartList.Where(Function(a) a.partName = valVar.partName).ToList.Count > 0 Then
                tempLastId = j
              End If
            Next
            tempListPart = cabParameterList(tempLastId).cabPartList.Where(Function(a) a.partName = valVar.partName And a.partCabinetActive = cabParameterActive - 1).ToList
            Dim partNonRectangular As Integer = 0
            If tempListPart.Count > 0 Then partNonRectangular = tempListPart(0).partNonRectangular
            If tempListPart.Count > 0 And partNonRectangular = 0 Then
              Dim cabPanelListTemp As List(Of Panels) = cabPanelList.Where(Function(a) a.panelName = valVar.Materialprop).ToList
              Dim testLength As Boolean = True
              If cabPanelListTemp.Count > 0 Then
                If cabPanelListTemp.First.panelRawLength > 0 And cabPanelListTemp.First.panelRawLength < tempListPart(0).lengthYprop + valVar.lengthYprop Then
                  If versionNew Then testLength = False
                End If
              End If
              If testLength = True Then

                tempListPart(0).posYprop = tempListPart(0).posYprop
                tempListPart(0).lengthYprop = tempListPart(0).lengthYprop + valVar.lengthYprop

                ' In the 90-degree right-snap case, a rotated grain on the earlier part makes
                ' column 3 the length column, as for profiles. The start is not moved, so the part
                ' grows toward +Y from its position.
                If tempListPart(0).partGrainRotated = True Then
                  TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Scale(New Point3D(tempListPart(0).posXprop, tempListPart(0).posYprop, tempListPart(0).posZprop), 1, tempListPart(0).lengthYprop / tempListPart(0).partListArray(3), 1)
                  tempListPart(0).partListArray(3) = tempListPart(0).lengthYprop
                ElseIf valVar.partName.StartsWith(profileStr) Then
                  TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Scale(New Point3D(tempListPart(0).posXprop, tempListPart(0).posYprop, tempListPart(0).posZprop), 1, tempListPart(0).lengthYprop / tempListPart(0).partListArray(3), 1)
                  tempListPart(0).partListArray(3) = tempListPart(0).lengthYprop
                Else
                  TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Scale(New Point3D(tempListPart(0).posXprop, tempListPart(0).posYprop, tempListPart(0).posZprop), 1, tempListPart(0).lengthYprop / tempListPart(0).partListArray(2), 1)
                  tempListPart(0).partListArray(2) = tempListPart(0).lengthYprop
                End If

                ' The absorbed part's start moves past its old Y extent before its lengths are
                ' zeroed and its entity hidden.
                valVar.posYprop = valVar.posYprop + valVar.lengthYprop
                valVar.lengthYprop = 0
                valVar.lengthXprop = 0
                TelteDex2017.Model1.Entities(valVar.idPartCAD).Visible = False
                valVar.partListArray(2) = 0
              End If
            End If
          End If
        End If
      ElseIf valVar.partName = nameBlendeLinks Or valVar.partName = nameBlendeRechts Then

        Dim tempIDLeft As Integer = cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(0)
        Dim tempIDRight As Integer = cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(0)

        If cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(0) > -1 Then
          tempIDLeft = cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(0)
          tempIDRight = cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(0)
        End If

        Dim tempLastId As Integer = cabParameterActive

        For j = cabParameterActive - 1 To 0 Step -1
          If cabParameterList(j).cabPartList.Where(Function(a) a.partName = valVar.partName).ToList.Count > 0 Then
            tempLastId = j
          End If
        Next

        Dim tempListPart As List(Of cabParts) = cabParameterList(tempLastId).cabPartList.Where(Function(a) a.partName = valVar.partName And a.partCabinetActive = cabParameterActive - 1).ToList
        Dim partNonRectangular As Integer = 0
        If tempListPart.Count > 0 Then partNonRectangular = tempListPart(0).partNonRectangular
        If tempListPart.Count > 0 And partNonRectangular = 0 And valVar.partGrainRotated = False Then
          Dim cabPanelListTemp As List(Of Panels) = cabPanelList.Where(Function(a) a.panelName = valVar.Materialprop).ToList
          Dim testLength As Boolean = True
          If cabPanelListTemp.Count > 0 Then
            If cabPanelListTemp.First.panelRawLength > 0 And cabPanelListTemp.First.panelRawLength < tempListPart(0).lengthZprop + valVar.lengthZprop Then
              If versionNew Then testLength = False
            End If
          End If
          If testLength = True And checkVersionOK(202316) Then
            tempListPart(0).lengthZprop = tempListPart(0).lengthZprop + valVar.lengthZprop

            ' The earlier trim is stretched in Z by the new length over column 2. Columns 2, 28
            ' and 46 then take the new Z length.
            TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Scale(New Point3D(tempListPart(0).posXprop, tempListPart(0).posYprop, tempListPart(0).posZprop), 1, 1, tempListPart(0).lengthZprop / tempListPart(0).partListArray(2))
            tempListPart(0).partListArray(2) = tempListPart(0).lengthZprop
            tempListPart(0).partListArray(28) = tempListPart(0).lengthZprop
            tempListPart(0).partListArray(46) = tempListPart(0).lengthZprop

            ' In XZ, points 2 and 3 of both polygons form the upper side and move up by the added
            ' Z length.
            If valVar.partOrientation = "XZ" Then
              tempListPart(0).partPolygonBottom(3).z = tempListPart(0).partPolygonBottom(3).z + valVar.lengthZprop
              tempListPart(0).partPolygonBottom(2).z = tempListPart(0).partPolygonBottom(2).z + valVar.lengthZprop
              tempListPart(0).partPolygonTop(3).z = tempListPart(0).partPolygonTop(3).z + valVar.lengthZprop
              tempListPart(0).partPolygonTop(2).z = tempListPart(0).partPolygonTop(2).z + valVar.lengthZprop
            End If

            valVar.posZprop = valVar.posZprop + valVar.lengthZprop
            valVar.lengthZprop = 0
            valVar.lengthXprop = 0
            TelteDex2017.Model1.Entities(valVar.idPartCAD).Visible = False
            Dim cx As Integer = TelteDex2017.Model1.Entities.Count - 1
            ' For i4 from 1 to 4, the entity i4 places before each trim's body is hidden when it
            ' carries partDetails with a texture name starting "__EDGE". Entities without
            ' partDetails data are skipped.
            For i4 As Integer = 1 To 4
              Dim tempPartDetails As partDetails
              tempPartDetails = CType(TelteDex2017.Model1.Entities(valVar.idPartCAD - i4).EntityData, partDetails)
              If tempPartDetails IsNot Nothing Then
                If tempPartDetails.partTextureName.StartsWith("__EDGE") = True Then
                  TelteDex2017.Model1.Entities(valVar.idPartCAD - i4).Visible = False
                End If
              End If

              tempPartDetails = CType(TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - i4).EntityData, partDetails)
              If tempPartDetails IsNot Nothing Then
                If tempPartDetails.partTextureName.StartsWith("__EDGE") = True Then
                  TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD - i4).Visible = False
                End If
              End If
            Next i4

            valVar.partListArray(2) = 0
          End If
        End If
      ElseIf valVar.partName.StartsWith(profileStr) Then
        If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then

          'CarcassGroup
          Dim tempListPart As List(Of cabParts) = cabParameterList(cabParameterActive).cabPartList.Where(Function(a) a.partName = valVar.partName And a.partCabinetActive = cabParameterActive - 1).ToList
          Dim partNonRectangular As Integer = 0
          If tempListPart.Count > 0 Then partNonRectangular = tempListPart(0).partNonRectangular
          Dim colorMaterial As Boolean = False
          If tempListPart.Count > 0 AndAlso tempListPart(0).Materialprop = valVar.Materialprop Then colorMaterial = True
          If tempListPart.Count > 0 AndAlso partNonRectangular = 0 And valVar.partGrainRotated = False AndAlso colorMaterial = True Then
            Dim cabPanelListTemp As List(Of Panels) = cabPanelList.Where(Function(a) a.panelName = valVar.Materialprop).ToList
            Dim testLength As Boolean = True
            If cabPanelListTemp.Count > 0 Then
              If cabPanelListTemp.First.panelRawLength > 0 And cabPanelListTemp.First.panelRawLength < tempListPart(0).lengthXprop + valVar.lengthXprop Then
                If versionNew Then testLength = False
              End If
            End If
            If testLength = True Then
              Dim oldProfileLengthX As Double = tempListPart(0).lengthXprop
              tempListPart(0).lengthXprop = tempListPart(0).lengthXprop + valVar.lengthXprop

              ' The stretch factor is the new length over column 3, and columns 2 and 3 both take
              ' the new length afterwards.
              TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Scale(New Point3D(tempListPart(0).posXprop, tempListPart(0).posYprop, tempListPart(0).posZprop), tempListPart(0).lengthXprop / tempListPart(0).partListArray(3), 1, 1)

              ' The companion entry is found by its old-length name, as in the snap case, and gets
              ' its name, column 22 and both size columns updated to the new length.
              Dim tempProfileListSide As List(Of cabParts) = cabParameterList(cabParameterActive).cabPartList.Where(Function(a) a.partName = nameProfile + "_" + oldProfileLengthX.ToString And a.partCabinetActive = cabParameterActive - 1).ToList
              If tempProfileListSide.Count > 0 Then
                tempProfileListSide(0).partName = nameProfile + "_" + tempListPart(0).lengthXprop.ToString
                tempProfileListSide(0).partListArray(22) = valFromString(tempProfileListSide(0).partListArray(22)) * (valFromString(tempListPart(0).lengthXprop.ToString) / valFromString(tempListPart(0).partListArray(3)))
                tempProfileListSide(0).partListArray(1) = nameProfile + "_" + tempListPart(0).lengthXprop.ToString
                tempProfileListSide(0).partListArray(2) = tempListPart(0).lengthXprop
                tempProfileListSide(0).partListArray(3) = tempListPart(0).lengthXprop
              End If

              tempListPart(0).partListArray(2) = tempListPart(0).lengthXprop
              tempListPart(0).partListArray(3) = tempListPart(0).lengthXprop

              ' Column 0 set to "0" makes the final check drop this collapsed profile instead of
              ' appending it.
              valVar.posXprop = valVar.posXprop + valVar.lengthXprop
              valVar.lengthXprop = 0
              TelteDex2017.Model1.Entities(valVar.idPartCAD).Visible = False
              valVar.partListArray(0) = "0"
              valVar.partListArray(1) = ""
              valVar.partListArray(2) = "0"
              valVar.partListArray(3) = "0"
              valVar.partListArray(4) = "0"
            End If
          End If

        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
          'CarcassGroup

          Dim tempListPart As List(Of cabParts) = cabParameterList(cabParameterActive).cabPartList.Where(Function(a) a.partName = valVar.partName And a.partCabinetActive = cabParameterActive - 1).ToList
          Dim partNonRectangular As Integer = 0
          If tempListPart.Count > 0 Then partNonRectangular = tempListPart(0).partNonRectangular
          Dim colorMaterial As Boolean = False
          If tempListPart.Count > 0 AndAlso tempListPart(0).Materialprop = valVar.Materialprop Then colorMaterial = True
          If tempListPart.Count > 0 AndAlso partNonRectangular = 0 And valVar.partGrainRotated = False AndAlso colorMaterial = True Then
            Dim cabPanelListTemp As List(Of Panels) = cabPanelList.Where(Function(a) a.panelName = valVar.Materialprop).ToList
            Dim testLength As Boolean = True
            If cabPanelListTemp.Count > 0 Then
              If cabPanelListTemp.First.panelRawLength > 0 And cabPanelListTemp.First.panelRawLength < tempListPart(0).lengthYprop + valVar.lengthYprop Then
                If versionNew Then testLength = False
              End If
            End If
            If testLength = True Then

              ' yPosStart holds the old Y length, not a position. The entity is scaled about posY
              ' + old length, the old far end, so it grows toward -Y, and then posY moves back by
              ' the added length to match.
              Dim yPosStart As Double = tempListPart(0).lengthYprop
              tempListPart(0).lengthYprop = tempListPart(0).lengthYprop + valVar.lengthYprop
              TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Scale(New Point3D(tempListPart(0).posXprop, tempListPart(0).posYprop + yPosStart, tempListPart(0).posZprop), 1, 1 * tempListPart(0).lengthYprop / tempListPart(0).partListArray(3), 1)

              Dim tempProfileListSide As List(Of cabParts) = cabParameterList(cabParameterActive).cabPartList.Where(Function(a) a.partName = nameProfile + "_" + yPosStart.ToString And a.partCabinetActive = cabParameterActive - 1).ToList
              If tempProfileListSide.Count > 0 Then
                tempProfileListSide(0).partName = nameProfile + "_" + tempListPart(0).lengthYprop.ToString
                tempProfileListSide(0).partListArray(22) = valFromString(tempProfileListSide(0).partListArray(22)) * (valFromString(tempListPart(0).lengthYprop.ToString) / valFromString(tempListPart(0).partListArray(3)))
                tempProfileListSide(0).partListArray(1) = nameProfile + "_" + tempListPart(0).lengthYprop.ToString
                tempProfileListSide(0).partListArray(2) = tempListPart(0).lengthYprop
                tempProfileListSide(0).partListArray(3) = tempListPart(0).lengthYprop
              End If
              tempListPart(0).posYprop = tempListPart(0).posYprop - valVar.lengthYprop

              tempListPart(0).partListArray(2) = tempListPart(0).lengthYprop
              tempListPart(0).partListArray(3) = tempListPart(0).lengthYprop

              valVar.posXprop = valVar.posXprop + valVar.lengthYprop
              valVar.lengthYprop = 0
              TelteDex2017.Model1.Entities(valVar.idPartCAD).Visible = False
              valVar.partListArray(0) = "0"
              valVar.partListArray(1) = ""
              valVar.partListArray(2) = "0"
              valVar.partListArray(3) = "0"
              valVar.partListArray(4) = "0"
            End If
          End If
        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
          'CarcassGroup
          Dim tempListPart As List(Of cabParts) = cabParameterList(cabParameterActive).cabPartList.Where(Function(a) a.partName = valVar.partName And a.partCabinetActive = cabParameterActive - 1).ToList
          Dim partNonRectangular As Integer = 0
          If tempListPart.Count > 0 Then partNonRectangular = tempListPart(0).partNonRectangular
          Dim colorMaterial As Boolean = False
          If tempListPart.Count > 0 AndAlso tempListPart(0).Materialprop = valVar.Materialprop Then colorMaterial = True
          If tempListPart.Count > 0 AndAlso partNonRectangular = 0 And valVar.partGrainRotated = False AndAlso colorMaterial = True Then
            Dim cabPanelListTemp As List(Of Panels) = cabPanelList.Where(Function(a) a.panelName = valVar.Materialprop).ToList
            Dim testLength As Boolean = True
            If cabPanelListTemp.Count > 0 Then
              If cabPanelListTemp.First.panelRawLength > 0 And cabPanelListTemp.First.panelRawLength < tempListPart(0).lengthYprop + valVar.lengthYprop Then
                If versionNew Then testLength = False
              End If
            End If
            If testLength = True Then
              ' At angle 270, the stretch is anchored at the position point, so the profile grows
              ' toward +Y and its position stays.
              Dim oldProfileLengthY As Double = tempListPart(0).lengthYprop
              tempListPart(0).lengthYprop = tempListPart(0).lengthYprop + valVar.lengthYprop
              TelteDex2017.Model1.Entities(tempListPart(0).idPartCAD).Scale(New Point3D(tempListPart(0).posXprop, tempListPart(0).posYprop, tempListPart(0).posZprop), 1, tempListPart(0).lengthYprop / tempListPart(0).partListArray(3), 1)

              Dim tempProfileListSide As List(Of cabParts) = cabParameterList(cabParameterActive).cabPartList.Where(Function(a) a.partName = nameProfile + "_" + oldProfileLengthY.ToString And a.partCabinetActive = cabParameterActive - 1).ToList

              If tempProfileListSide.Count > 0 Then
                tempProfileListSide(0).partName = nameProfile + "_" + tempListPart(0).lengthYprop.ToString
                tempProfileListSide(0).partListArray(22) = valFromString(tempProfileListSide(0).partListArray(22)) * (valFromString(tempListPart(0).lengthYprop.ToString) / valFromString(tempListPart(0).partListArray(3)))
                tempProfileListSide(0).partListArray(1) = nameProfile + "_" + tempListPart(0).lengthYprop.ToString
                tempProfileListSide(0).partListArray(2) = tempListPart(0).lengthYprop
                tempProfileListSide(0).partListArray(3) = tempListPart(0).lengthYprop
              End If

              tempListPart(0).partListArray(2) = tempListPart(0).lengthYprop
              tempListPart(0).partListArray(3) = tempListPart(0).lengthYprop

              valVar.posXprop = valVar.posXprop + valVar.lengthYprop
              valVar.lengthYprop = 0
              TelteDex2017.Model1.Entities(valVar.idPartCAD).Visible = False
              valVar.partListArray(0) = "0"
              valVar.partListArray(1) = ""
              valVar.partListArray(2) = "0"
              valVar.partListArray(3) = "0"
              valVar.partListArray(4) = "0"
            End If
          End If
        End If
      End If

      ' The CNC formatting flag is set when CNC/Format is TRUE, or when CNC/FormatShapesOnly is
      ' TRUE for a non-rectangular part. Both INI reads happen, because Or does not short-circuit.
      ' Room parts reach here too.
      If UCase(INI.Lesen("CNC", "Format", iniTelteDex)) = "TRUE" Or (INI.Lesen("CNC", "FormatShapesOnly", iniTelteDex).ToUpper = "TRUE" And valVar.partNonRectangular = 1) Then
        valVar.partFormatOnCNCCNC = True
        ' When checkVersionOK(202428) is true and the material is found in cabPanelList, that
        ' panel's panelFormatCNC setting replaces the flag, even if it switches formatting off.
        If checkVersionOK(202428) Then
          Dim tempPanelList As List(Of Panels) = cabPanelList.Where(Function(a) a.panelName = valVar.Materialprop).ToList
          If tempPanelList.Count > 0 Then valVar.partFormatOnCNCCNC = tempPanelList(0).panelFormatCNC
        End If
      End If

      ' Profiles collapsed into a neighbour (column 0 set to "0") leave the method here without
      ' being appended.
      If valVar.partName.StartsWith(profileStr) And valVar.partListArray(0) = "0" Then Exit Sub
      ' The part appended here is valVar itself, so the following lines reach it through the last
      ' index of the list.
      cabParameterList(cabParameterActive).cabPartList.Add(valVar)
      If panelName.StartsWith("front") Then
        ' For fronts, cutouts whose cutoutString starts with "Handle" are removed from the
        ' appended part's cutout list.
        cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partCutouts.RemoveAll(Function(a) a.cutoutString.StartsWith("Handle"))
      End If
      ' Room parts are only marked partOfRoom. They are not counted for export and are not checked
      ' against room holes.
      If valVar.partName = nameWall Or valVar.partName = nameFloor Or valVar.partName = nameCeiling Then
        cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partOfRoom = True
      ElseIf valVar.partType < 998 Then
        partCountExport = partCountExport + 1
        findCutoutsFromRoomHoles(valVar.partOrientation, valVar.posXprop, valVar.posYprop, valVar.posZprop, valVar.lengthXprop, valVar.lengthYprop, valVar.lengthZprop, valVar.partName, valVar.idParentAreaprop, "XYZ")
      End If

      ' This end marker is printed only when the part was appended.
      Console_WriteLine("cabParameterList_cabPartList_Add(Ende)")
    End If
  End Sub

End Module
