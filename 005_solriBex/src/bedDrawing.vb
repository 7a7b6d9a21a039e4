''' <summary>
''' Draws a bed-style cabinet and the start of a front with a trim and left door as 3D parts,
''' reading position, trims, plinth and gaps from the active entry of globalVars.cabParameterList
''' and overall size from globalVars.cabWidth, cabDepth and cabHeight. globalVars.cabParameterActive
''' must therefore point at the intended entry before either sub is called. drawBed derives frame,
''' rear wall, feet and filling boxes from those values and passes each to drawPart. It then adds
''' two dimension arrows and bounding cubes around the same footprint. drawTrennwand draws its front
''' parts only when the active entry's leftDeleted flag is set.
''' </summary>
Module bedDrawing
    Private widthMatress As Double

    ''' <summary>
    ''' The cabinet volume spans X from cabPosXprop to cabPosXprop + cabWidth, Y from cabPosYprop -
    ''' cabDepth to cabPosYprop, and Z upward from cabPosZprop, as the bounding cube call near the
    ''' end shows; every part below is placed inside that box.
    ''' </summary>
    Sub drawBed()
        Dim cabBed_Depth As Double = 20
        Dim cabBed_HolzDepth As Double = 20

        ' Plinth height and the value named ParapetHeight both come from cabPlinthHeight. The
        ' latter is used as the foot height, so the feet fill exactly the plinth zone under the
        ' frame.
        Dim cabBed_PlinthHeight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight
        Dim cabBed_ParapetHeight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight


        Dim cabBed_OffsetX As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight

        ' This is the inner span between the left and right trims. For example, cabWidth 1460 with
        ' 30 mm trims on each side gives 1400.
        Dim cabBed_OffsetWidth As Double = (globalVars.cabWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightHeight - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight)

        ' The frame height is the parapet height minus the plinth below and the top trim above.
        Dim cabBed_ParapetHeight2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop - cabBed_ParapetHeight - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight
        ' Each of the two fillings gets half the width left between the two 20 mm side boards.
        ' With a span of 1400 this gives (1400 - 40) / 2 = 680.
        Dim cabBed_WidthParapet As Double = (cabBed_OffsetWidth - cabBed_HolzDepth - cabBed_HolzDepth) / 2

        ' The front frame board sits from cabPosYprop - 40 to cabPosYprop - 20, directly in front
        ' of the 20 mm rear wall drawn below. The second XZ board sits at the far Y end, at
        ' cabPosYprop - cabDepth.
        drawPart(cabBed_OffsetX, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - cabBed_Depth - cabBed_HolzDepth,
         globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + cabBed_PlinthHeight, cabBed_OffsetWidth, cabBed_HolzDepth, cabBed_ParapetHeight2, 0, cabConstants.nameFrame, "XZ", 0, 0, 0, 0, 0, 0, 0, 0)
        drawPart(cabBed_OffsetX, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth,
         globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + cabBed_PlinthHeight, cabBed_OffsetWidth, cabBed_HolzDepth, cabBed_ParapetHeight2, 0, cabConstants.nameFrame, "XZ", 0, 0, 0, 0, 0, 0, 0, 0)

        ' The side boards start 20 past the far board and are cabDepth - 60 long, so they end
        ' exactly at the near board. For cabDepth 2000 they run from cabPosYprop - 1980 to
        ' cabPosYprop - 40.
        drawPart(cabBed_OffsetX, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth + cabBed_HolzDepth,
         globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + cabBed_PlinthHeight, cabBed_HolzDepth, (globalVars.cabDepth - cabBed_HolzDepth - cabBed_HolzDepth - cabBed_Depth), cabBed_ParapetHeight2, 0, cabConstants.nameFrame, "YZ", 0, 0, 0, 0, 0, 0, 0, 0)
        drawPart(cabBed_OffsetX + cabBed_OffsetWidth - cabBed_HolzDepth, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth + cabBed_HolzDepth,
         globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + cabBed_PlinthHeight, cabBed_HolzDepth, (globalVars.cabDepth - cabBed_HolzDepth - cabBed_HolzDepth - cabBed_Depth), cabBed_ParapetHeight2, 0, cabConstants.nameFrame, "YZ", 0, 0, 0, 0, 0, 0, 0, 0)

        ' The rear wall covers the full cabinet width and height without trim offsets, occupying
        ' the last 20 in Y. It is the only part here passed 9 instead of 0 in that argument
        ' position.
        drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - cabBed_Depth,
          globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop, globalVars.cabWidth, cabBed_Depth,
          globalVars.cabHeight, 0, cabConstants.nameRW, "XZ", 0, 0, 9, 0, 0, 0, 0, 0)

        ' Four 50 x 50 feet stand on cabPosZprop, inset 50 from each trimmed side in X. In Y they
        ' are inset 100 from the rear wall and 100 from the far end.
        drawPart(cabBed_OffsetX + 50, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - cabBed_Depth - 100,
         globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop, 50, 50, cabBed_ParapetHeight, 0, cabConstants.nameSockelfuss, "XZ", 0, 0, 0, 0, 0, 0, 0, 0)
        drawPart(cabBed_OffsetX + cabBed_OffsetWidth - 100, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - cabBed_Depth - 100,
         globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop, 50, 50, cabBed_ParapetHeight, 0, cabConstants.nameSockelfuss, "XZ", 0, 0, 0, 0, 0, 0, 0, 0)
        drawPart(cabBed_OffsetX + 50, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth + 100,
         globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop, 50, 50, cabBed_ParapetHeight, 0, cabConstants.nameSockelfuss, "XZ", 0, 0, 0, 0, 0, 0, 0, 0)
        drawPart(cabBed_OffsetX + cabBed_OffsetWidth - 100, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth + 100,
         globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop, 50, 50, cabBed_ParapetHeight, 0, cabConstants.nameSockelfuss, "XZ", 0, 0, 0, 0, 0, 0, 0, 0)

        ' The fillings start 50 above the plinth. They sit side by side between the side boards:
        ' the first begins at OffsetX + 20, and the second ends at OffsetX + 20 + 2 × 680 =
        ' OffsetX + 1380, the inner face of the right side board.
        drawPart(cabBed_OffsetX + cabBed_HolzDepth, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth + cabBed_HolzDepth,
         globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + cabBed_PlinthHeight + 50, cabBed_WidthParapet, (globalVars.cabDepth - cabBed_HolzDepth - cabBed_HolzDepth - cabBed_Depth), cabBed_ParapetHeight2, 0, cabConstants.nameFilling, "XY", 0, 0, 0, 0, 0, 0, 0, 0)

        drawPart(cabBed_OffsetX + cabBed_HolzDepth + cabBed_WidthParapet, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth + cabBed_HolzDepth,
         globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + cabBed_PlinthHeight + 50, cabBed_WidthParapet, (globalVars.cabDepth - cabBed_HolzDepth - cabBed_HolzDepth - cabBed_Depth), cabBed_ParapetHeight2, 0, cabConstants.nameFilling, "XY", 0, 0, 0, 0, 0, 0, 0, 0)


        ' The height arrow is anchored at the centre of the cabinet's top face and points along
        ' +Z. The width arrow below reuses the same sizes and is anchored at the right face at mid
        ' height, pointing along +X.
        Dim TelteDex_ArrowTCX_delX = Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop) + globalVars.cabWidth / 2
        Dim TelteDex_ArrowTCY_delY = Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop) + (-globalVars.cabDepth / 2)
        Dim TelteDex_ArrowTCZ_delZ = Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop) + globalVars.cabHeight
        Dim TelteDex_ArrowTCh1 As Double = 200
        Dim TelteDex_ArrowTCh2 As Double = 80
        Dim TelteDex_ArrowTCname = "ArrowCabHeight"
        Dim TelteDex_ArrowTCcontent = 70
        Dim TelteDex_ArrowVCContent = 50

        drawArrowTC(New devDept.Geometry.Point3D(TelteDex_ArrowTCX_delX, TelteDex_ArrowTCY_delY, TelteDex_ArrowTCZ_delZ), TelteDex_ArrowTCh1, TelteDex_ArrowTCh2, TelteDex_ArrowVCContent, TelteDex_ArrowTCcontent,
        New devDept.Geometry.Vector3D(0, 0, 1), TelteDex_ArrowTCname, 0)

        TelteDex_ArrowTCX_delX = Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop) + globalVars.cabWidth
        TelteDex_ArrowTCZ_delZ = Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop) + globalVars.cabHeight / 2
        TelteDex_ArrowTCY_delY = Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop) + (-globalVars.cabDepth / 2)
        TelteDex_ArrowTCname = "ArrowCabWidth"

        drawArrowTC(New devDept.Geometry.Point3D(TelteDex_ArrowTCX_delX, TelteDex_ArrowTCY_delY, TelteDex_ArrowTCZ_delZ), TelteDex_ArrowTCh1, TelteDex_ArrowTCh2, TelteDex_ArrowVCContent, TelteDex_ArrowTCcontent,
        New devDept.Geometry.Vector3D(1, 0, 0), TelteDex_ArrowTCname, 0)

        Dim offset As Double = 1

        ' The cube corners are the cabinet box grown by offset = 1 on every side. For example, X
        ' runs from cabPosXprop - 1 to cabPosXprop + cabWidth + 1.
        TelteDex2017.drawCubesTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop - offset, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth - offset, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop - offset,
                              globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabWidth + offset, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop + offset, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabHeight + offset)

        Dim height As Double = 150
        ' This is anchored at the cabinet's lower-left corner on the far Y side, cabPosYprop -
        ' cabDepth, the same corner the bounding cube starts from.
        TelteDex2017.drawCubeTCCabinet(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop, height, 0, 0, 0, "cubeCabinet", -10)

    End Sub

    ''' <summary>
    ''' The left edge of the front starts at cabPosXprop. Door width (800) and the gap beside it (5)
    ''' are fixed here and are not read from the parameter set.
    ''' </summary>
    Sub drawTrennwand()
        Dim cabPosLeft As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop
        Dim cabWidth = globalVars.cabWidth
        Dim cabeight = globalVars.cabHeight

        Dim cabTrimLeft As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight
        Dim cabPlinth As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight
        Dim cabPlinth1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight
        Dim bodyHeight As Double = globalVars.cabHeight - cabPlinth

        Dim cabGapDoor As Double = 5
        Dim cabDoorWidth As Double = 800

        Dim cabGapL As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
        Dim cabGapR As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop
        Dim cabGapM As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop

        Dim cabParaNoV As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop

        Dim start As Integer = 0
        ' Only when the left side is flagged deleted are two parts drawn. The first is a front
        ' trim of width cabTrimLeftHeight, with thickness from partType(44). The second is an
        ' 800-wide left door 5 further right, with thickness from partType(12). Both fill the body
        ' height above the plinth.
        If (globalVars.cabParameterList(globalVars.cabParameterActive).leftDeleted = True) Then

            drawPart(cabPosLeft, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + cabPlinth, cabTrimLeft, globalVars.cabParameterList(globalVars.cabParameterActive).partType(44).partTypeThicknessGes,
               bodyHeight, 0, cabConstants.nameFrontBlende, "XZ", 0, 0, 0, 0, 0, 0, 0, 0)
            drawPart(cabPosLeft + cabTrimLeft + cabGapDoor, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + cabPlinth, cabDoorWidth, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThicknessGes,
              bodyHeight, 0, cabConstants.nameDoorLeft, "XZ", 0, 0, 0, 0, 0, 0, 0, 0)

        End If
        ' start is computed whether or not the door was drawn, as the X offset just past the door
        ' and its second gap. With trim 30 this gives 30 + 5 + 800 + 5 = 840. Because start is an
        ' Integer, a fractional trim is rounded on assignment.
        start = cabTrimLeft + cabGapDoor + cabDoorWidth + cabGapDoor


        Dim cabTrimHeight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight

        For i = 0 To cabParaNoV

        Next

    End Sub


End Module
