' Builds one extruded profile mesh, places it along one of twelve direction codes held in
' directionF, and records two drillings for it on the parts in cabPartList. A fixed closed outline
' in the XZ plane becomes a Region. Each branch rotates and shifts the Region about the origin,
' picks the bottom, top, right or left part under each hole, and appends a Drilling near each end.
' The Region is then moved to (posXF, posYF, posZF), extruded and added to TelteDex2017.Model1,
' and clipped top profiles along X are rescaled. Finally a cut-list label built from the final
' length is written to the part, and drawPart gets the mesh's bounding box. Shared state is read
' and written throughout: cabParameterList at cabParameterActive, nameBoxTyp, nameBoxClip,
' startBox and openFront.
Imports System.Timers
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports ccUSB
Imports devDept.Graphics
Partial Module boxDrawing
    ''' <summary>
    ''' draw front profile
    ''' </summary>
    ''' <param name="lengthF">length front</param>
    Sub drawFProfile15(ByVal posXF As Double, ByVal posYF As Double, ByVal posZF As Double,
                       ByVal lengthF As Double, ByVal directionF As Vector3D, ByVal nameProfileBox As String)
        ' Outline segments in drawing order. Each Line starts where the previous one ends and the
        ' last returns to the origin, so the CompositeCurve built from them is a single closed
        ' loop for the Region.
        Dim frontProfileCont As List(Of ICurve) = New List(Of ICurve)
        ' Smooth mesh nature, kept as an Integer and passed to ExtrudeAsMesh.
        Dim naturetypeBox As Integer = Mesh.natureType.Smooth
        'draw profile
        Dim sketchFProfile As Entities.CompositeCurve
        Dim regFProfile As Region
        Dim meshProfile As Entities.Mesh
        Dim yAdd As Double  'holes boxes position on y pos
        Dim zAdd As Double  'holes boxes position on z pos
        ' Start X of the Z-branch drillings: posXF minus the first right part's X length, or plus
        ' the first left part's X length.
        Dim xAdd As Double
        'add special parts
        Dim bDiam As Double = 15.8
        ' Passed as the depth argument of every Drilling.
        Dim depth As Double = 3.0
        ' Height of the first Z-branch hole: first set locally for the region shift, then raised
        ' by posZF for the drilling coordinates.
        Dim zpos As Double
        ' Subtracted before rounding in startB, which keeps the profile at least 90 shorter than
        ' lengthF.
        Dim xCutBoxHinge As Double = 90.0
        ' Used only in the FastClip/Z-Clip rescale. The 160 cut in the X±2 branches is a separate
        ' literal, so changing this value does not change that cut.
        Dim xCutBoxInax As Double = 160.0
        'Front Profile
        frontProfileCont.Add(New Line(0, 0, 0, 30, 0, 0))
        ' The path runs along z=0 to x=30, up 0.1 and back to x=15, then up the x=15..16 web to
        ' z=17. It goes out to a slanted lip reaching x=38.9 at z=17..18, back along z=16 and down
        ' the web to z=1.1, and out to x=31. It then drops to z=-1, runs across to x=-1, climbs
        ' the x=-1..0 wall to 15.3 with a slanted tip at x=-2, z=23.3, and returns down to the
        ' origin.
        frontProfileCont.Add(New Line(30, 0, 0, 30, 0, 0.1))
        frontProfileCont.Add(New Line(30, 0, 0.1, 15, 0, 0.1))
        frontProfileCont.Add(New Line(15, 0, 0.1, 15, 0, 17))
        frontProfileCont.Add(New Line(15, 0, 17, 30.9, 0, 17))
        frontProfileCont.Add(New Line(30.9, 0, 17, 38.9, 0, 18))
        frontProfileCont.Add(New Line(38.9, 0, 18, 38.9, 0, 17))
        frontProfileCont.Add(New Line(38.9, 0, 17, 30.9, 0, 16))
        frontProfileCont.Add(New Line(30.9, 0, 16, 16, 0, 16))
        frontProfileCont.Add(New Line(16, 0, 16, 16, 0, 1.1))
        frontProfileCont.Add(New Line(16, 0, 1.1, 31, 0, 1.1))
        frontProfileCont.Add(New Line(31, 0, 1.1, 31, 0, -1))
        frontProfileCont.Add(New Line(31, 0, -1, -1, 0, -1))
        frontProfileCont.Add(New Line(-1, 0, -1, -1, 0, 15.3))
        frontProfileCont.Add(New Line(-1, 0, 15.3, -2, 0, 23.3))
        frontProfileCont.Add(New Line(-2, 0, 23.3, -1, 0, 23.3))
        frontProfileCont.Add(New Line(-1, 0, 23.3, 0, 0, 15.3))
        frontProfileCont.Add(New Line(0, 0, 15.3, 0, 0, 0))
        ' Profile length is lengthF minus 85, floored to whole hundreds, minus 5, so it has the
        ' form n·100−5 and lies in (lengthF−190, lengthF−90]. For lengthF 600: Int(515/100)=5,
        ' giving 500−5=495. Int floors, so a lengthF below 85 gives a negative value such as −105.
        Dim startB As Double = Int((lengthF - xCutBoxHinge + 5) / 100) * 100 - 5
        ' Longer variant used by the Z branches, in (lengthF−100, lengthF]. Both 600 and 595 give
        ' 595.
        Dim endB As Double = Int((lengthF + 5) / 100) * 100 - 5
        ' Slack between lengthF and the profile, from 90 to under 190. Half of it is left at each
        ' end, so a 495 profile in 600 starts 52.5 in.
        Dim startI As Double = lengthF - startB
        ' Slack for endB, from 0 to under 100; 600 gives 5.
        Dim endI As Double = lengthF - endB
        ' Owner text stored with every Drilling.
        Dim owner As String = "Box"
        ' Index into cabPartList of the part that receives the current drilling. After the
        ' branches it holds the second hole's part, which also gets the cut-list label.
        Dim idPart As Integer = 0
        ' First hole's part, set only in the X±2 branches for the clip rescale.
        Dim idPartFirst As Integer = 0
        ' Slot in partListArray for the label. It stays 0 when no branch runs, and then no label
        ' is written.
        Dim idPartList As Integer = 0
        ' Distance of each hole from its end of the profile, measured along the profile.
        Dim FeedmTool2 As Double = 6.3

        ' Length of each drilling: the second point of every Drilling lies this far from the first
        ' along the drill axis.
        Dim negXF As Double = 3

        'special parts
        Dim psx As Double
        ' The Region is built once before the branch, so every branch transforms the same outline.
        sketchFProfile = New Entities.CompositeCurve(frontProfileCont)
        regFProfile = New Region(sketchFProfile)
        ' Zero-padded text of the final startB, used in the label.
        Dim eqDim As String
        ' Extra height for zpos in the Z branches: 1 for SMART and ECO, 1.5 for PREMIUM. Any other
        ' box type leaves psx at 0.
        If nameBoxTyp = "SMART" Or nameBoxTyp = "ECO" Then
            psx = 1
        ElseIf nameBoxTyp = "PREMIUM" Then
            psx = 1.5
        End If

        ' Branches are tested in order and the first match wins, so a vector with several matching
        ' components uses the first one listed. VB's And evaluates both sides, so cabAreaList(0)
        ' is read even when the component test fails. A direction whose part list is empty falls
        ' through to later tests. If nothing matches, the outline keeps its original orientation,
        ' no drilling is added and no label is written.
        If directionF.X = 1 And cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 0 Then
            'X+
            'rotate
            regFProfile.Rotate(Math.PI / 2 * (-1), Vector3D.AxisZ)
            ' Each turn acts on the result of the previous one about the origin, so reordering the
            ' three changes the pose.
            regFProfile.Rotate(Math.PI / 2 * (-1), Vector3D.AxisX)
            regFProfile.Rotate(Math.PI * (-1), Vector3D.AxisZ)
            ' Shifts by startB as well as startI/2. The X− branch uses mirrored turns and omits
            ' the startB shift.
            regFProfile.Translate(New Vector3D(startB, 0, 0))
            regFProfile.Translate(New Vector3D(startI / 2, 0, 0))
            'id Part
            idPart = cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop(0)
            ' idPart defaults to the first bottom part. With more than one, every bottom part
            ' whose X and Y range contains (posXF+startI/2, posYF) replaces it, so the last match
            ' in list order wins and no match keeps the default.
            If cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop
                    ' Bounds are inclusive, so a point on a shared edge matches both parts and the
                    ' later one is kept.
                    If cabParameterList(cabParameterActive).cabPartList(id).posXprop <= (posXF + startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posXprop + cabParameterList(cabParameterActive).cabPartList(id).lengthXprop >= (posXF + startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posYprop <= posYF And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= posYF Then
                        idPart = id
                    End If
                Next
            End If
            ' Bottom drillings start at the chosen part's posZprop and run up by negXF. This zAdd
            ' is reused for the second hole even if that hole lands on another part.
            zAdd = cabParameterList(cabParameterActive).cabPartList(idPart).posZprop
            ' First hole, 6.3 inside the profile start and bDiam toward −Y. For lengthF 600 at
            ' posXF 0 it sits at X 52.5+6.3 = 58.8.
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(posXF + startI / 2 + FeedmTool2, posYF - bDiam, zAdd, posXF + startI / 2 + FeedmTool2, posYF - bDiam, zAdd + negXF, depth, negXF, owner, 1001))
            ' The second search starts from the part found for the first hole, so when no part
            ' contains the second point, both holes go to that part.
            If cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop
                    If cabParameterList(cabParameterActive).cabPartList(id).posXprop <= (posXF + lengthF - startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posXprop + cabParameterList(cabParameterActive).cabPartList(id).lengthXprop >= (posXF + lengthF - startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posYprop <= posYF And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= posYF Then
                        idPart = id
                    End If
                Next
            End If
            ' Mirrors the first hole from the far end. For lengthF 600 at posXF 0: X =
            ' 600−52.5−6.3 = 541.2.
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(posXF + lengthF - startI / 2 - FeedmTool2, posYF - bDiam, zAdd, posXF + lengthF - startI / 2 - FeedmTool2, posYF - bDiam, zAdd + negXF, depth, negXF, owner, 1001))
            ' Slot 8, shared with the X=2 and Z=±1 branches.
            idPartList = 8
        ElseIf directionF.X = -1 And cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 0 Then
            'X-

            'rotate
            regFProfile.Rotate(Math.PI / 2, Vector3D.AxisZ)
            regFProfile.Rotate(Math.PI / 2, Vector3D.AxisX)
            regFProfile.Rotate(Math.PI * (-1), Vector3D.AxisZ)

            ' Only startI/2 here, unlike the startB plus startI/2 of X+.
            regFProfile.Translate(New Vector3D(startI / 2, 0, 0))

            'id Part
            idPart = cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop(0)
            If cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop
                    If cabParameterList(cabParameterActive).cabPartList(id).posXprop <= (posXF + startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posXprop + cabParameterList(cabParameterActive).cabPartList(id).lengthXprop >= (posXF + startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posYprop <= posYF And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= posYF Then
                        idPart = id
                    End If
                Next
            End If
            zAdd = cabParameterList(cabParameterActive).cabPartList(idPart).posZprop
            ' Same X positions as X+, but offset +bDiam in Y.
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(posXF + startI / 2 + FeedmTool2, posYF + bDiam, zAdd, posXF + startI / 2 + FeedmTool2, posYF + bDiam, zAdd + negXF, depth, negXF, owner, 1001))
            If cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop
                    If cabParameterList(cabParameterActive).cabPartList(id).posXprop <= (posXF + lengthF - startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posXprop + cabParameterList(cabParameterActive).cabPartList(id).lengthXprop >= (posXF + lengthF - startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posYprop <= posYF And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= posYF Then
                        idPart = id
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(posXF + lengthF - startI / 2 - FeedmTool2, posYF + bDiam, zAdd, posXF + lengthF - startI / 2 - FeedmTool2, posYF + bDiam, zAdd + negXF, depth, negXF, owner, 1001))
            ' Slot 14, shared with the X=−2 and Z=±2 branches.
            idPartList = 14

        ElseIf directionF.X = 2 And cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 0 Then
            'X+

            'rotate
            regFProfile.Rotate(Math.PI / 2, Vector3D.AxisZ)
            ' The half-turn about Y reverses the outline's Z compared with the bottom branches
            ' before the X placement.
            regFProfile.Rotate(Math.PI, Vector3D.AxisY)
            regFProfile.Rotate(Math.PI, Vector3D.AxisZ)
            regFProfile.Rotate(Math.PI / 2, Vector3D.AxisX)
            regFProfile.Rotate(Math.PI, Vector3D.AxisZ)

            regFProfile.Translate(New Vector3D(0, 0, 0))
            regFProfile.Translate(New Vector3D(startI / 2, 0, 0))
            ' FastClip and Z-Clip shorten top profiles: the length drops by 160, the Region moves
            ' 80 further along +X so the profile stays centred in lengthF, and FeedmTool2 grows by
            ' 80 so the holes stay 6.3 inside the new ends. For lengthF 600, 495 becomes 335,
            ' running from 132.5 to 467.5.
            If nameBoxClip = "FastClip" Or nameBoxClip = "Z-Clip" Then
                startB -= 160
                regFProfile.Translate(New Vector3D(160 / 2, 0, 0))
                FeedmTool2 += 160 / 2
            End If
            'id Part
            idPart = cabParameterList(cabParameterActive).cabAreaList(0).idTopprop(0)
            ' Same part search as the bottom branches, run over the top parts.
            If cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idTopprop
                    If cabParameterList(cabParameterActive).cabPartList(id).posXprop <= (posXF + startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posXprop + cabParameterList(cabParameterActive).cabPartList(id).lengthXprop >= (posXF + startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posYprop <= posYF And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= posYF Then
                        idPart = id
                    End If
                Next
            End If
            ' Top drillings start at the chosen part's posZprop plus the Z length of the first top
            ' part, not of the chosen one, and run down by negXF. The value is reused for the
            ' second hole.
            Dim zTop As Double = cabParameterList(cabParameterActive).cabPartList(idPart).posZprop + cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idTopprop(0)).lengthZprop
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(posXF + startI / 2 + FeedmTool2, posYF - bDiam, zTop, posXF + startI / 2 + FeedmTool2, posYF - bDiam, zTop - negXF, depth, negXF, owner, 1000))
            ' Keeps the first hole's part before idPart is replaced, so the clip rescale can find
            ' that hole again.
            idPartFirst = idPart
            If cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idTopprop
                    If cabParameterList(cabParameterActive).cabPartList(id).posXprop <= (posXF + lengthF - startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posXprop + cabParameterList(cabParameterActive).cabPartList(id).lengthXprop >= (posXF + lengthF - startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posYprop <= posYF And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= posYF Then
                        idPart = id
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(posXF + lengthF - startI / 2 - FeedmTool2, posYF - bDiam, zTop, posXF + lengthF - startI / 2 - FeedmTool2, posYF - bDiam, zTop - negXF, depth, negXF, owner, 1000))
            idPartList = 8
        ElseIf directionF.X = -2 And cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 0 Then
            'X-

            'rotate
            regFProfile.Rotate(Math.PI / 2 * (-1), Vector3D.AxisZ)
            regFProfile.Rotate(Math.PI, Vector3D.AxisY)
            regFProfile.Rotate(Math.PI, Vector3D.AxisZ)
            regFProfile.Rotate(Math.PI / 2 * (-1), Vector3D.AxisX)
            regFProfile.Rotate(Math.PI, Vector3D.AxisZ)

            ' This shift uses startB before the 160 cut below. With the −80 that follows, the
            ' total shift for lengthF 600 is 495+52.5−80 = 467.5, the far end of the X=2 span.
            regFProfile.Translate(New Vector3D(startB, 0, 0))
            regFProfile.Translate(New Vector3D(startI / 2, 0, 0))
            If nameBoxClip = "FastClip" Or nameBoxClip = "Z-Clip" Then
                startB -= 160
                ' Shifts 80 toward −X, the mirror of the +80 in X=2.
                regFProfile.Translate(New Vector3D(-160 / 2, 0, 0))
                FeedmTool2 += 160 / 2
            End If

            'id Part
            idPart = cabParameterList(cabParameterActive).cabAreaList(0).idTopprop(0)
            If cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idTopprop
                    If cabParameterList(cabParameterActive).cabPartList(id).posXprop <= (posXF + startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posXprop + cabParameterList(cabParameterActive).cabPartList(id).lengthXprop >= (posXF + startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posYprop <= posYF And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= posYF Then
                        idPart = id
                    End If
                Next
            End If
            ' Again uses the first top part's Z length, as in X=2.
            Dim zTop As Double = cabParameterList(cabParameterActive).cabPartList(idPart).posZprop + cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idTopprop(0)).lengthZprop
            ' Offset +bDiam in Y, the mirror of X=2.
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(posXF + startI / 2 + FeedmTool2, posYF + bDiam, zTop, posXF + startI / 2 + FeedmTool2, posYF + bDiam, zTop - negXF, depth, negXF, owner, 1000))
            idPartFirst = idPart
            If cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idTopprop
                    If cabParameterList(cabParameterActive).cabPartList(id).posXprop <= (posXF + lengthF - startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posXprop + cabParameterList(cabParameterActive).cabPartList(id).lengthXprop >= (posXF + lengthF - startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posYprop <= posYF And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= posYF Then
                        idPart = id
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(posXF + lengthF - startI / 2 - FeedmTool2, posYF + bDiam, zTop, posXF + lengthF - startI / 2 - FeedmTool2, posYF + bDiam, zTop - negXF, depth, negXF, owner, 1000))
            idPartList = 14
        ElseIf directionF.Y = 1 And cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 0 Then
            'Y+

            'rotate
            regFProfile.Rotate(Math.PI, Vector3D.AxisX)
            ' These turns lay the outline along Y. The shifts below are negative, so the profile
            ' and its holes run from posYF toward −Y.
            regFProfile.Rotate(Math.PI / 2, Vector3D.AxisY)
            regFProfile.Rotate(Math.PI, Vector3D.AxisZ)

            ' Puts the Region at −startB−startI/2 from posYF. The Y− branch uses only −startI/2.
            regFProfile.Translate(New Vector3D(0, -startB, 0))
            regFProfile.Translate(New Vector3D(0, -startI / 2, 0))
            'id Part
            idPart = cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop(0)
            If cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop
                    ' The search point for Y branches is posXF on X and posYF−startI/2 on Y.
                    If cabParameterList(cabParameterActive).cabPartList(id).posXprop <= (posXF) And cabParameterList(cabParameterActive).cabPartList(id).posXprop + cabParameterList(cabParameterActive).cabPartList(id).lengthXprop >= (posXF) And cabParameterList(cabParameterActive).cabPartList(id).posYprop <= (posYF - startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= (posYF - startI / 2) Then
                        idPart = id
                    End If
                Next
            End If
            zAdd = cabParameterList(cabParameterActive).cabPartList(idPart).posZprop
            ' First hole, 6.3 past the profile start toward −Y and bDiam toward +X. For lengthF
            ' 600 it is at posYF−58.8.
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(posXF + bDiam, posYF - startI / 2 - FeedmTool2, zAdd, posXF + bDiam, posYF - startI / 2 - FeedmTool2, zAdd + negXF, depth, negXF, owner, 1001))
            If cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop
                    ' The second point is lengthF−startI/2 along −Y from posYF, and the search
                    ' starts from the first hole's part.
                    If cabParameterList(cabParameterActive).cabPartList(id).posXprop <= (posXF) And cabParameterList(cabParameterActive).cabPartList(id).posXprop + cabParameterList(cabParameterActive).cabPartList(id).lengthXprop >= (posXF) And cabParameterList(cabParameterActive).cabPartList(id).posYprop <= (posYF - lengthF + startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= (posYF - lengthF + startI / 2) Then
                        idPart = id
                    End If
                Next
            End If
            ' For lengthF 600: posYF−600+52.5+6.3 = posYF−541.2.
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(posXF + bDiam, posYF - lengthF + startI / 2 + FeedmTool2, zAdd, posXF + bDiam, posYF - lengthF + startI / 2 + FeedmTool2, zAdd + negXF, depth, negXF, owner, 1001))
            ' Slot 17, shared with Y=2.
            idPartList = 17
        ElseIf directionF.Y = -1 And cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 0 Then
            'Y-

            'rotate
            regFProfile.Rotate(Math.PI, Vector3D.AxisX)
            ' Two turns and no −startB shift, mirroring the Y=1 placement.
            regFProfile.Rotate(Math.PI / 2, Vector3D.AxisY)

            regFProfile.Translate(New Vector3D(0, 0, 0))
            regFProfile.Translate(New Vector3D(0, -startI / 2, 0))
            'id Part
            idPart = cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop(0)
            If cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop
                    If cabParameterList(cabParameterActive).cabPartList(id).posXprop <= (posXF) And cabParameterList(cabParameterActive).cabPartList(id).posXprop + cabParameterList(cabParameterActive).cabPartList(id).lengthXprop >= (posXF) And cabParameterList(cabParameterActive).cabPartList(id).posYprop <= (posYF - startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= (posYF - startI / 2) Then
                        idPart = id
                    End If
                Next
            End If
            zAdd = cabParameterList(cabParameterActive).cabPartList(idPart).posZprop
            ' Offset −bDiam on X, the mirror of Y=1.
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(posXF - bDiam, posYF - startI / 2 - FeedmTool2, zAdd, posXF - bDiam, posYF - startI / 2 - FeedmTool2, zAdd + negXF, depth, negXF, owner, 1001))
            If cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop
                    If cabParameterList(cabParameterActive).cabPartList(id).posXprop <= (posXF) And cabParameterList(cabParameterActive).cabPartList(id).posXprop + cabParameterList(cabParameterActive).cabPartList(id).lengthXprop >= (posXF) And cabParameterList(cabParameterActive).cabPartList(id).posYprop <= (posYF - lengthF + startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= (posYF - lengthF + startI / 2) Then
                        idPart = id
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(posXF - bDiam, posYF - lengthF + startI / 2 + FeedmTool2, zAdd, posXF - bDiam, posYF - lengthF + startI / 2 + FeedmTool2, zAdd + negXF, depth, negXF, owner, 1001))
            ' Slot 11, shared with Y=−2.
            idPartList = 11
        ElseIf directionF.Y = 2 And cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 0 Then
            'Y+

            'rotate
            regFProfile.Rotate(Math.PI / 2 * (-1), Vector3D.AxisY)
            ' Top profile along Y. The 160 clip cut applies only to X±2, not here.
            regFProfile.Rotate(Math.PI * (-1), Vector3D.AxisZ)

            regFProfile.Translate(New Vector3D(0, -startI / 2, 0))

            'id Part
            idPart = cabParameterList(cabParameterActive).cabAreaList(0).idTopprop(0)
            If cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idTopprop
                    If cabParameterList(cabParameterActive).cabPartList(id).posXprop <= (posXF) And cabParameterList(cabParameterActive).cabPartList(id).posXprop + cabParameterList(cabParameterActive).cabPartList(id).lengthXprop >= (posXF) And cabParameterList(cabParameterActive).cabPartList(id).posYprop <= (posYF - startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= (posYF - startI / 2) Then
                        idPart = id
                    End If
                Next
            End If
            ' Chosen part's posZprop plus the first top part's Z length.
            Dim zTop As Double = cabParameterList(cabParameterActive).cabPartList(idPart).posZprop + cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idTopprop(0)).lengthZprop
            ' Top hole runs from zTop down by negXF.
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(posXF + bDiam, posYF - startI / 2 - FeedmTool2, zTop, posXF + bDiam, posYF - startI / 2 - FeedmTool2, zTop - negXF, depth, negXF, owner, 1000))
            If cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idTopprop
                    If cabParameterList(cabParameterActive).cabPartList(id).posXprop <= (posXF) And cabParameterList(cabParameterActive).cabPartList(id).posXprop + cabParameterList(cabParameterActive).cabPartList(id).lengthXprop >= (posXF) And cabParameterList(cabParameterActive).cabPartList(id).posYprop <= (posYF - lengthF + startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= (posYF - lengthF + startI / 2) Then
                        idPart = id
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(posXF + bDiam, posYF - lengthF + startI / 2 + FeedmTool2, zTop, posXF + bDiam, posYF - lengthF + startI / 2 + FeedmTool2, zTop - negXF, depth, negXF, owner, 1000))
            idPartList = 17

        ElseIf directionF.Y = -2 And cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 0 Then
            'Y-

            'rotate
            regFProfile.Rotate(Math.PI, Vector3D.AxisZ)
            ' Mirror of Y=2: an extra −startB shift and a −bDiam offset on X.
            regFProfile.Rotate(Math.PI / 2, Vector3D.AxisY)
            regFProfile.Rotate(Math.PI * (-1), Vector3D.AxisZ)

            regFProfile.Translate(New Vector3D(0, -startB, 0))
            regFProfile.Translate(New Vector3D(0, -startI / 2, 0))

            'id Part
            idPart = cabParameterList(cabParameterActive).cabAreaList(0).idTopprop(0)
            If cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idTopprop
                    If cabParameterList(cabParameterActive).cabPartList(id).posXprop <= (posXF) And cabParameterList(cabParameterActive).cabPartList(id).posXprop + cabParameterList(cabParameterActive).cabPartList(id).lengthXprop >= (posXF) And cabParameterList(cabParameterActive).cabPartList(id).posYprop <= (posYF - startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= (posYF - startI / 2) Then
                        idPart = id
                    End If
                Next
            End If
            Dim zTop As Double = cabParameterList(cabParameterActive).cabPartList(idPart).posZprop + cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idTopprop(0)).lengthZprop
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(posXF - bDiam, posYF - startI / 2 - FeedmTool2, zTop, posXF - bDiam, posYF - startI / 2 - FeedmTool2, zTop - negXF, depth, negXF, owner, 1000))
            If cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idTopprop
                    If cabParameterList(cabParameterActive).cabPartList(id).posXprop <= (posXF) And cabParameterList(cabParameterActive).cabPartList(id).posXprop + cabParameterList(cabParameterActive).cabPartList(id).lengthXprop >= (posXF) And cabParameterList(cabParameterActive).cabPartList(id).posYprop <= (posYF - lengthF + startI / 2) And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= (posYF - lengthF + startI / 2) Then
                        idPart = id
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(posXF - bDiam, posYF - lengthF + startI / 2 + FeedmTool2, zTop, posXF - bDiam, posYF - lengthF + startI / 2 + FeedmTool2, zTop - negXF, depth, negXF, owner, 1000))
            idPartList = 11
        ElseIf directionF.Z = 1 And cabParameterList(cabParameterActive).cabAreaList(0).idRightprop.Count > 0 Then
            'Z+
            startI = endI
            ' Z branches switch to the endB/endI pair. For lengthF 600 the profile is 595 with 2.5
            ' slack at each end.
            startB = endB
            'rotate
            regFProfile.Rotate(Math.PI / 2, Vector3D.AxisX)
            regFProfile.Rotate(Math.PI / 2 * (-1), Vector3D.AxisZ)
            ' Local height of the profile start: psx plus the first bottom part's Z length plus
            ' half the slack. It reads idBottomprop(0) though this branch checks only idRightprop,
            ' so the bottom list must be non-empty too. For SMART with a 16-thick bottom part and
            ' lengthF 600: 1+16+2.5 = 19.5.
            zpos = psx + cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop(0)).lengthZprop + startI / 2
            ' Only the local zpos moves the Region. posZF comes with the common translation, so
            ' zpos is raised by posZF only for the drilling coordinates.
            regFProfile.Translate(New Vector3D(0, 0, zpos))
            zpos += posZF
            ' From here lengthF holds the profile length, so the second hole is measured from zpos
            ' by endB: zpos+595−6.3 for lengthF 600.
            lengthF = startB
            'id Part
            idPart = cabParameterList(cabParameterActive).cabAreaList(0).idRightprop(0)
            ' Upper Y edge of the first right part; the holes sit bDiam below it.
            yAdd = cabParameterList(cabParameterActive).cabPartList(idPart).posYprop + cabParameterList(cabParameterActive).cabPartList(idPart).lengthYprop
            ' Drillings start at posXF minus the first right part's X length and run +X by negXF.
            xAdd = posXF - cabParameterList(cabParameterActive).cabPartList(idPart).lengthXprop
            If cabParameterList(cabParameterActive).cabAreaList(0).idRightprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idRightprop
                    ' The right-part search tests Y and Z ranges against (yAdd, zpos). yAdd itself
                    ' stays taken from the first right part.
                    If cabParameterList(cabParameterActive).cabPartList(id).posYprop <= (yAdd) And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= (yAdd) And cabParameterList(cabParameterActive).cabPartList(id).posZprop <= (zpos) And cabParameterList(cabParameterActive).cabPartList(id).posZprop + cabParameterList(cabParameterActive).cabPartList(id).lengthZprop >= (zpos) Then
                        idPart = id
                    End If
                Next
            End If
            ' Holes in the Z branches run along X, here at height zpos+6.3.
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(xAdd, yAdd - bDiam, zpos + FeedmTool2, xAdd + negXF, yAdd - bDiam, zpos + FeedmTool2, depth, negXF, owner, 1001))
            If cabParameterList(cabParameterActive).cabAreaList(0).idRightprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idRightprop
                    ' The second point is zpos+lengthF, the far end of the profile.
                    If cabParameterList(cabParameterActive).cabPartList(id).posYprop <= (yAdd) And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= (yAdd) And cabParameterList(cabParameterActive).cabPartList(id).posZprop <= (zpos + lengthF) And cabParameterList(cabParameterActive).cabPartList(id).posZprop + cabParameterList(cabParameterActive).cabPartList(id).lengthZprop >= (zpos + lengthF) Then
                        idPart = id
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(xAdd, yAdd - bDiam, zpos + lengthF - FeedmTool2, xAdd + negXF, yAdd - bDiam, zpos + lengthF - FeedmTool2, depth, negXF, owner, 1001))
            idPartList = 8
        ElseIf directionF.Z = -1 And cabParameterList(cabParameterActive).cabAreaList(0).idRightprop.Count > 0 Then
            'Z-
            startI = endI
            startB = endB
            'rotate
            regFProfile.Rotate(Math.PI / 2 * (-1), Vector3D.AxisX)
            regFProfile.Rotate(Math.PI / 2, Vector3D.AxisZ)
            ' Mirror of Z=1: an extra startB shift, and yAdd taken from the lower Y edge with
            ' holes bDiam above it.
            regFProfile.Translate(New Vector3D(0, 0, startB))

            zpos = psx + cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop(0)).lengthZprop + startI / 2
            regFProfile.Translate(New Vector3D(0, 0, zpos))
            zpos += posZF
            lengthF = startB
            'id Part
            idPart = cabParameterList(cabParameterActive).cabAreaList(0).idRightprop(0)
            yAdd = cabParameterList(cabParameterActive).cabPartList(idPart).posYprop
            xAdd = posXF - cabParameterList(cabParameterActive).cabPartList(idPart).lengthXprop
            If cabParameterList(cabParameterActive).cabAreaList(0).idRightprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idRightprop
                    If cabParameterList(cabParameterActive).cabPartList(id).posYprop <= (yAdd) And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= (yAdd) And cabParameterList(cabParameterActive).cabPartList(id).posZprop <= (zpos) And cabParameterList(cabParameterActive).cabPartList(id).posZprop + cabParameterList(cabParameterActive).cabPartList(id).lengthZprop >= (zpos) Then
                        idPart = id
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(xAdd, yAdd + bDiam, zpos + FeedmTool2, xAdd + negXF, yAdd + bDiam, zpos + FeedmTool2, depth, negXF, owner, 1001))
            If cabParameterList(cabParameterActive).cabAreaList(0).idRightprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idRightprop
                    If cabParameterList(cabParameterActive).cabPartList(id).posYprop <= (yAdd) And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= (yAdd) And cabParameterList(cabParameterActive).cabPartList(id).posZprop <= (zpos + lengthF) And cabParameterList(cabParameterActive).cabPartList(id).posZprop + cabParameterList(cabParameterActive).cabPartList(id).lengthZprop >= (zpos + lengthF) Then
                        idPart = id
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(xAdd, yAdd + bDiam, zpos + lengthF - FeedmTool2, xAdd + negXF, yAdd + bDiam, zpos + lengthF - FeedmTool2, depth, negXF, owner, 1001))
            idPartList = 8
        ElseIf directionF.Z = 2 And cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop.Count > 0 Then
            'Z+
            startI = endI
            startB = endB
            'rotate
            regFProfile.Rotate(Math.PI / 2 * (-1), Vector3D.AxisX)
            regFProfile.Rotate(Math.PI / 2 * (-1), Vector3D.AxisZ)
            ' Left parts, with the startB shift as in Z=−1.
            regFProfile.Translate(New Vector3D(0, 0, startB))
            zpos = psx + cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop(0)).lengthZprop + startI / 2
            regFProfile.Translate(New Vector3D(0, 0, zpos))
            zpos += posZF
            lengthF = startB
            'id Part
            idPart = cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop(0)
            yAdd = cabParameterList(cabParameterActive).cabPartList(idPart).posYprop + cabParameterList(cabParameterActive).cabPartList(idPart).lengthYprop
            ' For left parts the drillings start at posXF plus the first left part's X length.
            xAdd = posXF + cabParameterList(cabParameterActive).cabPartList(idPart).lengthXprop
            If cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop
                    If cabParameterList(cabParameterActive).cabPartList(id).posYprop <= (yAdd) And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= (yAdd) And cabParameterList(cabParameterActive).cabPartList(id).posZprop <= (zpos) And cabParameterList(cabParameterActive).cabPartList(id).posZprop + cabParameterList(cabParameterActive).cabPartList(id).lengthZprop >= (zpos) Then
                        idPart = id
                    End If
                Next
            End If
            ' Runs toward −X by negXF, the reverse of the right-part holes.
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(xAdd, yAdd - bDiam, zpos + FeedmTool2, xAdd - negXF, yAdd - bDiam, zpos + FeedmTool2, depth, negXF, owner, 1000))
            If cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop
                    If cabParameterList(cabParameterActive).cabPartList(id).posYprop <= (yAdd) And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= (yAdd) And cabParameterList(cabParameterActive).cabPartList(id).posZprop <= (zpos + lengthF) And cabParameterList(cabParameterActive).cabPartList(id).posZprop + cabParameterList(cabParameterActive).cabPartList(id).lengthZprop >= (zpos + lengthF) Then
                        idPart = id
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(xAdd, yAdd - bDiam, zpos + lengthF - FeedmTool2, xAdd - negXF, yAdd - bDiam, zpos + lengthF - FeedmTool2, depth, negXF, owner, 1000))
            idPartList = 14
        ElseIf directionF.Z = -2 And cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop.Count > 0 Then
            'Z-
            startI = endI
            startB = endB
            'rotate
            regFProfile.Rotate(Math.PI / 2, Vector3D.AxisX)
            ' Mirror of Z=2: no startB shift, and yAdd from the lower Y edge.
            regFProfile.Rotate(Math.PI / 2, Vector3D.AxisZ)

            zpos = psx + cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop(0)).lengthZprop + startI / 2
            regFProfile.Translate(New Vector3D(0, 0, zpos))
            zpos += posZF
            lengthF = startB
            'id Part
            idPart = cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop(0)
            yAdd = cabParameterList(cabParameterActive).cabPartList(idPart).posYprop
            xAdd = posXF + cabParameterList(cabParameterActive).cabPartList(idPart).lengthXprop
            If cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop
                    If cabParameterList(cabParameterActive).cabPartList(id).posYprop <= (yAdd) And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= (yAdd) And cabParameterList(cabParameterActive).cabPartList(id).posZprop <= (zpos) And cabParameterList(cabParameterActive).cabPartList(id).posZprop + cabParameterList(cabParameterActive).cabPartList(id).lengthZprop >= (zpos) Then
                        idPart = id
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(xAdd, yAdd + bDiam, zpos + FeedmTool2, xAdd - negXF, yAdd + bDiam, zpos + FeedmTool2, depth, negXF, owner, 1000))
            If cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop.Count > 1 Then
                For Each id In cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop
                    If cabParameterList(cabParameterActive).cabPartList(id).posYprop <= (yAdd) And cabParameterList(cabParameterActive).cabPartList(id).posYprop + cabParameterList(cabParameterActive).cabPartList(id).lengthYprop >= (yAdd) And cabParameterList(cabParameterActive).cabPartList(id).posZprop <= (zpos + lengthF) And cabParameterList(cabParameterActive).cabPartList(id).posZprop + cabParameterList(cabParameterActive).cabPartList(id).lengthZprop >= (zpos + lengthF) Then
                        idPart = id
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Add(New cabParts.Drilling(xAdd, yAdd + bDiam, zpos + lengthF - FeedmTool2, xAdd - negXF, yAdd + bDiam, zpos + lengthF - FeedmTool2, depth, negXF, owner, 1000))
            idPartList = 14
        End If

        ' The common move to the requested position. It must follow all the rotations, which turn
        ' about the origin.
        regFProfile.Translate(New Vector3D(posXF, posYF, posZF))
        ' Extrudes by the current startB: endB in the Z branches, or 160 shorter for clipped top
        ' profiles along X.
        meshProfile = regFProfile.ExtrudeAsMesh(startB, 1, naturetypeBox)


        ' The mesh is hidden but still added and still used for drawPart.
        If startBox = True And openFront = True Then
            meshProfile.Visible = False
        End If
        ' Added on layer 0 in LightSlateGray.
        TelteDex2017.Model1.Entities.Add(meshProfile, 0, System.Drawing.Color.LightSlateGray)

        ' Runs only for top profiles along X with a clip. The mesh, extruded at the 160-shorter
        ' length, is brought to a length rounded from lengthF−startI/2−160.
        If (directionF.X = 2 Or directionF.X = -2) And (nameBoxClip = "FastClip" Or nameBoxClip = "Z-Clip") Then
            ' For lengthF 600 and startI 105: (600−52.5−160+5)/100 = 3.925, Int gives 3, so startB
            ' = 295.
            startB = Int((lengthF - startI / 2 - xCutBoxInax + 5) / 100) * 100 - 5
            ' When the mesh is scaled about its X centre by startB / BoxSize.X, both ends move by
            ' half the difference. The two drillings of this call move inward by the same
            ' amount, so each hole keeps its 6.3 distance from the new ends. For 335 to 295, each
            ' hole moves 20. The first hole is the last entry of idPartFirst's list (or the one
            ' before the second hole when both are on idPart), the second the last of idPart's.
            If meshProfile.BoxSize.X <> startB And (cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Count > 1 Or idPartFirst <> idPart) Then
                Dim idDrillFirst As Integer = cabParameterList(cabParameterActive).cabPartList(idPartFirst).partDrillings.Count - 1
                If idPartFirst = idPart Then idDrillFirst -= 1
                ' For 335 to 295, (startB−BoxSize.X)/2 is −20. Subtracting it moves the first hole
                ' +20, and adding it below moves the second hole −20.
                cabParameterList(cabParameterActive).cabPartList(idPartFirst).partDrillings(idDrillFirst).drillPosX -= (startB - meshProfile.BoxSize.X) / 2
                cabParameterList(cabParameterActive).cabPartList(idPartFirst).partDrillings(idDrillFirst).drillPosX1 -= (startB - meshProfile.BoxSize.X) / 2
                cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings(cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Count - 1).drillPosX += (startB - meshProfile.BoxSize.X) / 2
                cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings(cabParameterList(cabParameterActive).cabPartList(idPart).partDrillings.Count - 1).drillPosX1 += (startB - meshProfile.BoxSize.X) / 2
                'scale
                meshProfile.Scale(New Point3D(meshProfile.BoxMin.X + meshProfile.BoxSize.X / 2, meshProfile.BoxMin.Y, meshProfile.BoxMin.Z), startB / meshProfile.BoxSize.X, 1, 1)
            End If
        End If

        ' startB is whole here, so ToString gives digits only. Padding brings 1 to 3 characters up
        ' to 4 (495 becomes "0495"), and longer text passes unchanged.
        eqDim = startB.ToString
        If eqDim.Length = 1 Then
            eqDim = "000" + eqDim
        ElseIf eqDim.Length = 2 Then
            eqDim = "00" + eqDim
        ElseIf eqDim.Length = 3 Then
            eqDim = "0" + eqDim
        End If

        ' The prefix is "CB-" when partType(7).partTypeThicknessGes is 15 and "A-CB-" otherwise,
        ' followed by its partTypeThickness and the padded length. It is written on idPart, the
        ' second hole's part, at the branch's slot.
        If cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes = 15 And idPartList > 0 Then
            cabParameterList(cabParameterActive).cabPartList(idPart).partListArray(idPartList) = "CB-" + cabParameterList(cabParameterActive).partType(7).partTypeThickness.ToString + "-" + eqDim
        ElseIf idPartList > 0 Then
            cabParameterList(cabParameterActive).cabPartList(idPart).partListArray(idPartList) = "A-CB-" + cabParameterList(cabParameterActive).partType(7).partTypeThickness.ToString + "-" + eqDim
        End If

        ' Runs after any rescale, so drawPart receives the final bounding-box corner and size of
        ' the mesh.
        drawPart(meshProfile.BoxMin.X, meshProfile.BoxMin.Y, meshProfile.BoxMin.Z, meshProfile.BoxSize.X, meshProfile.BoxSize.Y, meshProfile.BoxSize.Z, 0, nameProfileBox, "XY", 0, "", 0, 0, 0, 0, 0, 0)
        ' Hides whatever is last in Model1 at this point. meshProfile was added before drawPart
        ' ran, so moving this line changes which entity is hidden.
        TelteDex2017.Model1.Entities.Last.Visible = False
    End Sub
End Module
