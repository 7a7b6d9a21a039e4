' Lays out the right-hand part of a cabinet. Three Calc routines split a parent area into child
' areas: along depth, along height, or into interior rows. DrawcabAreasRight then draws the areas
' of the active parameter set. Each Calc routine makes two passes over the child keys parentID_n.
' The first pass reads cabAreaParameterBackupList and sums absolute sizes (above 10) and share
' weights (10 or less, with 0 or a missing entry counting as one share). The second pass turns
' these into positions and registers each child through cabDrawing. The shared counter idCAc is
' raised before every registration, so siblings get consecutive IDs.
Imports devDept.Geometry
Imports System.Math
Partial Module cabDrawingRight
	''' <summary>
	''' Splits the parent area along Y into msC + 1 side-by-side children separated by msC dividers,
	''' giving each child its own depth and, through its offsetBack, its own X extent.
	''' </summary>
	Sub CalccabAreasMainVerticalsRight(ByVal idCAParentc As Integer, ByVal msC As Integer, ByVal zbDivision As String)


		Dim st As String = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.areaIDString
		Dim idColumnc As Integer
		Dim idLevelc, idSubAreac As Integer

		' With no divider there is nothing to split, so no child area is created.
		If msC = 0 Then
			Exit Sub
		End If

		Dim wDivision() As String = Split(zbDivision, ";")

		Dim posX1Front As Double = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posXprop
		' This is just the parent's width; posX1Front is subtracted again right after being added.
		Dim areaWidth As Double = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posXprop + cabParameterList(cabParameterActive).cabAreaList(idCAParentc).widthprop - posX1Front
		Dim posY1Front As Double = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posYprop
		Dim posY2Front As Double = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posYprop + cabParameterList(cabParameterActive).cabAreaList(idCAParentc).depthprop
		Dim areaDepth As Double = posY2Front - posY1Front
		Dim posZ1Front As Double = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posZprop
		Dim areaHeight As Double = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posZprop + cabParameterList(cabParameterActive).cabAreaList(idCAParentc).heightprop - posZ1Front
		' Children sit one level below their parent.
		idLevelc = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idLevelprop + 1
		Dim hInDivisions As Double = 0
		Dim hStatic As Double = 0

		' First pass: collect the share count and the summed absolute depths for every child key.
		For idColumnc = 0 To msC
			' At level 1 the stored sizes are looked up under the parent's ID string, the same
			' key the areas are created with below.
			If idLevelc = 1 Then
				st = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.areaIDString & "_" & CStr(idColumnc + 1)
			Else
				st = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.areaIDString & "_" & CStr(idColumnc + 1)
			End If
			Dim areaDivision1 = (From areaDivision In cabAreaParameterBackupList Where areaDivision.areaIDString = st).ToList
			If areaDivision1.Count = 0 Then
				hInDivisions += 1
			ElseIf areaDivision1(0).areaWidth = 0 Then
				hInDivisions += 1
			Else
				' Entries up to 10 are weights, so 0.5 gives half and 2 gives twice the size of a
				' default child.
				If areaDivision1(0).areaWidth > 10 Then
					hStatic += areaDivision1(0).areaWidth
				Else
					hInDivisions += areaDivision1(0).areaWidth

				End If
			End If
		Next
		' The parent's back offset widens every child, and offsetParts moves the front edge back
		' while keeping the rear edge in place.
		Dim offsetBackAll As Double = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.offsetBack
		areaWidth += offsetBackAll
		posX1Front += cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.offsetParts
		areaWidth -= cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.offsetParts

		' With automatic edges and no back offset, the front is moved by the edge allowance otr
		' when offsetParts is smaller than it. For example, offsetParts 0 and otr 2 start the
		' children 2 further forward and make them 2 wider.
		If offsetBackAll = 0 And cabParameterList(cabParameterActive).cabDetailEdgeAutomatics = True Then
			Dim otr = cabParameterList(cabParameterActive).partType(3).partTypeEdgeFront.edgeThickness
			If cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics > 0 Then
				otr = cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics
			End If
			If cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.offsetParts < otr Then
				posX1Front = posX1Front + cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.offsetParts - otr
				areaWidth = areaWidth - cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.offsetParts + otr
			End If
		End If

		' posX2Front is passed as a width, not as an end coordinate; posX2BackOrg keeps the common
		' value for the children that do not override it.
		Dim posX2Front As Double = areaWidth
		Dim posX2BackOrg As Double = posX2Front
		Dim cabLastAreaIDZZ As Boolean = False
		Dim firstAreaIDRight As Boolean = True

		Dim posY1BackDiv As Double = posY1Front
		' Divider thickness comes from part type 8, or twice the part type 7 thickness when
		' cabDetailMS is 2.
		Dim thicknST3 As Double = cabParameterList(cabParameterActive).partType(8).partTypeThickness
		If cabParameterList(cabParameterActive).cabDetailMS = 1 Then
			thicknST3 = cabParameterList(cabParameterActive).partType(8).partTypeThickness
		ElseIf cabParameterList(cabParameterActive).cabDetailMS = 2 Then
			thicknST3 = cabParameterList(cabParameterActive).partType(7).partTypeThickness * 2
		End If
		Dim thicknST2 As Double
		Dim offsetBack As Double
		For idColumnc = 0 To msC
			st = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.areaIDString & "_" & CStr(idColumnc + 1)
			' idCAc is shared module state, so the child's ID is one above the last area
			' registered anywhere.
			idCAc += 1
			thicknST2 = (posY2Front - posY1Front - msC * thicknST3) / (msC + 1)
			' One share's depth is what remains after the dividers and the absolute depths. For
			' example, depth 1000, msC 2, divider 19 and entries missing, 300 and 2 give (1000 −
			' 38 − 300) / 3 ≈ 220.67. The children are then 220.67, 300 and 441.33, which adds up
			' to 962.
			thicknST2 = (posY2Front - posY1Front - msC * thicknST3 - hStatic) / hInDivisions
			Dim areaDivision3 = (From areaDivision In cabAreaParameterBackupList Where areaDivision.areaIDString = st).ToList
			If areaDivision3.Count > 0 Then
				' If every entry is absolute, hInDivisions is 0 and the Double division above
				' gives infinity, but each child then overrides it here.
				If areaDivision3(0).areaWidth <> 0 Then
					If areaDivision3(0).areaWidth > 10 Then
						thicknST2 = areaDivision3(0).areaWidth
					Else
						thicknST2 = (areaDivision3(0).areaWidth) * thicknST2

					End If
				End If
			End If

			If areaDivision3.Count > 0 Then
				offsetBack = areaDivision3(0).offsetBack
				' A negative offsetBack shortens the common width, adding cabDistanceBack first. A
				' positive one is taken as the child's whole width. Zero keeps the common width.
				If offsetBack < 0 Then
					posX2Front = posX2BackOrg + cabParameterList(cabParameterActive).cabDistanceBack + offsetBack
				ElseIf offsetBack > 0 Then
					posX2Front = offsetBack
				Else
					posX2Front = posX2BackOrg
				End If
			Else
				posX2Front = posX2BackOrg
			End If
			' On level 1 the last child's ID is stored in lastAreaIDRight, or the next ID when
			' cabEndLeftprop is 5. DrawcabAreasRight skips drawing and arrows for the area with
			' that ID.
			If idColumnc = msC Then
				If idLevelc = 1 Then
					cabParameterList(cabParameterActive).lastAreaIDRight = idCAc
					If cabParameterList(cabParameterActive).cabEndLeftprop = 5 Then
						cabParameterList(cabParameterActive).lastAreaIDRight = idCAc + 1
					End If
				End If

				cabLastAreaIDZZ = True
			End If
			' Every child shares the parent's X start, Z start and height; only its Y start, depth
			' and width differ.
			cabDrawing.cabAreaListAdd(idCAc, idCAParentc, idLevelc, idSubAreac, 1, firstAreaIDRight, cabLastAreaIDZZ, posX1Front, posY1BackDiv, posZ1Front, posX2Front, thicknST2, areaHeight, idColumnc + 1, 0, 2, 0, 0, st)
			' The next child starts after this child's depth plus one divider.
			posY1BackDiv = posY1BackDiv + thicknST3 + thicknST2
			firstAreaIDRight = False
		Next


	End Sub

	''' <summary>
	''' Splits the parent area along Z into msC + 1 stacked children separated by dividers of part
	''' type 3. Each child can be narrowed by the parent's slanted front.
	''' </summary>
	Sub CalccabAreasMainHorizontalsRight(ByVal idCAParentc As Integer, ByVal msC As Integer)



		Dim st As String = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.areaIDString
		Dim idRowc As Integer
		Dim idColumnc As Integer
		Dim idLevelc, idSubAreac As Integer
		Dim deepColIDc As Integer
		Dim idColumn As Integer

		If msC = 0 Then
			Exit Sub
		End If
		idColumnc = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idColumnprop
		deepColIDc = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.deepIDColumn
		Dim posX1Front As Double = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posXprop
		Dim areaWidth As Double = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posXprop + cabParameterList(cabParameterActive).cabAreaList(idCAParentc).widthprop - posX1Front
		Dim posY1Front As Double = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posYprop
		Dim posY2Front As Double = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posYprop + cabParameterList(cabParameterActive).cabAreaList(idCAParentc).depthprop
		Dim areaDepth As Double = posY2Front - posY1Front
		Dim posZ1Front As Double = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posZprop
		Dim posZ2Front As Double = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posZprop + cabParameterList(cabParameterActive).cabAreaList(idCAParentc).heightprop
		Dim areaHeight As Double = posZ2Front - posZ1Front
		idLevelc = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idLevelprop + 1
		' posZ2BackOrg is the bottom of the child being placed and rises by one divider plus one
		' child height per row.
		Dim posZ2BackOrg As Double = posZ1Front
		Dim hInDivisions As Double = 0
		Dim hStatic As Double = 0

		' First pass, the same as for the vertical split but reading areaHeight.
		For idRowc = 0 To msC
			st = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.areaIDString & "_" & CStr(idRowc + 1)
			Dim areaDivision1 = (From areaDivision In cabAreaParameterBackupList Where areaDivision.areaIDString = st).ToList
			If areaDivision1.Count = 0 Then
				hInDivisions += 1
			ElseIf areaDivision1(0).areaHeight = 0 Then
				hInDivisions += 1
			Else
				If areaDivision1(0).areaHeight > 10 Then
					hStatic += areaDivision1(0).areaHeight
				Else
					hInDivisions += areaDivision1(0).areaHeight
				End If
			End If
		Next

		Dim cabLastAreaIDZZ As Boolean = False
		Dim firstAreaIDRight As Boolean = True
		' posY2BackDiv keeps the parent's unslanted width so that every row's slant is computed
		' from the same base.
		Dim posY2BackDiv As Double = areaWidth
		Dim thicknST As Double
		For idRowc = 0 To msC
			st = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.areaIDString & "_" & CStr(idRowc + 1)
			idCAc += 1
			thicknST = (posZ2Front - posZ1Front - msC * cabParameterList(cabParameterActive).partType(3).partTypeThickness) / (msC + 1)
			' One share's height is (parent height − msC dividers − absolute heights) / share
			' count. Entries above 10 replace it, and entries of 10 or less scale it.
			thicknST = (posZ2Front - posZ1Front - msC * cabParameterList(cabParameterActive).partType(3).partTypeThickness - hStatic) / hInDivisions

			Dim areaDivision3 = (From areaDivision In cabAreaParameterBackupList Where areaDivision.areaIDString = st).ToList
			If areaDivision3.Count <> 0 Then
				If areaDivision3(0).areaHeight <> 0 Then
					If areaDivision3(0).areaHeight > 10 Then
						thicknST = areaDivision3(0).areaHeight
					Else
						thicknST = (areaDivision3(0).areaHeight) * thicknST
					End If
				End If
			End If
			If idRowc = msC Then
				cabLastAreaIDZZ = True
			End If

			' The slant applies only if yDiffTopFront is nonzero, differs from yDiffFront and
			' would not remove more than the parent's depth.
			If Not cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.yDiffTopFront = 0 And Not cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.yDiffFront = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.yDiffTopFront And -1 * cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.yDiffTopFront < cabParameterList(cabParameterActive).cabAreaList(idCAParentc).depthprop Then
				' The width change grows linearly with the height of this row's top above the
				' parent's bottom. For example, with yDiffTopFront −100, parent height 800 and the
				' row top at 400, the change is −50, so the width becomes base − 50.
				Dim newY2 As Double = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.yDiffTopFront * ((thicknST + posZ2BackOrg) - cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posZprop) / cabParameterList(cabParameterActive).cabAreaList(idCAParentc).heightprop
				areaWidth = posY2BackDiv + newY2
			End If
			' All rows keep the parent's X start, Y start and depth and carry the parent's column
			' index with their own row number idRowc + 1.
			cabDrawing.cabAreaListAdd(idCAc, idCAParentc, idLevelc, 0, 2, firstAreaIDRight, cabLastAreaIDZZ, posX1Front, posY1Front, posZ2BackOrg, areaWidth, areaDepth, thicknST, idColumnc, idRowc + 1, 2, idColumn, idSubAreac, st)
			posZ2BackOrg = posZ2BackOrg + cabParameterList(cabParameterActive).partType(3).partTypeThickness + thicknST
			firstAreaIDRight = False
		Next


	End Sub


	''' <summary>
	''' Splits the parent area into msC + 1 interior rows keyed parentID_n followed by i, each
	''' separated from the next by a shelf. The rows are registered on the parent's own level
	''' through cabInteriorAreaListAdd.
	''' </summary>
	Sub CalccabInteriorAreasRight(ByVal idCAParentc As Integer, ByVal msC As Integer)


		Dim idRowIP As Integer
		Dim idColumnIP As Integer


		Dim idRowIPc As Integer


		Dim st As String
		Dim idLevelc As Integer
		Dim posX1 As Double
		Dim posY1 As Double
		Dim areaHeight As Double
		Dim posZ1 As Double
		Dim posZ2 As Double
		Dim posX2 As Double
		Dim posY2 As Double
		Dim posZ1Temp As Double
		Dim posY2DiffTop As Double = 0
		Dim firstAreaIDRight As Boolean

		Dim cabInteriorAreaHeight As New List(Of Double)
		Dim DivisionHeight As Double
		Dim staticHeight As Double
		Dim cabInteriorAreaHeightSub As Double = 0
		Dim cabLastAreaIDZZ As Boolean = False

		Dim idCAParent = idCAParentc
		st = cabParameterList(cabParameterActive).cabAreaList(idCAParent).cabAreaParameters.areaIDString

		idColumnIP = cabParameterList(cabParameterActive).cabAreaList(idCAParent).idColumnprop
		idRowIP = cabParameterList(cabParameterActive).cabAreaList(idCAParent).idRowprop

		posX1 = cabParameterList(cabParameterActive).cabAreaList(idCAParent).posXprop
		' posX2 and posY2 hold the parent's width and depth, not end coordinates.
		posX2 = cabParameterList(cabParameterActive).cabAreaList(idCAParent).posXprop + cabParameterList(cabParameterActive).cabAreaList(idCAParent).widthprop - posX1
		posY1 = cabParameterList(cabParameterActive).cabAreaList(idCAParent).posYprop
		posY2 = cabParameterList(cabParameterActive).cabAreaList(idCAParent).posYprop + cabParameterList(cabParameterActive).cabAreaList(idCAParent).depthprop - posY1
		posZ1 = cabParameterList(cabParameterActive).cabAreaList(idCAParent).posZprop
		posZ2 = cabParameterList(cabParameterActive).cabAreaList(idCAParent).posZprop + cabParameterList(cabParameterActive).cabAreaList(idCAParent).heightprop
		areaHeight = posZ2 - posZ1

		' Interior rows keep the parent's level rather than going one deeper.
		idLevelc = cabParameterList(cabParameterActive).cabAreaList(idCAParent).idLevelprop

		posZ1Temp = posZ1
		For idRowIPc = 0 To msC
			st = cabParameterList(cabParameterActive).cabAreaList(idCAParent).cabAreaParameters.areaIDString & "_" & CStr(idRowIPc + 1) & "i"
			' A shelf's thickness comes from its stored part if one exists: panel plus both
			' veneers plus both surfaces. Otherwise part type 4's thickness is used.
			Dim partIDBP As String = st & "_part_" & cabConstants.nameFachBoden
			Dim partsBP = (From Parts In cabPartsBackupList Where Parts.partIDStr = partIDBP).ToList
			If partsBP.Count > 0 Then
				cabInteriorAreaHeight.Add(partsBP(0).partMaterialPanel.panelThickness + partsBP(0).partMaterialVeneerInside.veneerThickness + partsBP(0).partMaterialVeneerOutside.veneerThickness + partsBP(0).partMaterialSurfaceInside.surfaceThickness + partsBP(0).partMaterialSurfaceOutside.surfaceThickness)
			Else
				cabInteriorAreaHeight.Add(cabParameterList(cabParameterActive).partType(4).partTypeThickness)
			End If
			' The thicknesses of all msC + 1 rows are summed and later subtracted from the parent
			' height.
			cabInteriorAreaHeightSub += cabInteriorAreaHeight.Last

			Dim areaDivision1 = (From areaDivision In cabAreaParameterBackupList Where areaDivision.areaIDString = st).ToList
			If areaDivision1.Count = 0 Then
				DivisionHeight += 1
			ElseIf areaDivision1(0).areaHeight = 0 Then
				DivisionHeight += 1
			ElseIf areaDivision1(0).areaHeight > cabParameterList(cabParameterActive).cabAreaList(idCAParent).heightprop Then
				DivisionHeight += 1
				areaDivision1(0).areaHeight = 1
			Else
				If areaDivision1(0).areaHeight > 10 Then
					staticHeight += areaDivision1(0).areaHeight
				Else

					DivisionHeight += areaDivision1(0).areaHeight
				End If

			End If
		Next
		cabLastAreaIDZZ = False
		firstAreaIDRight = True
		Dim posX1fixedd As Double = posX1

		Dim posX2fixedd As Double = posX2

		Dim offsetValue As Double
		' A single row gets the full parent height with no shelf subtracted.
		If msC = 0 Then
			cabInteriorAreaHeightSub = 0
		End If

		For idRowIPc = 0 To msC
			st = cabParameterList(cabParameterActive).cabAreaList(idCAParent).cabAreaParameters.areaIDString & "_" & CStr(idRowIPc + 1) & "i"
			idCAc += 1


			areaHeight = (posZ2 - posZ1 - cabInteriorAreaHeightSub) / (msC + 1)
			' For example, parent height 1000, msC 1, two 19 shelves and no entries give (1000 −
			' 38) / 2 = 481 per row.
			areaHeight = (posZ2 - posZ1 - cabInteriorAreaHeightSub - staticHeight) / DivisionHeight

			Dim areaDivision3 = (From areaDivision In cabAreaParameterBackupList Where areaDivision.areaIDString = st).ToList
			If areaDivision3.Count <> 0 Then
				If areaDivision3(0).areaHeight = 0 Then
					areaHeight = 1 * areaHeight

				ElseIf areaDivision3(0).areaHeight > 10 Then
					areaHeight = areaDivision3(0).areaHeight
				ElseIf areaDivision3(0).areaHeight <= 10 Then
					areaHeight = (areaDivision3(0).areaHeight) * areaHeight

				End If
			End If
			' Unlike the vertical split, offsetBack is always added to the common width, whatever
			' its sign.
			If areaDivision3.Count > 0 Then
				offsetValue = areaDivision3(0).offsetBack
				posX2 = posX2fixedd + offsetValue
			Else
				posX2 = posX2fixedd
			End If

			If idRowIPc = msC Then
				cabLastAreaIDZZ = True
			End If

			' The slant here uses the difference yDiffTopFront − yDiffFront, scaled by this row's
			' top height over the parent height. It moves the row's X start by that amount and
			' shortens its width by the same amount.
			If Not cabParameterList(cabParameterActive).cabAreaList(idCAParent).cabAreaParameters.yDiffTopFront = 0 And Not cabParameterList(cabParameterActive).cabAreaList(idCAParent).cabAreaParameters.yDiffFront = cabParameterList(cabParameterActive).cabAreaList(idCAParent).cabAreaParameters.yDiffTopFront And -1 * cabParameterList(cabParameterActive).cabAreaList(idCAParent).cabAreaParameters.yDiffTopFront < cabParameterList(cabParameterActive).cabAreaList(idCAParent).depthprop Then
				posY2DiffTop = (cabParameterList(cabParameterActive).cabAreaList(idCAParent).cabAreaParameters.yDiffTopFront - cabParameterList(cabParameterActive).cabAreaList(idCAParent).cabAreaParameters.yDiffFront) * ((posZ1Temp + areaHeight) - cabParameterList(cabParameterActive).cabAreaList(idCAParent).posZprop) / cabParameterList(cabParameterActive).cabAreaList(idCAParent).heightprop
				posX1 = posX1fixedd + posY2DiffTop
				posX2 = posX2fixedd - posY2DiffTop
			End If
			cabDrawing.cabInteriorAreaListAdd(idRowIPc + 1, idCAc, idCAParent, idLevelc, 0, 2, firstAreaIDRight, cabLastAreaIDZZ, posX1, posY1, posZ1Temp, posX2, posY2, areaHeight, idColumnIP, idRowIP, 2, st)
			' Rows stack upward, with a gap of part type 3's thickness between them.
			posZ1Temp = posZ1Temp + cabParameterList(cabParameterActive).partType(3).partTypeThickness + areaHeight
			firstAreaIDRight = False
		Next


	End Sub

	''' <summary>
	''' Draws the right-hand cabinet parts and then walks cabAreaList from firstAreaIDRight to the
	''' end. For each area it draws an inset panel and an orientation cube, its inner parts and, on
	''' level 1, dimension arrows, and it finishes with the plinth.
	''' </summary>
	Sub DrawcabAreasRight()


		'root for drawing

		Dim h1 As Double = 50
		drawPartsOfCabinetRight()


		Dim idLevelc As Integer = cabParameterList(cabParameterActive).lastAreaIDRight + 1

		Dim idCAR1 As Integer
		idCAR1 = cabParameterList(cabParameterActive).firstAreaIDRight
		If cabParameterList(cabParameterActive).lastAreaIDRight = 0 Then
			idCAR1 = cabParameterList(cabParameterActive).firstAreaIDRight
		End If
		' distTop and distSide persist across iterations, so an area that does not set them reuses
		' the previous area's values, and level 0 starts them at 0.
		Dim distTop As Double
		Dim distSide As Double


		For max0 As Integer = idCAR1 To cabParameterList(cabParameterActive).cabAreaList.Count - 1
			Dim caItemp As String
			Dim caItemg4 = cabParameterList(cabParameterActive).cabAreaList(max0)
			' Areas with cabIDCI above 0 are tagged CI and get no cube.
			If caItemg4.cabAreaParameters.cabIDCI > 0 Then
				caItemp = "CI"
			Else
				caItemp = "CA"
			End If
			If caItemg4.idSubAreaprop = 2 Then
				If caItemg4.idCAprop <> cabParameterList(cabParameterActive).lastAreaIDRight Then

					' A child of the last right area draws no panel; the branch leaves distTop
					' unchanged.
					If caItemg4.idParentCAprop = cabParameterList(cabParameterActive).lastAreaIDRight And cabParameterList(cabParameterActive).lastAreaIDRight <> 0 Then
						distTop = distTop
					ElseIf drawingDepth >= 100 Then

						' Insets are a third of the height or depth, capped at h1 (50). For
						' example, height 120 gives 40 and height 600 gives 50.
						If caItemg4.idLevelprop > 0 Then
							If caItemg4.heightprop > h1 * 3 Then
								distTop = h1
							Else
								distTop = caItemg4.heightprop / 3
							End If
						End If
						If caItemg4.idLevelprop > 0 Then
							If caItemg4.depthprop > h1 * 3 Then
								distSide = h1
							Else
								distSide = caItemg4.depthprop / 3
							End If
						End If
						' Deeper levels shift the panel left by 5 per level and widen it by the
						' same amount, so nested panels stay visible.
						drawPanel(caItemg4.posXprop - caItemg4.idLevelprop * 5, caItemg4.posYprop + distSide, caItemg4.posZprop + distTop, caItemg4.widthprop + caItemg4.idLevelprop * 5, caItemg4.depthprop - distSide - distSide, caItemg4.heightprop - distTop - distTop, caItemg4.idCAprop, "CA", "", 0, 0, caItemg4.idParentCAprop, 0, 0, 0, 0)
						' idPart records the index of the element just drawn, taken from
						' cabPartList when drawLast is set and from the model's entities
						' otherwise.
						If drawLast = True Then
							caItemg4.idPart = cabPartList.Count - 1
						Else
							caItemg4.idPart = TelteDex2017.Model1.Entities.Count - 1
						End If
						If Not caItemp = "CI" Then
							DrawAreaCubeRight(caItemg4, distSide, distTop)

						End If
					ElseIf caItemg4.idLevelprop = drawingDepth Then
						' At exactly drawingDepth (below 100), the panel keeps full width and
						' depth and only takes the retained distTop inset.
						drawPanel(caItemg4.posXprop, caItemg4.posYprop, caItemg4.posZprop + distTop, caItemg4.widthprop, caItemg4.depthprop, caItemg4.heightprop - distTop - distTop, 0, "CA", "", 0, 0, caItemg4.idParentCAprop, 0, 0, 0, 0)

					End If


				End If
			End If
			' Parts are drawn for every area from the start index onward except the last right
			' area, whatever its sub-area.
			If caItemg4.idCAprop <> cabParameterList(cabParameterActive).lastAreaIDRight Then
				drawPartsInCabinetRight(caItemg4)
			End If
			If caItemg4.idLevelprop = 1 And caItemg4.idSubAreaprop = 2 Then
				Dim dirAngle As Double
				' The end angle in degrees becomes its deviation from 90 in radians, negated. For
				' example, 135 gives −π/4, and 0 is forced to no rotation.
				dirAngle = -1 * ((cabParameterList(cabParameterActive).cabEndRightAngleprop - 90) / 180) * Math.PI
				If cabParameterList(cabParameterActive).cabEndRightAngleprop = 0 Then
					dirAngle = 0
				End If

				If caItemg4.idCAprop <> cabParameterList(cabParameterActive).lastAreaIDRight Then
					' The height arrow sits above the area by part type 1's thickness, and the
					' PosZ arrow sits at the area's bottom centre.
					drawArrowTC(New Point3D(caItemg4.posXprop + caItemg4.widthprop / 2, caItemg4.posYprop + caItemg4.depthprop / 2, caItemg4.posZprop + caItemg4.heightprop + cabParameterList(cabParameterActive).partType(1).partTypeThickness), 50, 30, 50, 70, New Vector3D(0, 0, 1), CStr(caItemg4.idCAprop) & "ArrowAreaHeight", dirAngle)
					drawArrowTC(New Point3D(caItemg4.posXprop + caItemg4.widthprop / 2, caItemg4.posYprop + caItemg4.depthprop / 2, caItemg4.posZprop), 50, 30, 50, 70, New Vector3D(0, 0, 1), CStr(caItemg4.idCAprop) & "ArrowAreaPosZ", dirAngle)
				End If
				' The PosY arrow, pointing along −X on the front face, is the only arrow the last
				' right area gets.
				drawArrowTC(New Point3D(caItemg4.posXprop, caItemg4.posYprop + caItemg4.depthprop / 2, caItemg4.posZprop), 50, 30, 50, 70, New Vector3D(-1, 0, 0), CStr(caItemg4.idCAprop) & "ArrowAreaPosY", dirAngle)

				If caItemg4.idCAprop <> cabParameterList(cabParameterActive).lastAreaIDRight Then
					' The top-depth arrow is moved along X by the area's yDiffTopFront.
					drawArrowTC(New Point3D(caItemg4.posXprop + caItemg4.cabAreaParameters.yDiffTopFront, caItemg4.posYprop + caItemg4.depthprop / 2, caItemg4.posZprop + caItemg4.heightprop), 50, 30, 50, 70, New Vector3D(-1, 0, 0), CStr(caItemg4.idCAprop) & "ArrowAreaTopDepth", dirAngle)
				End If


			End If
		Next

		' The plinth is placed from the first right area.
		drawcabPlinthRight(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).firstAreaIDRight))
	End Sub

	''' <summary>
	''' Draws a 50-unit orientation cube against the area's right face, 25 below its top. The cube's
	''' angles are chosen by the area's level modulo 4.
	''' </summary>
	Sub DrawAreaCubeRight(ByVal cabArea As cabArea, ByVal distSide As Double, ByVal distTop As Double)
		Dim Sb As Integer = 50

		Dim Sc As Double

		' The cube sits part type 12's thickness plus 1 inside the right face, and 5 more per
		' level. Areas with sub-area 10 or above move 5 per level the other way.
		Sc = -cabParameterList(cabParameterActive).partType(12).partTypeThickness - (cabArea.idLevelprop * 5) - 1
		If cabArea.idSubAreaprop >= 10 Then
			Sc = -cabParameterList(cabParameterActive).partType(12).partTypeThickness + (cabArea.idLevelprop * 5) + 1
		End If
		' The caller's insets are discarded, so the cube always uses the area's full Y start and
		' top.
		distSide = 0
		distTop = 0
		' The rotation repeats every four levels, and the Int(x / 4) = x / 4 checks test
		' divisibility by 4. The cube's last size argument grows by Sb for every 4 levels. For
		' example, level 5 gives 50. That argument is an integer division: Int(level / 4) there
		' makes Mono 6.8's JIT abort on this method.
		If cabArea.idLevelprop = 0 Or Int(cabArea.idLevelprop / 4) = cabArea.idLevelprop / 4 Then

			' Level 6, for example, fails the checks for 6 and 5 and passes the check for 4, so it
			' takes the third branch.
			TelteDex2017.drawCubeTCArea((cabArea.posXprop + cabArea.widthprop + Sc), cabArea.posYprop + distSide, cabArea.posZprop + distTop + (cabArea.heightprop - distTop - distTop) - Sb / 2, Sb, 0, -PI / 2, 0, "cubeArea", cabArea.idCAprop, Sb * (cabArea.idLevelprop \ 4), 0)
		ElseIf cabArea.idLevelprop = 1 Or Int((cabArea.idLevelprop - 1) / 4) = (cabArea.idLevelprop - 1) / 4 Then

			TelteDex2017.drawCubeTCArea((cabArea.posXprop + cabArea.widthprop + Sc), cabArea.posYprop + distSide, cabArea.posZprop + distTop + (cabArea.heightprop - distTop - distTop) - Sb / 2, Sb, 0, -PI / 2, -PI / 2, "cubeArea", cabArea.idCAprop, Sb * (cabArea.idLevelprop \ 4), 0)
		ElseIf cabArea.idLevelprop = 2 Or Int((cabArea.idLevelprop - 2) / 4) = (cabArea.idLevelprop - 2) / 4 Then
			TelteDex2017.drawCubeTCArea((cabArea.posXprop + cabArea.widthprop + Sc), cabArea.posYprop + distSide, cabArea.posZprop + distTop + (cabArea.heightprop - distTop - distTop) - Sb / 2, Sb, PI, -PI / 2, 0, "cubeArea", cabArea.idCAprop, Sb * (cabArea.idLevelprop \ 4), 0)
		ElseIf cabArea.idLevelprop = 3 Or Int((cabArea.idLevelprop - 3) / 4) = (cabArea.idLevelprop - 3) / 4 Then

			TelteDex2017.drawCubeTCArea((cabArea.posXprop + cabArea.widthprop + Sc), cabArea.posYprop + distSide, cabArea.posZprop + distTop + (cabArea.heightprop - distTop - distTop) - Sb / 2, Sb, PI, PI / 2, 0, "cubeArea", cabArea.idCAprop, Sb * (cabArea.idLevelprop \ 4), 0)
		End If


	End Sub

End Module
