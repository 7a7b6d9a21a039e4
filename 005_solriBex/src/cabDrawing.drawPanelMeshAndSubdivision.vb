Imports devDept.Eyeshot.Entities

Partial Module cabDrawing

    Public Sub drawPanelRegionAlt(posX As Double, posY As Double, posZ As Double, panelLX As Double, panelLY As Double, panelLZ As Double, panelID As Integer, panelName As String, partOrientation As String, partTyp As Integer, panelAreaID As Integer)
    End Sub

    Public Sub DrawPanelMesh(posX As Double, posY As Double, posZ As Double, panelLX As Double, panelLY As Double, panelLZ As Double, panelID As Integer, panelName As String, panelAreaID As Integer)
        ' All three sizes must be positive, otherwise nothing is drawn and no part list entry is
        ' made, so the Math.Abs calls below never change a value here.
        If panelLX <= 0 Or panelLY <= 0 Or panelLZ <= 0 Then Return

        Dim box As Mesh
        Dim yDiff As Double


        box = Mesh.CreateBox(Math.Abs(panelLX), Math.Abs(panelLY), Math.Abs(panelLZ))
        box.Translate(posX, posY, posZ)
        'xdata
        box.EntityData = New partDetails(0, panelID, panelName, panelLX, panelLY, panelLZ, 0, 0, 0, 0, panelAreaID)

        'the old version was drawn by height drawing 4 reference points to top the 2 and bottom the 2 together with LY of partLY and LZ of the area zDiff (for the short mode as difference between top and bottom)
        'this is now not possible any longer as sketch points - the new design is to draw any component only by partparametres the sketches are then defined with their components parametres
        'no any longer a reference point within a sketch is (!!!) the single part itself definedby its self size and its defined position
        ' this is direct telteDex2017 - IF we draw sketches - because a sketch can contain many components - the same applies to pure mesh objects
        ' any part does also contain - addionally - all parts necessary to generate cuttings and allings

        If (panelName = cabConstants.nameSeiteLinks And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.yDiffTopFront <> 0) _
        Or
        (panelName = cabConstants.nameSeiteRechts And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.yDiffTopFront <> 0) Then


            yDiff = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.yDiffTopFront
            ' Runs after Translate, so yDiff is added to vertices that are already in world
            ' position. It always uses area 0 of the active cabinet, whatever panelAreaID is.
            box.Vertices(4).Y += yDiff
            box.Vertices(5).Y += yDiff

        End If

        ' Mid returns fewer characters for names shorter than five, so short names simply don't
        ' match.
        If Mid(panelName, 1, 5) = "front" Then
            TelteDex2017.Model1.Entities.Add(box, 0, System.Drawing.Color.Beige)
            ' Count - 1 is the index of the box just added, so this must come straight after Add
            ' with no other entity added in between.
            globalVars.cabIDsFront.Add(TelteDex2017.Model1.Entities.Count - 1)

        ElseIf panelName = "CA" Or panelName = "CI" Then
            If panelID = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabzDiffIsSet = True Then
                box.Selectable = False
                If globalVars.drawAreas = False Then
                    box.Visible = False
                End If

                ' Alpha 0 makes the area box fully transparent. This branch differs from the one
                ' below only in making the box not selectable.
                TelteDex2017.Model1.Entities.Add(box, 0, System.Drawing.Color.FromArgb(0, 255, 255, 255))
            Else
                If globalVars.drawAreas = False Then
                    box.Visible = False
                End If
                TelteDex2017.Model1.Entities.Add(box, 0, System.Drawing.Color.FromArgb(0, 255, 255, 255))
            End If
            ' The index is recorded even when the area box is hidden.
            globalVars.cabIDsCA.Add(TelteDex2017.Model1.Entities.Count - 1)
        Else
            TelteDex2017.Model1.Entities.Add(box, 0, System.Drawing.Color.Beige)
        End If

        '________________________________________________________________________________________________________________________________________________
        'add the listing of details for the assembly time list
        cabPartListAdd(1, 1,
                       Math.Abs(panelLX), Math.Abs(panelLY), Math.Abs(panelLZ),
                       box.BoxMin.X, box.BoxMin.Y, box.BoxMin.Z, 0, cabDimensions.slA, 0,
                        "Mat",
                        "eF", "eB", "eL", "eR",
                        "eIF", "eIB", "eIL", "eIR",
                        "sI", "sO", "vI", "vO",
                        cabDimensions.slA, 0, 0, 0 _
                        )


    End Sub

    Public Sub DrawPanelBrep(posX As Double, posY As Double, posZ As Double, panelLX As Double, panelLY As Double, panelLZ As Double, panelID As Integer, panelName As String, panelAreaID As Integer)
        Dim panel As Brep
        ' Unlike DrawPanelMesh, there is no size check and no sloped top. Negative sizes still
        ' give a positive box, but EntityData keeps the signed values.
        panel = Brep.CreateBox(Math.Abs(panelLX), Math.Abs(panelLY), Math.Abs(panelLZ), 0.001)
        panel.Translate(posX, posY, posZ)
        'xdata
        panel.EntityData = New partDetails(0, panelID, panelName, panelLX, panelLY, panelLZ, 0, 0, 0, 0, panelAreaID)
        TelteDex2017.Model1.Entities.Add(panel)

        '________________________________________________________________________________________________________________________________________________
        'add the listing of details for the assembly time list
        cabPartListAdd(1, 1, Math.Abs(panelLX), Math.Abs(panelLY), Math.Abs(panelLZ), panel.BoxMin.X, panel.BoxMin.Y, panel.BoxMin.Z, 0, cabDimensions.slA, 0, "Mat", "eF", "eB", "eL", "eR", "eIF", "eIB", "eIL", "eIR", "sI", "sO", "vI", "vO", cabDimensions.slA, 0, 0, 0)

    End Sub

    Private Sub automaticSubdivisionMiddle()
        ' in dieser Funktion wird das Ganze aufgeteilt um ein Raster anzugeben

        Dim maxLength As Integer
        Dim noOfDivs As Integer

        If TelteDex2017.CheckBoxItem16.Checked Then
            ' Val gives 0 for non-numeric text, so the count is then left unchanged. Assigning to
            ' Integer rounds a fractional entry.
            maxLength = Val(TelteDex2017.TextBoxItem56.Text)
            If maxLength > 0 Then
                ' Int rounds down, e.g. width 2500 with maxLength 1000 gives 2, and a width below
                ' maxLength gives 0.
                noOfDivs = Int(globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop / maxLength)
                globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = noOfDivs
            End If
        End If

    End Sub

    Private Sub automaticSubdivisionLeft()
        ' in dieser Funktion wird das Ganze aufgeteilt um ein Raster anzugeben

        Dim maxLength As Integer
        Dim noOfDivs As Integer

        If TelteDex2017.CheckBoxItem16.Checked Then
            ' The length is fixed at 1000 here and does not come from the text box, e.g. 2999
            ' gives 2 verticals.
            maxLength = 1000
            noOfDivs = Int(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop / maxLength)
            globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftNoVerticalsprop = noOfDivs
        End If

    End Sub

    Private Sub automaticSubdivisionRight()
        ' in dieser Funktion wird das Ganze aufgeteilt um ein Raster anzugeben

        Dim maxLength As Integer
        Dim noOfDivs As Integer

        If TelteDex2017.CheckBoxItem16.Checked Then
            maxLength = 1000
            noOfDivs = Int(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightLengthprop / maxLength)
            globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightNoVerticalsprop = noOfDivs
        End If

    End Sub

End Module
