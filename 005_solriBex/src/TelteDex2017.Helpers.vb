Imports System.IO
Imports Newtonsoft.Json
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Labels

''' <summary>
''' Members of the main form that its start (OnLoad) and the modules call: log, message box, change
''' check string, start-up fills and settings.
''' </summary>
Partial Public Class TelteDex2017

    ''' <summary>
    ''' Appends a time-stamped line to TCProtokoll.log beside the program while writeLogFileYN is 1.
    ''' </summary>
    Public Sub writeLogFile(logStr As String)
        If globalVars.writeLogFileYN <> 1 Then Exit Sub
        Try
            File.AppendAllText(Application.StartupPath & "\TCProtokoll.log", Now.ToString("yyyy-MM-dd HH:mm:ss.fff") & " " & logStr & vbCrLf)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows a message in MsgForm. With onlyOK the form has one OK button; otherwise Yes and No, and
    ''' MsgYN becomes 1 for Yes and 0 for No. A link text and address add a link; a versionsName adds
    ''' the input box MsgForm.TextBox1 for a code.
    ''' </summary>
    Public Sub showMsgTelteDex(msgStr As String, titleStr As String, Optional onlyOK As Boolean = False, Optional linkText As String = "",
                               Optional linkAddress As String = "", Optional versionsName As String = "")
        globalVars.MsgYN = 0
        MsgForm.showMessage(msgStr, titleStr, onlyOK, linkText, linkAddress, versionsName <> "")
        If MsgForm.DialogResult = DialogResult.Yes Then globalVars.MsgYN = 1
    End Sub

    ''' <summary>
    ''' A fingerprint of the whole layout (all cabinets as JSON, hashed), without what each drawing
    ''' makes anew from it: the part list (its rows carry the project name of the moment) and the
    ''' numbers of the dimension entities (dim*). Two equal strings mean nothing changed in between,
    ''' also across saving and opening again, so loading or closing need not ask to save.
    ''' </summary>
    Public Function createCheckStr() As String
        Dim cabs As Newtonsoft.Json.Linq.JArray = Newtonsoft.Json.Linq.JArray.FromObject(globalVars.cabParameterList,
                                                         JsonSerializer.Create(New JsonSerializerSettings With {.ReferenceLoopHandling = ReferenceLoopHandling.Ignore}))
        For Each derived As Newtonsoft.Json.Linq.JProperty In cabs.Children(Of Newtonsoft.Json.Linq.JObject).SelectMany(Function(c) c.Properties()).Where(Function(p) p.Name = "cabPartList" Or p.Name.StartsWith("dim")).ToList()
            derived.Remove()
        Next
        Dim json As String = cabs.ToString(Formatting.None)
        Using md5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
            Return BitConverter.ToString(md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(json))).Replace("-", "")
        End Using
    End Function

    ' The catalogue lists are filled by loadMaterial and loadHardware after the licence check; at
    ' the start they are only made ready (never Nothing), so everything reading them meanwhile
    ' sees empty lists.
    Public Sub filledges()
        If globalVars.cabEdgeList Is Nothing Then globalVars.cabEdgeList = New List(Of Edges)
    End Sub
    Public Sub fillveneers()
        If globalVars.cabVeneerList Is Nothing Then globalVars.cabVeneerList = New List(Of Veneers)
    End Sub
    Public Sub fillsurfaces()
        If globalVars.cabSurfaceList Is Nothing Then globalVars.cabSurfaceList = New List(Of Surfaces)
    End Sub
    Public Sub fillpanels()
        If globalVars.cabPanelList Is Nothing Then globalVars.cabPanelList = New List(Of Panels)
    End Sub
    Public Sub fillMaterialsets()
        If globalVars.cabMaterialsetList Is Nothing Then globalVars.cabMaterialsetList = New List(Of Materialsets)
    End Sub
    Public Sub fillPatterns()
        If globalVars.cabCNCPatternList Is Nothing Then globalVars.cabCNCPatternList = New List(Of cncPatterns)
    End Sub
    Public Sub fillDrawerPatterns()
        If globalVars.cabCNCDrawersList Is Nothing Then globalVars.cabCNCDrawersList = New List(Of cncDrawers)
    End Sub
    Public Sub fillHingePatterns()
        If globalVars.cabCNCHingesList Is Nothing Then globalVars.cabCNCHingesList = New List(Of cncHinges)
    End Sub
    Public Sub fillConnections()
        If globalVars.cabCNCConnectionList Is Nothing Then globalVars.cabCNCConnectionList = New List(Of cncConnections)
    End Sub
    ''' <summary>
    ''' Reads the material and hardware catalogues from the paths OnLoad has just resolved
    ''' (materialPathName\materialFileName, hardwarePathName\hardwareFileName). A missing file leaves
    ''' the lists, and the designer's drop-down entries, as they are; a hardware file refills the
    ''' ribbon's hardware drop-downs (loadHardware calls fillComboHardware).
    ''' </summary>
    Public Sub fillMaterial()
        changeVarsUI.loadMaterial()
        changeVarsUI.loadHardware()
    End Sub

    ''' <summary>
    ''' The standard part types (names from cabConstants, 19 mm, type group 2), as a new cabinet gets
    ''' them.
    ''' </summary>
    Public Sub fillPartTypes()
        If globalVars.cabParameterList.Count = 0 Then Exit Sub
        Dim cab As cabParameter = globalVars.cabParameterList(globalVars.cabParameterActive)
        If cab.partType.Count > 0 Then Exit Sub
        Dim std As New cabParameter(600, 720, 560, 1, 1, True, 1)
        cab.partType.AddRange(std.partType)
    End Sub

    ''' <summary>
    ''' The sixteen price positions of the estimate with price 0; Session names them per language.
    ''' </summary>
    Public Sub fillPricing()
        Dim names() As String = {cabConstants.calcTeil, cabConstants.calcSetupNut, cabConstants.calcWinkelzuschnitt, cabConstants.calcMittelseite,
            cabConstants.calcSchraegTeilMKante, cabConstants.calcSchraegTeilOKante, cabConstants.calcSetupKante, cabConstants.calcLochLR,
            cabConstants.calcLoch, cabConstants.calcNutPM, cabConstants.calcFormatPM, cabConstants.calcKantePM, cabConstants.calcZeitProzent,
            cabConstants.calcGemeinProzent, cabConstants.calcGewinnProzent, cabConstants.calcClamex}
        Dim texts() As String = {cabConstants.calcTeilText, cabConstants.calcSetupNutText, cabConstants.calcWinkelzuschnittText, cabConstants.calcMittelseiteText,
            cabConstants.calcSchraegTeilMKanteText, cabConstants.calcSchraegTeilOKanteText, cabConstants.calcSetupKanteText, cabConstants.calcLochLRText,
            cabConstants.calcLochText, cabConstants.calcNutPMText, cabConstants.calcFormatPMText, cabConstants.calcKantePMText, cabConstants.calcZeitProzentText,
            cabConstants.calcGemeinProzentPMText, cabConstants.calcGewinnProzentText, cabConstants.calcClamexPMText}
        For i As Integer = 0 To names.Length - 1
            globalVars.cabPricingList.Add(New pricing(names(i), texts(i), 0, "", globalVars.currencyStr))
            globalVars.cabPricingList.Last.priceID = i
        Next
    End Sub

    ''' <summary>
    ''' Drops entries Project1 to Project5 of the recent-projects list whose file is gone, keeping the
    ''' order of the rest.
    ''' </summary>
    Public Sub lastProjects()
        Dim keep As New List(Of String)
        For i As Integer = 1 To 5
            Dim p As String = INI.Lesen("lastProjects", "Project" & i, globalVars.iniTelteDex)
            If p <> "" AndAlso File.Exists(p) Then keep.Add(p)
        Next
        For i As Integer = 1 To 5
            INI.Schreiben("lastProjects", "Project" & i, If(i <= keep.Count, keep(i - 1), ""), globalVars.iniTelteDex)
        Next
    End Sub

    ''' <summary>
    ''' Theme colours of the 2024 design (base 165/154/132).
    ''' </summary>
    Public Sub loadYellow()
        Me.BackColor = Color.FromArgb(165, 154, 132)
    End Sub
    Public Sub loadBrown()
        Me.BackColor = Color.FromArgb(120, 100, 80)
    End Sub

    ''' <summary>
    ''' Background colour of the viewport from INI Display/BackColor ("r/g/b"), if set.
    ''' </summary>
    Public Sub setColours()
        Dim c() As String = Split(INI.Lesen("Display", "BackColor", globalVars.iniTelteDex), "/")
        If c.Length >= 3 Then Model1.BackColor = Color.FromArgb(Val(c(0)), Val(c(1)), Val(c(2)))
    End Sub

    ''' <summary>
    ''' Lights of the viewport from INI Light/String: one "0" or "1" a light switches it off or on.
    ''' </summary>
    Public Sub setLights(lightsStr As String)
        If lightsStr Is Nothing Then Exit Sub
        Dim lights() As Object = {Model1.Light1, Model1.Light2, Model1.Light3, Model1.Light4}
        For i As Integer = 0 To Math.Min(lightsStr.Length, lights.Length) - 1
            lights(i).Active = (lightsStr.Chars(i) = "1"c)
        Next
    End Sub

    ''' <summary>
    ''' Reads the items list (id;name;width;height;depth;amount a line) into itemsInSchrankList.
    ''' </summary>
    Public Sub loadItems(itemsFile As String)
        globalVars.itemsInSchrankList.Clear()
        For Each line As String In File.ReadAllLines(itemsFile, System.Text.Encoding.Default)
            Dim f() As String = Split(line, ";")
            If f.Length < 6 Then Continue For
            Dim item As New globalVars.itemsInCabinet
            item.id = f(0) : item.name = f(1) : item.width = f(2) : item.height = f(3) : item.depth = f(4) : item.Amount = f(5)
            globalVars.itemsInSchrankList.Add(item)
        Next
    End Sub

    ''' <summary>
    ''' Reads the settings the drawing and export code keep in memory (the ini* values) from the
    ''' INI, so memory matches the file after a change. CNC values come from the CNC section as
    ''' the part window writes them; the others from Standard, under their own names.
    ''' </summary>
    Public Sub getINIVals()
        Dim f As String = globalVars.iniTelteDex
        iniCornerContourBack = INI.Lesen("CNC", "CornerContourBack", f)
        iniAddLength = INI.Lesen("CNC", "AddLength", f)
        iniAddWidth = INI.Lesen("CNC", "AddWidth", f)
        iniCNCFormat = INI.Lesen("CNC", "Format", f)
        iniCNCFormatShape = INI.Lesen("CNC", "FormatShapesOnly", f)
        iniCNCPremillEdge = INI.Lesen("CNC", "PremillEdge", f)
        iniCNCPremillEdgeMM = INI.Lesen("CNC", "KAMPremillMM", f)
        iniHHOSSwapDash = INI.Lesen("HHOS", "SwapDash", f)
        iniIsInch = INI.Lesen("Standard", "Unit", f)
        iniAddLengthEdge = INI.Lesen("Standard", "AddLengthEdge", f)
        iniAddLengthAngle = INI.Lesen("Standard", "AddLengthAngle", f)
        iniAddWidthAngle = INI.Lesen("Standard", "AddWidthAngle", f)
        iniErrorMessage = INI.Lesen("Standard", "ErrorMessage", f)
        iniConAreas = INI.Lesen("Standard", "ConAreas", f)
        iniGeneralCostHW = INI.Lesen("Standard", "GeneralCostHW", f)
        iniUseArticleno = INI.Lesen("Standard", "UseArticleno", f)
        iniReduceLengthByEdge = INI.Lesen("Standard", "ReduceLengthByEdge", f)
        iniFBBrilevel = INI.Lesen("Standard", "FBBrilevel", f)
        iniFBInvido = INI.Lesen("Standard", "FBInvido", f)
        iniAzHeightsStr = INI.Lesen("Standard", "AzHeights", f)
        iniDrawOnLostFocus = INI.Lesen("Standard", "DrawOnLostFocus", f)
        iniCheckM3MaxAngle = Val(INI.Lesen("Standard", "CheckM3MaxAngle", f))
    End Sub

    ''' <summary>
    ''' Bearer token of the hey.kitchen connection from heyKitchen.ini.
    ''' </summary>
    Public Sub fillHeyKitchenVals()
        If File.Exists(globalVars.iniHEYKITCHEN) Then
            globalVars.BearerTokenHeyKitchen = INI.Lesen("Connection", "BearerToken", globalVars.iniHEYKITCHEN)
        End If
    End Sub

    ''' <summary>
    ''' The light edition hides the production tabs.
    ''' </summary>
    Public Sub initLight()
        MetroTabItem6.Visible = False
    End Sub

    ''' <summary>
    ''' Box mode starts with an empty box layout.
    ''' </summary>
    Public Sub initBox()
        startBox = True
    End Sub

    ''' <summary>
    ''' Switches on the items of features the licensed version includes.
    ''' </summary>
    Public Sub prepareNewFunctions()
        ButtonItem286.Visible = checkVersionOK(202349)
    End Sub

    ''' <summary>
    ''' The viewport layers the drawing uses (parts, dimensions, hardware) exist before the first
    ''' cabinet is drawn.
    ''' </summary>
    Public Sub PrepareLayers()
        For Each layerName As String In {"Parts", "Dimensions", "Hardware"}
            If Not Model1.Layers.Contains(layerName) Then Model1.Layers.Add(layerName)
        Next
    End Sub

    ' ---- picking and the value entry box ----

    ''' <summary>
    ''' The partDetails tag of the entity last hit by the mouse (globalVars.entityIndex), or Nothing.
    ''' </summary>
    Public Function findPartDetailsUnderMouse() As partDetails
        If globalVars.entityIndex < 0 Or globalVars.entityIndex >= Model1.Entities.Count Then Return Nothing
        Return findPartDetailsOfEntity(Model1.Entities(globalVars.entityIndex))
    End Function

    ''' <summary>
    ''' The partDetails tag of an entity, or Nothing when it carries none.
    ''' </summary>
    Public Function findPartDetailsOfEntity(ent As Entity) As partDetails
        If ent IsNot Nothing AndAlso TypeOf ent.EntityData Is partDetails Then Return CType(ent.EntityData, partDetails)
        Return Nothing
    End Function

    ''' <summary>
    ''' Shows the value entry box (TextBoxX9) with its caption (LabelX4) and the current value. Enter
    ''' hands the typed text to cabDrawing.takeTextFromTextBox, which reads the caption to know what
    ''' it changes.
    ''' </summary>
    Public Sub activateTextBox(currentValue As Double, captionStr As String)
        enterValInTextBox(Replace(currentValue.ToString, ",", "."), captionStr)
    End Sub

    Public Sub enterValInTextBox(valueStr As String, captionStr As String)
        LabelX4.Text = captionStr
        LabelX4.Visible = True
        TextBoxX9.Text = valueStr
        TextBoxX9.Visible = True
        TextBoxX9.Focus()
        TextBoxX9.SelectAll()
    End Sub

    Private Sub TextBoxX9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxX9.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim textFromBox As String = TextBoxX9.Text
            cabDrawing.takeTextFromTextBox(entType, textFromBox, pdID)
            TextBoxX9.Visible = False
            LabelX4.Visible = False
            drawCabinetLocal(0)
            e.Handled = True
        ElseIf e.KeyCode = Keys.Escape Then
            TextBoxX9.Visible = False
            LabelX4.Visible = False
            e.Handled = True
        End If
    End Sub

    ' ---- entities of the model ----

    Public Function getNoOfEntities() As Integer
        Return Model1.Entities.Count
    End Function

    ''' <summary>
    ''' Removes the entities firstID to lastID (both included) from the model.
    ''' </summary>
    Public Sub removeEntities(firstID As Integer, lastID As Integer)
        If firstID < 0 Or lastID < firstID Or firstID >= Model1.Entities.Count Then Exit Sub
        Model1.Entities.RemoveRange(firstID, Math.Min(lastID, Model1.Entities.Count - 1) - firstID + 1)
        Model1.Invalidate()
    End Sub

    ''' <summary>
    ''' Hides the entities firstID to lastID (both included).
    ''' </summary>
    Public Sub setinvisibleEntities(firstID As Integer, lastID As Integer)
        For i As Integer = Math.Max(firstID, 0) To Math.Min(lastID, Model1.Entities.Count - 1)
            Model1.Entities(i).Visible = False
        Next
        Model1.Invalidate()
    End Sub

    ''' <summary>
    ''' Shows or hides the cabinet cubes, area cubes and arrows as the display switches say.
    ''' </summary>
    Public Sub setCubesVisibility()
        For Each id As Integer In globalVars.cabIDsTCcube
            If id >= 0 And id < Model1.Entities.Count Then Model1.Entities(id).Visible = globalVars.visibleTCCube
        Next
        For Each id As Integer In globalVars.cabIDsTCcubeArea
            If id >= 0 And id < Model1.Entities.Count Then Model1.Entities(id).Visible = globalVars.visibleTCCubeArea
        Next
        For Each id As Integer In globalVars.cabIDsArrow
            If id >= 0 And id < Model1.Entities.Count Then Model1.Entities(id).Visible = globalVars.visibleArrow
        Next
        Model1.Invalidate()
    End Sub

    ''' <summary>
    ''' Cuts every snap link of the active cabinet, so it is placed by its own position again.
    ''' </summary>
    Public Sub clearSnappoints()
        Dim cab As cabParameter = globalVars.cabParameterList(globalVars.cabParameterActive)
        For Each link As Integer() In {cab.cabIDAttachedToSnapArea, cab.cabIDAttachedToSnapAreaWidthRight, cab.cabIDAttachedToSnapAreaLeftTopBack,
                                       cab.cabIDAttachedToSnapAreaLeftTopFront, cab.cabIDAttachedToSnapAreaRightTopBack, cab.cabIDAttachedToSnapAreaRightTopFront,
                                       cab.cabIDAttachedToSnapLeft, cab.cabIDAttachedToSnapRight}
            For i As Integer = 0 To link.Length - 1
                link(i) = globalVars.invalidID
            Next
        Next
        cab.cabIDAttachedToSnapRightCenter = globalVars.invalidID
        cab.cabIDAttachedToSnapTopCenter = globalVars.invalidID
        cab.cabIDAttachedToSnapWidthRight = globalVars.invalidID
    End Sub

    ''' <summary>
    ''' The entities of cabinet cabID are about to be removed from the model: every cabinet drawn
    ''' after it moves down by cabID's entity count (at most maxShift), so its first and last entity
    ''' IDs stay right.
    ''' </summary>
    Public Sub moveEntityIDs(cabID As Integer, maxShift As Integer)
        Dim cab As cabParameter = globalVars.cabParameterList(cabID)
        Dim shift As Integer = Math.Min(cab.cabLastPartID - cab.cabFirstPartID + 1, maxShift)
        If shift <= 0 Then Exit Sub
        For Each other As cabParameter In globalVars.cabParameterList
            If other IsNot cab AndAlso other.cabFirstPartID > cab.cabLastPartID Then
                other.cabFirstPartID -= shift
                other.cabLastPartID -= shift
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes cabinet cabID: its entities, its entry, its saved area and part settings; links of
    ''' other cabinets to it are cut and links to later cabinets follow the shift.
    ''' </summary>
    Public Sub deleteCabinet(cabID As Integer)
        If cabID < 0 Or cabID >= globalVars.cabParameterList.Count Then Exit Sub
        Dim cab As cabParameter = globalVars.cabParameterList(cabID)
        If cab.cabFirstPartID >= 0 And cab.cabLastPartID >= cab.cabFirstPartID And cab.cabLastPartID < Model1.Entities.Count Then
            moveEntityIDs(cabID, cab.cabLastPartID - cab.cabFirstPartID + 1)
            removeEntities(cab.cabFirstPartID, cab.cabLastPartID)
        End If
        globalVars.cabParameterList.RemoveAt(cabID)
        globalVars.cabAreaParameterBackupList.RemoveAll(Function(b) b.cabParameterActiveID = cabID)
        globalVars.cabPartsBackupList.RemoveAll(Function(b) b.cabParameterActiveID = cabID)
        For Each b As cabAreaParameter In globalVars.cabAreaParameterBackupList
            If b.cabParameterActiveID > cabID Then b.cabParameterActiveID -= 1
        Next
        For Each b As cabPartsParameter In globalVars.cabPartsBackupList
            If b.cabParameterActiveID > cabID Then b.cabParameterActiveID -= 1
        Next
        For Each other As cabParameter In globalVars.cabParameterList
            For Each link As Integer() In {other.cabIDAttachedToSnapArea, other.cabIDAttachedToSnapAreaWidthRight, other.cabIDAttachedToSnapAreaLeftTopBack,
                                           other.cabIDAttachedToSnapAreaLeftTopFront, other.cabIDAttachedToSnapAreaRightTopBack, other.cabIDAttachedToSnapAreaRightTopFront,
                                           other.cabIDAttachedToSnapLeft, other.cabIDAttachedToSnapRight}
                If link(0) = cabID Then
                    link(0) = globalVars.invalidID
                    link(1) = globalVars.invalidID
                ElseIf link(0) > cabID Then
                    link(0) -= 1
                End If
            Next
        Next
        globalVars.maxCab = globalVars.cabParameterList.Count - 1
    End Sub

    ''' <summary>
    ''' Takes the sizes typed in the ribbon (TextBoxItem1 to 3) for the active cabinet and draws.
    ''' </summary>
    Public Sub startCalcCabinet()
        changeVarsUI.cabParameterList_cabParaWidthprop(globalVars.cabParameterActive, valFromString(TextBoxItem1.Text))
        changeVarsUI.cabParameterList_cabParaHeightprop(globalVars.cabParameterActive, valFromString(TextBoxItem2.Text))
        changeVarsUI.cabParameterList_cabParaDepthprop(globalVars.cabParameterActive, valFromString(TextBoxItem3.Text))
        drawCabinetLocal(0)
    End Sub

    ''' <summary>
    ''' Size formulas of the active cabinet (width, height, depth texts starting with "=") are
    ''' solved with its own variables before it is built; plain numbers are left to the setters.
    ''' </summary>
    Public Sub fillWidth()
        Dim cab As cabParameter = globalVars.cabParameterList(globalVars.cabParameterActive)
        Dim w As Double = solveSizeText(cab.cabWidthText)
        If w > 0 Then cab.cabParaWidthprop = w
        Dim h As Double = solveSizeText(cab.cabHeightText)
        If h > 0 Then cab.cabParaHeightprop = h
        Dim d As Double = solveSizeText(cab.cabDepthText)
        If d > 0 Then cab.cabParaDepthprop = d
    End Sub

    Private Function solveSizeText(sizeText As String) As Double
        If sizeText Is Nothing OrElse Not sizeText.StartsWith("=") Then Return -1
        Dim v As Double = cabMath.solveEquation(cabMath.replaceVarInString(sizeText, 0, globalVars.cabParameterActive))
        If v = -9999.9999 Or v = -9999.9998 Then Return -1
        Return v
    End Function

    Public Sub disposeBMP(bmp As Bitmap)
        If bmp IsNot Nothing Then bmp.Dispose()
    End Sub

    ' ---- materials ----

    ''' <summary>
    ''' The materials of a viewport with the given name (ignoreCase compares without letter case).
    ''' </summary>
    Public Function getMatByName(vp As Object, matName As String, Optional ignoreCase As Boolean = False) As List(Of Material)
        Dim result As New List(Of Material)
        If matName Is Nothing Then Return result
        For Each m As Material In vp.Materials
            If String.Compare(m.Name, matName, ignoreCase) = 0 Then result.Add(m)
        Next
        Return result
    End Function

    ''' <summary>
    ''' Adds a material to a viewport unless one of that name is there already.
    ''' </summary>
    Public Sub modelMaterialAdd(vp As Object, mat As Material)
        If getMatByName(vp, mat.Name).Count = 0 Then vp.Materials.Add(mat)
    End Sub

    ''' <summary>
    ''' Material names cannot hold a path, so a texture path becomes a name: a leading ".\" turns
    ''' into "___", every further "\" into "__" and ":" into "_;". replaceMaterialNameBack undoes it.
    ''' </summary>
    Public Function replaceMaterialName(matStr As String) As String
        If matStr Is Nothing Then Return matStr
        Dim s As String = matStr
        If s.StartsWith(".\") Then s = "___" & Mid(s, 3)
        Return s.Replace("\", "__").Replace(":", "_;")
    End Function

    Public Function replaceMaterialNameBack(matStr As String) As String
        If matStr Is Nothing Then Return matStr
        Dim s As String = matStr
        Dim relative As Boolean = s.StartsWith("___")
        If relative Then s = Mid(s, 4)
        s = s.Replace("_;", ":").Replace("__", "\")
        If relative Then s = ".\" & s
        Return s
    End Function

    ''' <summary>
    ''' Puts a texture on a mesh or solid with box mapping, scaled by scaleX and scaleY. mode 1 is
    ''' the only mapping the callers use.
    ''' </summary>
    Public Sub pmAndpbApplyMaterial(pm As Object, textureName As String, mode As Integer, scaleX As Double, scaleY As Double)
        pm.ApplyMaterial(textureName, textureMappingType.Cubic, scaleX, scaleY)
    End Sub

    ''' <summary>
    ''' Puts a texture on a solid at once: the material is made from the texture file (under the
    ''' texture folder for names starting with ".\") when the model does not hold it yet.
    ''' </summary>
    Public Sub psApplyMaterialNow(ps As Object, textureName As String, partName As String, scaleX As Double, scaleY As Double)
        If textureName Is Nothing OrElse textureName = "" Then Exit Sub
        Dim matName As String = replaceMaterialName(textureName)
        If getMatByName(Model1, matName).Count = 0 Then
            Dim filePath As String = replaceMaterialNameBack(matName)
            If filePath.StartsWith(".\") Then filePath = globalVars.texturePathName & Mid(filePath, 2)
            If Not File.Exists(filePath) Then Exit Sub
            Dim mat As New Material(matName, Color.FromArgb(100, 100, 100), Color.White, 1, DirectCast(Bitmap.FromFile(filePath, True), Bitmap))
            modelMaterialAdd(Model1, mat)
        End If
        pmAndpbApplyMaterial(ps, matName, 1, scaleX, scaleY)
    End Sub

    ''' <summary>
    ''' Registers the panel texture of a materialset as a material of the viewport; with
    ''' withImage the picture is also put into the material list of the ribbon.
    ''' </summary>
    Public Sub addNewMaterial(vp As Object, ms As Materialsets, withImage As Boolean)
        If ms Is Nothing OrElse ms.materialPanelTexture Is Nothing OrElse ms.materialPanelTexture = "" Then Exit Sub
        Dim matName As String = replaceMaterialName(ms.materialPanelTexture)
        If getMatByName(vp, matName).Count > 0 Then Exit Sub
        Dim filePath As String = ms.materialPanelTexture
        If filePath.StartsWith(".\") Then filePath = globalVars.texturePathName & Mid(filePath, 2)
        If Not File.Exists(filePath) Then Exit Sub
        Dim bmp As Bitmap = DirectCast(Bitmap.FromFile(filePath, True), Bitmap)
        modelMaterialAdd(vp, New Material(matName, Color.FromArgb(100, 100, 100), Color.White, 1, bmp))
        If withImage Then
            ImageList2.Images.Add(New Bitmap(bmp, 50, 50))
            ms.materialImageListID = ImageList2.Images.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' Gives the entity at entityID the texture file texturePath.
    ''' </summary>
    Public Sub changeMatOnEntity(texturePath As String, entityID As Integer)
        If entityID < 0 Or entityID >= Model1.Entities.Count Then Exit Sub
        psApplyMaterialNow(Model1.Entities(entityID), texturePath, "", 1, 1)
    End Sub

    ''' <summary>
    ''' Gives part type partTypeID of the active cabinet the board, veneers, surfaces and edges of
    ''' the materialset named matsetName.
    ''' </summary>
    Public Sub changeMatsetPartType(matsetName As String, partTypeID As Integer)
        Dim ms As Materialsets = globalVars.cabMaterialsetList.Find(Function(m) m.materialName = matsetName)
        If ms Is Nothing Then Exit Sub
        Dim pt As PartTypes = globalVars.cabParameterList(globalVars.cabParameterActive).partType.Find(Function(p) p.partTypeID = partTypeID)
        If pt Is Nothing Then Exit Sub
        pt.partTypePanel = ms.materialPanel
        pt.partTypeVeneerInside = ms.materialVeneerInside
        pt.partTypeVeneerOutside = ms.materialVeneerOutside
        pt.partTypeSurfaceInside = ms.materialSurfaceInside
        pt.partTypeSurfaceOutside = ms.materialSurfaceOutside
        pt.partTypeEdgeFront = ms.materialEdgeFront
        pt.partTypeEdgeBack = ms.materialEdgeBack
        pt.partTypeEdgeLeft = ms.materialEdgeLeft
        pt.partTypeEdgeRight = ms.materialEdgeRight
        pt.partTypeMaterialName = ms.materialPanelTexture
    End Sub

    ''' <summary>
    ''' Boards of cabinet cabID whose panel is a variable material ("$P1$" ...) take the thickness
    ''' and texture set for that variable in the cabinet (varMatThickness, varMatTexture).
    ''' </summary>
    Public Sub useVarMaterial(cabID As Integer)
        Dim cab As cabParameter = globalVars.cabParameterList(cabID)
        For Each p In cab.partType.Where(Function(a) a.partTypePanel IsNot Nothing AndAlso a.partTypePanel.panelName IsNot Nothing AndAlso a.partTypePanel.panelName.StartsWith("$") AndAlso a.partTypePanel.panelName.EndsWith("$")).ToList
            Dim varID As Integer = CInt(Val(Mid(p.partTypePanel.panelName, 3)))
            If varID < 0 Or varID >= cab.varMatThickness.Length Then Continue For
            If cab.varMatThickness(varID) > 0 Then
                p.partTypeThickness = cab.varMatThickness(varID)
                p.partTypeThicknessGes = cab.varMatThickness(varID)
            End If
            If cab.varMatTexture(varID) <> "" Then
                p.partTypeMaterialName = cab.varMatTexture(varID)
                p.partTypeTexture = cab.varMatTexture(varID)
            End If
        Next
    End Sub

    ' ---- putting parts into the model ----

    ''' <summary>
    ''' Tags a drawn part (mesh, brep or solid) with its partDetails and records it in partList:
    ''' type, entity index, name, sizes, angles and area; partIDStr is the part's key. The
    ''' part-list reference "cabinet_row" (both from 1) is the row of the part with that key in the
    ''' active cabinet, else the next row.
    ''' </summary>
    Public Sub Model1pmEntities(pm As Object, partTyp As Integer, entityID As Integer, partNameUsed As String, partLength As Double, partWidth As Double,
                                partThickness As Double, angleL As Double, angleR As Double, angleF As Double, angleB As Double, panelAreaID As Integer,
                                Optional partIDStr As String = "")
        Dim pd As New partDetails(partTyp, entityID, partNameUsed, partLength, partWidth, partThickness, angleL, angleR, angleF, angleB, panelAreaID, partIDStr)
        Dim partRows As List(Of cabParts) = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList
        Dim row As Integer = partRows.Count
        If partIDStr <> "" Then
            Dim found As Integer = partRows.FindIndex(Function(p) p.idPartStr = partIDStr)
            If found >= 0 Then row = found + 1
        End If
        pd.partIDPartlistStr = (globalVars.cabParameterActive + 1) & "_" & row
        If pm.MaterialName IsNot Nothing Then pd.partTextureName = pm.MaterialName
        pm.EntityData = pd
        globalVars.partList.Add(pd)
    End Sub

    ''' <summary>
    ''' Adds a mesh to the model on the layer with the colour; area boxes ("CA", "CI") are listed
    ''' in cabIDsCA and cabIDsCI.
    ''' </summary>
    Public Sub Model1EntitiesAddMesh(pm As Object, layerIndex As Integer, col As Color, partName As String)
        Model1.Entities.Add(pm, layerIndex, col)
    End Sub

    Public Sub Model1EntitiesAddSolid(ps As Object, layerIndex As Integer, col As Color, partName As String)
        Model1.Entities.Add(ps, layerIndex, col)
    End Sub

    Public Sub Model1EntitiesAddBRep(pb As Object, layerIndex As Integer, col As Color, partName As String)
        Model1.Entities.Add(pb, layerIndex, col)
    End Sub

    ''' <summary>
    ''' Adds a mesh to the model on layer layerIndex; helper geometry for collisions (10011) is
    ''' added hidden on the default layer.
    ''' </summary>
    Public Sub addMeshToViewport(pm As Object, Optional layerIndex As Integer = 0)
        If layerIndex >= 10000 Then
            pm.Visible = False
            Model1.Entities.Add(pm, 0)
        Else
            Model1.Entities.Add(pm, layerIndex)
        End If
    End Sub

    ''' <summary>
    ''' Turns an entity drawn for the active cabinet by the cabinet's angle on its wall
    ''' (cabPosAngle, degrees) about the wall origin.
    ''' </summary>
    Public Sub rotateMeshToWall(ent As Object)
        rotateObjectInModel1(0, ent)
    End Sub

    Public Sub rotateObjectInModel1(mode As Integer, ent As Object)
        Dim cab As cabParameter = globalVars.cabParameterList(globalVars.cabParameterActive)
        If cab.cabPosAngle = 0 Then Exit Sub
        Dim origin As vec3DTC = If(cab.cabWallOrigin, New vec3DTC(0, 0, 0))
        ent.Rotate(cab.cabPosAngle * Math.PI / 180, New Vector3D(0, 0, 1), New Point3D(origin.x, origin.y, origin.z))
    End Sub

    ''' <summary>
    ''' Turns the entities of the cabinets on the left end (from firstPartLeft on) by angleDeg
    ''' about the left front corner of the active cabinet.
    ''' </summary>
    Public Sub rotateEntitiesOnLeft(angleDeg As Double)
        Dim cab As cabParameter = globalVars.cabParameterList(globalVars.cabParameterActive)
        Dim firstID As Integer = Math.Max(cabDrawing.firstPartLeft + 1, 0)
        For i As Integer = firstID To Model1.Entities.Count - 1
            Model1.Entities(i).Rotate(angleDeg * Math.PI / 180, New Vector3D(0, 0, 1), New Point3D(cab.cabPosXprop, cab.cabPosYprop, cab.cabPosZprop))
        Next
    End Sub

    ''' <summary>
    ''' Draws one board of the cabinet: a box of its size at its place, then the texture of its part
    ''' type (findPanelTexture), its tag (addPartDetails) and the model with front, interior and
    ''' area handling (addPartToModel); boards join the part list, area boxes ("CA", "CI") do not.
    ''' </summary>
    Public Sub drawPanel3DMergeMesh(vertexCurveListBottom As List(Of vec3DTC), vertexCurveListTop As List(Of vec3DTC), partOrientation As String,
                                    partLength As Double, partWidth As Double, partThickness As Double,
                                    angleL As Double, angleR As Double, angleF As Double, angleB As Double,
                                    posX As Double, posY As Double, posZ As Double, panelLX As Double, panelLY As Double, panelLZ As Double,
                                    panelID As Integer, panelName As String, partTyp As Integer, partSubType As Integer, panelAreaID As Integer,
                                    rotAngle As Double, rotAxisX As Double, rotAxisY As Double, rotAxisZ As Double, panelTexture As String)
        If panelLX <= 0 Or panelLY <= 0 Or panelLZ <= 0 Then Exit Sub
        Dim pm As Object = Mesh.CreateBox(panelLX, panelLY, panelLZ)
        pm.Translate(posX, posY, posZ)
        If rotAngle <> 0 And (rotAxisX <> 0 Or rotAxisY <> 0 Or rotAxisZ <> 0) Then
            pm.Rotate(rotAngle * Math.PI / 180, New Vector3D(rotAxisX, rotAxisY, rotAxisZ), New Point3D(posX, posY, posZ))
        End If
        Dim panelNameUsed As String = Split(panelName, "\")(0)
        globalVars.activePartName = panelNameUsed
        Dim grainIsRotated As Boolean = False
        Dim panelSubTypeUsed As Integer = partSubType
        Dim useOriWall As Boolean = True
        Dim wallInvisible As Boolean = False
        Dim partIDStrUsed As String = ""
        Dim rows As List(Of cabParts) = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList
        Dim partRow As cabParts = rows.Find(Function(p) p.idPartprop = panelID And p.partName = panelName)
        If partRow IsNot Nothing Then
            partIDStrUsed = partRow.idPartStr
            grainIsRotated = partRow.partGrainRotated
        Else
            ' A new board's id is the row it takes in the part list (the connection areas read the
            ' row by it).
            panelID = rows.Count
        End If
        findPanelTexture(pm, panelName, panelNameUsed, panelTexture, partOrientation, panelLX, panelLY, panelLZ, panelAreaID, grainIsRotated,
                         panelSubTypeUsed, partTyp, partSubType, partThickness)
        addPartDetails(pm, panelName, panelNameUsed, partTyp, panelID, partLength, partWidth, partThickness, angleL, angleR, angleF, angleB,
                       panelAreaID, partSubType, useOriWall, wallInvisible, partIDStrUsed)
        Dim partListHeight As Double = panelLZ, partListWidth As Double = panelLX
        Dim partListPX As Double = posX, partListPY As Double = posY, partListPZ As Double = posZ
        Dim idEdgeV As Integer = 0, idEdgeH As Integer = 0, idEdgeL As Integer = 0, idEdgeR As Integer = 0
        Dim partlistADD As Integer = 1
        addPartToModel(pm, panelName, panelNameUsed, panelAreaID, partListHeight, partListWidth, partListPX, partListPY, partListPZ,
                       idEdgeV, idEdgeH, idEdgeL, idEdgeR, partThickness, panelLX, partlistADD, useOriWall, panelTexture)
        If partRow Is Nothing And panelName <> "CA" And panelName <> "CI" Then
            cabDrawing.addDrawnPartToPartList(vertexCurveListBottom, vertexCurveListTop, panelID, panelAreaID, panelLX, panelLY, panelLZ, posX, posY, posZ,
                                              angleL, angleR, angleF, angleB, partOrientation, panelName, partTyp, partSubType, partThickness, partLength, partWidth, grainIsRotated, panelTexture)
        End If
        ' drawPart numbers the next board lastDrawnPartID + 1, the next row.
        globalVars.lastDrawnPartID = rows.Count - 1
    End Sub

    ''' <summary>
    ''' A board from one outline (used for both faces).
    ''' </summary>
    Public Sub drawPanel3D(polygonList As List(Of vec3DTC), partOrientation As String, partLength As Double, partWidth As Double, partThickness As Double,
                           angleL As Double, angleR As Double, angleF As Double, angleB As Double, posX As Double, posY As Double, posZ As Double,
                           panelLX As Double, panelLY As Double, panelLZ As Double, panelID As Integer, panelName As String, partTyp As Integer, panelAreaID As Integer)
        drawPanel3DMergeMesh(polygonList, polygonList, partOrientation, partLength, partWidth, partThickness, angleL, angleR, angleF, angleB,
                             posX, posY, posZ, panelLX, panelLY, panelLZ, panelID, panelName, partTyp, 0, panelAreaID, 0, 0, 0, 0, "")
    End Sub

    ''' <summary>
    ''' Arrow (shaft arrowL1 by arrowRad1, head arrowL2 by arrowRad2) from arrowStart in direction
    ''' arrowDir3D, turned by arrowRotate about its own axis; tagged with arrowName and listed in
    ''' cabIDsArrow.
    ''' </summary>
    Public Sub drawArrow(arrowStart As Point3D, arrowL1 As Double, arrowL2 As Double, arrowRad1 As Double, arrowRad2 As Double, arrowDir3D As Vector3D,
                         arrowName As String, arrowRotate As Double)
        Dim arrow As Mesh = Mesh.CreateArrow(arrowStart, arrowDir3D, arrowRad1, arrowL1, arrowRad2, arrowL2, 12, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.None)
        If arrowRotate <> 0 Then arrow.Rotate(arrowRotate, arrowDir3D, arrowStart)
        arrow.EntityData = New partDetails(0, 0, arrowName, 0, 0, 0, 0, 0, 0, 0, -1, arrowStart.X, arrowStart.Y, arrowStart.Z)
        Model1.Entities.Add(arrow, 0, Color.FromArgb(255, 255, 140, 0))
        globalVars.cabIDsArrow.Add(Model1.Entities.Count - 1)
        If Not globalVars.visibleArrow Then arrow.Visible = False
    End Sub

    ''' <summary>
    ''' Shows a front open: a left door (name with "DOL") swings 90 degrees about its left edge, a
    ''' right door ("DOR") about its right edge, a flap about its top edge, a drawer front comes out
    ''' by its height. The movement is kept (lastDoorAngle/Axis, lastDrawerVector) so handles and
    ''' profiles drawn after it follow.
    ''' </summary>
    Public Sub drawOpenFront(pm As Object, partName As String, panelAreaID As Integer, partListHeight As Double, partListWidth As Double,
                             partListPX As Double, partListPY As Double, partListPZ As Double, idEdgeV As Integer, idEdgeH As Integer, idEdgeL As Integer,
                             idEdgeR As Integer, partThickness As Double, panelLX As Double)
        If Not globalVars.openFront Then Exit Sub
        lastFrontIDEntity = Model1.Entities.Count - 1
        Dim frontName As String = If(TypeOf pm.EntityData Is partDetails, CType(pm.EntityData, partDetails).partNameprop, "")
        Dim fullName As String = If(partName, "")
        lastDrawerVector = New Vector3D(0, 0, 0)
        lastDoorAngle = 0
        If frontName = cabConstants.nameDrawerFront Then
            lastDrawerVector = New Vector3D(0, -Math.Max(partListHeight, 200), 0)
            pm.Translate(lastDrawerVector)
        ElseIf frontName = cabConstants.nameKlappe Then
            lastDoorAngle = -Math.PI / 2
            lastDoorAxis = New Point3D(pm.BoxMin.X, pm.BoxMin.Y, pm.BoxMax.Z)
            pm.Rotate(lastDoorAngle, New Vector3D(1, 0, 0), lastDoorAxis)
        ElseIf fullName.Contains("DOR") Or frontName = cabConstants.nameDoorRight Then
            lastDoorAngle = Math.PI / 2
            lastDoorAxis = New Point3D(pm.BoxMax.X, pm.BoxMin.Y, pm.BoxMin.Z)
            pm.Rotate(lastDoorAngle, New Vector3D(0, 0, 1), lastDoorAxis)
        ElseIf fullName.Contains("DOL") Or frontName = cabConstants.nameDoorLeft Then
            lastDoorAngle = -Math.PI / 2
            lastDoorAxis = New Point3D(pm.BoxMin.X, pm.BoxMin.Y, pm.BoxMin.Z)
            pm.Rotate(lastDoorAngle, New Vector3D(0, 0, 1), lastDoorAxis)
        End If
    End Sub

    ''' <summary>
    ''' Reads an OBJ file, turns it by the three angles (about X, Y, Z), fits it into the box
    ''' (minX, minY, minZ)-(maxX, maxY, maxZ), colours it and adds it with the name as tag.
    ''' </summary>
    Public Sub importOBJ(pathOBJ As String, partName As String, rotX As Double, rotY As Double, rotZ As Double,
                         minX As Double, minY As Double, minZ As Double, maxX As Double, maxY As Double, maxZ As Double, col As Color)
        If Not File.Exists(pathOBJ) Then Exit Sub
        Dim reader As New ReadOBJ(pathOBJ)
        reader.DoWork()
        If reader.Entities Is Nothing Then Exit Sub
        addImported(reader.Entities, partName, rotX, rotY, rotZ, col, True, minX, minY, minZ, maxX, maxY, maxZ)
    End Sub

    ''' <summary>
    ''' Reads a model file of the CAD control (.eye, a handle), turns it by rotX about X and rotY
    ''' about Z and puts it at (posX, posY, posZ).
    ''' </summary>
    Public Sub importEYE(pathEYE As String, rotX As Double, rotY As Double, posX As Double, posY As Double, posZ As Double)
        If Not File.Exists(pathEYE) Then Exit Sub
        Dim reader As New ReadFile(pathEYE)
        reader.DoWork()
        If reader.Entities Is Nothing Then Exit Sub
        addImported(reader.Entities, cabConstants.nameHandle, rotX, 0, rotY, Color.FromArgb(255, 100, 100, 100), False, posX, posY, posZ, 0, 0, 0)
    End Sub

    Private Sub addImported(ents As IEnumerable(Of Entity), partName As String, rotX As Double, rotY As Double, rotZ As Double, col As Color,
                            fitIntoBox As Boolean, x0 As Double, y0 As Double, z0 As Double, x1 As Double, y1 As Double, z1 As Double)
        Dim firstID As Integer = Model1.Entities.Count
        For Each ent As Entity In ents
            If rotX <> 0 Then ent.Rotate(rotX, New Vector3D(1, 0, 0))
            If rotY <> 0 Then ent.Rotate(rotY, New Vector3D(0, 1, 0))
            If rotZ <> 0 Then ent.Rotate(rotZ, New Vector3D(0, 0, 1))
            ent.EntityData = New partDetails(0, 0, partName, 0, 0, 0, 0, 0, 0, 0, -1)
            Model1.Entities.Add(ent, 0, col)
        Next
        If Model1.Entities.Count = firstID Then Exit Sub
        Model1.Entities.Regen()
        Dim bMinX As Double = Double.MaxValue, bMinY As Double = Double.MaxValue, bMinZ As Double = Double.MaxValue
        Dim bMaxX As Double = Double.MinValue, bMaxY As Double = Double.MinValue, bMaxZ As Double = Double.MinValue
        For i As Integer = firstID To Model1.Entities.Count - 1
            Dim e As Entity = Model1.Entities(i)
            bMinX = Math.Min(bMinX, e.BoxMin.X) : bMinY = Math.Min(bMinY, e.BoxMin.Y) : bMinZ = Math.Min(bMinZ, e.BoxMin.Z)
            bMaxX = Math.Max(bMaxX, e.BoxMax.X) : bMaxY = Math.Max(bMaxY, e.BoxMax.Y) : bMaxZ = Math.Max(bMaxZ, e.BoxMax.Z)
        Next
        For i As Integer = firstID To Model1.Entities.Count - 1
            Dim e As Entity = Model1.Entities(i)
            If fitIntoBox AndAlso bMaxX > bMinX AndAlso bMaxY > bMinY AndAlso bMaxZ > bMinZ Then
                e.Translate(-bMinX, -bMinY, -bMinZ)
                e.Scale((x1 - x0) / (bMaxX - bMinX), (y1 - y0) / (bMaxY - bMinY), (z1 - z0) / (bMaxZ - bMinZ))
                e.Translate(x0, y0, z0)
            Else
                e.Translate(x0 - bMinX, y0 - bMinY, z0 - bMinZ)
            End If
        Next
        Model1.Entities.Regen()
    End Sub

    ''' <summary>
    ''' The sloped ceiling on the left: from height slSZ at the left wall up to the room height at
    ''' slSX, over the room depth. Nothing when the slope is shorter than 5.
    ''' </summary>
    Public Sub drawRoofSlopeL()
        drawRoofSlope(cabDimensions.slSX, cabDimensions.slSZ, False)
    End Sub

    Public Sub drawRoofSlopeR()
        drawRoofSlope(cabDimensions.srSX, cabDimensions.srSZ, True)
    End Sub

    Private Sub drawRoofSlope(slopeLength As Double, startHeight As Double, fromRight As Boolean)
        If slopeLength < 5 Or startHeight >= cabDimensions.roomHeight Then Exit Sub
        Dim rise As Double = cabDimensions.roomHeight - startHeight
        Dim width As Double = Math.Sqrt(slopeLength * slopeLength + rise * rise)
        Dim depth As Double = Math.Max(cabDimensions.roomDepth1, cabDimensions.roomDepth2)
        Dim roof As Mesh = Mesh.CreateBox(width, depth, 1)
        roof.Rotate(-Math.Atan2(rise, slopeLength), New Vector3D(0, 1, 0))
        If fromRight Then
            roof.Rotate(Math.PI, New Vector3D(0, 0, 1))
            roof.Translate(cabDimensions.roomWidth, 0, startHeight)
        Else
            roof.Translate(0, -depth, startHeight)
        End If
        roof.EntityData = New partDetails(0, 0, cabConstants.nameCeiling, width, depth, 1, 0, 0, 0, 0, -1)
        Model1.Entities.Add(roof, 0, Color.FromArgb(60, 200, 200, 200))
    End Sub

    ''' <summary>
    ''' Side section for the 2D drawing: a part of the plan that the cut at X = cutX meets is drawn
    ''' as the outline of its depth and height, moved to the right by moveX (Y becomes the
    ''' horizontal, from the cabinet front). Layer colour by the part type's group as in the top
    ''' section.
    ''' </summary>
    Private Sub drawSideFlat(entC As Integer, cutX As Integer, moveX As Integer, arrayDims() As Integer, arrayDimsH() As Integer)
        If entC < 0 Or entC >= Model1.Entities.Count Then Exit Sub
        Dim ent As Entity = Model1.Entities(entC)
        Dim pd As partDetails = findPartDetailsOfEntity(ent)
        If pd Is Nothing OrElse pd.partNameprop = "" OrElse pd.partTextureName = "__EDGE__" Then Exit Sub
        Dim ids() As String = Split(pd.partIDPartlistStr, "_")
        If ids.Length < 2 Then Exit Sub
        If ent.BoxMin.X > cutX Or ent.BoxMax.X < cutX Then Exit Sub
        Dim cabIdx As Integer = CInt(Val(ids(0))) - 1
        If cabIdx < 0 Or cabIdx >= globalVars.cabParameterList.Count Then Exit Sub
        Dim frontY As Double = globalVars.cabParameterList(cabIdx).cabPosYprop
        Dim h0 As Double = moveX + (frontY - ent.BoxMax.Y), h1 As Double = moveX + (frontY - ent.BoxMin.Y)
        Dim v0 As Double = ent.BoxMin.Z, v1 As Double = ent.BoxMax.Z
        Dim col As Color = If(pd.partNameprop = "hole", Color.Orange, Color.Green)
        For Each ln As Line In {New Line(h0, v0, 0, h1, v0, 0), New Line(h1, v0, 0, h1, v1, 0), New Line(h1, v1, 0, h0, v1, 0), New Line(h0, v1, 0, h0, v0, 0)}
            Model1.Entities.Add(ln, 0, col)
        Next
    End Sub

    ' ---- part list ----

    ''' <summary>
    ''' The value of one column token of a part-list layout for a part row: a number is the column
    ''' of partListArray, "a&amp;b" joins two columns, "-1:text" is the fixed text.
    ''' </summary>
    Private Function partListValue(partRow As String(), token As String) As String
        If token.StartsWith("-1:") Then Return Mid(token, 4)
        Dim value As String = ""
        For Each col As String In Split(token, "&")
            Dim c As Integer = CInt(Val(col))
            If c >= 0 And c < partRow.Length AndAlso partRow(c) IsNot Nothing Then value &= partRow(c)
        Next
        Return value
    End Function

    ''' <summary>
    ''' The column tokens of a layout (the part before the first "/").
    ''' </summary>
    Private Function partListTokens(layoutStr As String) As String()
        Return Split(Split(layoutStr, "/")(0), ";")
    End Function

    ''' <summary>
    ''' The rows of the part list: every named part of every cabinet, in cabinet order.
    ''' </summary>
    Private Function partListParts() As List(Of cabParts)
        Dim parts As New List(Of cabParts)
        For Each cab As cabParameter In globalVars.cabParameterList
            parts.AddRange(cab.cabPartList.Where(Function(p) p.partListArray(1) IsNot Nothing AndAlso p.partListArray(1) <> "" AndAlso p.partName <> "CA" AndAlso p.partName <> "CI"))
        Next
        Return parts
    End Function

    ''' <summary>
    ''' Shows the part list in DataGridView1 with the columns of a layout (see partListValue); the
    ''' headers come from partListHeader. A fourth layout flag of 1 ("columns/a/b/c/1") puts a
    ''' cabinet row, its number alone, before the parts of each cabinet (the Valmetra P rows).
    ''' idsInGrid keeps each row's part ID ("cabinet_part", "" for a cabinet row) and
    ''' partCountExport the number of part rows.
    ''' </summary>
    Public Sub fillPartListInGrid(layoutStr As String)
        Dim tokens As String() = partListTokens(layoutStr)
        DataGridView1.Rows.Clear()
        DataGridView1.Columns.Clear()
        idsInGrid.Clear()
        For i As Integer = 0 To tokens.Length - 1
            Dim header As String = ""
            If Not tokens(i).StartsWith("-1:") Then
                Dim c As Integer = CInt(Val(Split(tokens(i), "&")(0)))
                If c >= 0 And c < cabConstants.partListHeader.Length Then header = cabConstants.partListHeader(c)
            End If
            DataGridView1.Columns.Add("col" & i, header)
        Next
        Dim cabinetRows As Boolean = Split(layoutStr & "////", "/")(4) = "1"
        Dim lastCabinet As Integer = -1
        For Each p As cabParts In partListParts()
            Dim cabinet As Integer = globalVars.cabParameterList.FindIndex(Function(c) c.cabPartList.Contains(p))
            If cabinetRows And cabinet <> lastCabinet Then
                DataGridView1.Rows.Add((cabinet + 1).ToString)
                idsInGrid.Add("")
                lastCabinet = cabinet
            End If
            Dim values(tokens.Length - 1) As Object
            For i As Integer = 0 To tokens.Length - 1
                values(i) = partListValue(p.partListArray, tokens(i))
            Next
            DataGridView1.Rows.Add(values)
            idsInGrid.Add(p.partListArray(36))
        Next
        globalVars.partCountExport = idsInGrid.Where(Function(id) id <> "").Count
    End Sub

    ''' <summary>
    ''' The grid with the layout the part-list combo (ComboBox2) names; other names show the full
    ''' part list.
    ''' </summary>
    Public Sub fillPartlist()
        Dim layoutStr As String = excelStuecklisteStr
        Select Case ComboBox2.Text
            Case "Schreiners Büro" : layoutStr = schreinersBueroStr
            Case "HHOS" : layoutStr = HHOSStr
            Case "HHOSBitmuster" : layoutStr = HHOSBitmusterStr
            Case "Triviso" : layoutStr = TrivisoStr
            Case "Schnittprofit_Nesting" : layoutStr = schnittprofitNestingStr
            Case globalVars.useLanguage.Materialschema : layoutStr = MatSchemaStuecklisteStr
        End Select
        fillPartListInGrid(layoutStr)
    End Sub

    ''' <summary>
    ''' Writes the part list of all cabinets to a CSV file (";"-separated, a header line, the full
    ''' column layout).
    ''' </summary>
    Public Sub writeCSV(fileName As String)
        writePartList(fileName, excelStuecklisteStr, True)
    End Sub

    Private Sub writePartList(fileName As String, layoutStr As String, withHeader As Boolean)
        Dim tokens As String() = partListTokens(layoutStr)
        Using w As New StreamWriter(fileName, False, System.Text.Encoding.Default)
            If withHeader Then
                w.WriteLine(String.Join(";", tokens.Select(Function(t) If(t.StartsWith("-1:"), "", cabConstants.partListHeader(CInt(Val(Split(t, "&")(0))))))))
            End If
            For Each p As cabParts In partListParts()
                w.WriteLine(String.Join(";", tokens.Select(Function(t) partListValue(p.partListArray, t))))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' The corpora list (corpora.txt beside the program) in the corpora layout; without the CNC
    ''' folder column set when the CNC files are not kept in folders.
    ''' </summary>
    Public Sub writeCorpora(withDirectoryCNC As Boolean)
        writePartList(Application.StartupPath & "\corpora.txt", If(withDirectoryCNC, corporaExportStr, corporaExportStrNoDirCNC), False)
    End Sub

    ''' <summary>
    ''' Labels the part-list row of a part in the exploded view: its row number, name and size, in
    ''' a column right of cabinet cabID, one line per counter.
    ''' </summary>
    Public Sub drawPartlist(cabID As Integer, partRowIndex As Integer, counter As Integer, labelText As String)
        Dim cab As cabParameter = globalVars.cabParameterList(cabID)
        If partRowIndex < 0 Or partRowIndex >= cab.cabPartList.Count Then Exit Sub
        Dim row As String() = cab.cabPartList(partRowIndex).partListArray
        Dim text As String = row(36) & "  " & row(1) & "  " & row(2) & " x " & row(3) & " x " & row(4)
        If labelText <> "" Then text = labelText & "  " & text
        addPartlistLabel(cab, counter, text)
    End Sub

    ''' <summary>
    ''' The hardware rows (part type 990 and above) of cabinet cabID below the part rows.
    ''' </summary>
    Public Sub drawPartlistHardware(cabID As Integer, counterStart As Integer)
        Dim cab As cabParameter = globalVars.cabParameterList(cabID)
        Dim counter As Integer = counterStart
        For Each p As cabParts In cab.cabPartList.Where(Function(a) a.partType >= 990)
            addPartlistLabel(cab, counter, p.partListArray(0) & " x " & p.partListArray(1))
            counter += 1
        Next
    End Sub

    Private Sub addPartlistLabel(cab As cabParameter, counter As Integer, text As String)
        Dim ltxt As New LeaderAndText(New Point3D(cab.cabPosXprop + cab.cabParaWidthprop + 300, cab.cabPosYprop, cab.cabParaHeightprop - counter * 60),
                                      text, New Font("Tahoma", 9), Color.White, New Vector2D(0, 0))
        ltxt.FillColor = Color.FromArgb(0, 0, 0, 0)
        ltxt.Color = Color.FromArgb(255, 55, 55, 55)
        Model1.ActiveViewport.Labels.Add(ltxt)
    End Sub

    ' ---- files ----

    ''' <summary>
    ''' Opens a written DXF drawing in the 2D CAD program set in INI CAD/2DEXE, if it is there.
    ''' </summary>
    Public Sub start2DDXF(fileName As String)
        If tc2DCAD_EXE <> "" AndAlso File.Exists(tc2DCAD_EXE) AndAlso File.Exists(fileName) Then
            Process.Start(tc2DCAD_EXE, """" & fileName & """")
        End If
    End Sub

    ''' <summary>
    ''' Marks a written DXF as drawn in millimetres: the header variable $INSUNITS becomes 4 (added
    ''' to the HEADER section when missing).
    ''' </summary>
    Public Sub dxfChangeHeader(fileName As String)
        If Not File.Exists(fileName) Then Exit Sub
        Dim lines As New List(Of String)(File.ReadAllLines(fileName, System.Text.Encoding.Default))
        Dim idx As Integer = lines.FindIndex(Function(l) l.Trim = "$INSUNITS")
        If idx >= 0 And idx + 2 < lines.Count Then
            lines(idx + 2) = "4"
        Else
            Dim headerIdx As Integer = lines.FindIndex(Function(l) l.Trim = "HEADER")
            If headerIdx < 0 Then Exit Sub
            lines.InsertRange(headerIdx + 1, {"  9", "$INSUNITS", " 70", "4"})
        End If
        File.WriteAllLines(fileName, lines, System.Text.Encoding.Default)
    End Sub

    ''' <summary>
    ''' One picture per cabinet: fileTemplate with "$$$" replaced by the cabinet number; the other
    ''' cabinets are hidden while it is taken.
    ''' </summary>
    Public Sub saveScreenshots(fileTemplate As String, perCabinet As Boolean)
        Dim cabCount As Integer = globalVars.cabParameterList.Count
        For i As Integer = 0 To If(perCabinet, cabCount - 1, 0)
            For j As Integer = 0 To cabCount - 1
                Dim cab As cabParameter = globalVars.cabParameterList(j)
                For k As Integer = Math.Max(cab.cabFirstPartID, 0) To Math.Min(cab.cabLastPartID, Model1.Entities.Count - 1)
                    Model1.Entities(k).Visible = (Not perCabinet) Or (j = i)
                Next
            Next
            Model1.ZoomFit()
            Model1.RenderToBitmap(New Size(Math.Max(Model1.Width, 1), Math.Max(Model1.Height, 1))).Save(Replace(fileTemplate, "$$$", CStr(i + 1)), System.Drawing.Imaging.ImageFormat.Jpeg)
        Next
        For Each ent As Entity In Model1.Entities
            ent.Visible = True
        Next
        Model1.Invalidate()
    End Sub

    ''' <summary>
    ''' Packs what the hotline needs into backup\hotline.zip: the current project (saved as
    ''' temp.tc3d), the INI and the start log.
    ''' </summary>
    Public Sub addFilesToZip()
        Dim zipPath As String = Application.StartupPath & "\backup\hotline.zip"
        Directory.CreateDirectory(Path.GetDirectoryName(zipPath))
        If File.Exists(zipPath) Then File.Delete(zipPath)
        changeVarsUI.saveTC3D(-1, 3)
        Using zip As System.IO.Compression.ZipArchive = System.IO.Compression.ZipFile.Open(zipPath, System.IO.Compression.ZipArchiveMode.Create)
            For Each f As String In {Application.StartupPath & "\temp.tc3d", globalVars.iniTelteDex, Application.StartupPath & "\TCProtokoll.log"}
                If File.Exists(f) Then System.IO.Compression.ZipFileExtensions.CreateEntryFromFile(zip, f, Path.GetFileName(f))
            Next
        End Using
    End Sub

    ' ---- library ----

    ''' <summary>
    ''' With the library switched to hinges or drawers, their library (cabCNCHingesList /
    ''' cabCNCDrawersList) is read from the hardware catalogue before the library folder is listed.
    ''' loadHardware leaves the lists and the ribbon's drop-downs as they are when there is no
    ''' catalogue file.
    ''' </summary>
    Public Sub fillLibraryHinges()
        changeVarsUI.loadHardware()
    End Sub

    Public Sub fillLibraryDrawers()
        changeVarsUI.loadHardware()
    End Sub

    ' ---- items of the ribbon and the radial menus ----

    ''' <summary>
    ''' File menu: new project, open a project, load a cabinet into the project, save the project,
    ''' save the active cabinet, save the start layout (tcStart.tc3d).
    ''' </summary>
    Private Sub ButtonNew_Click(sender As Object, e As EventArgs) Handles ButtonNew.Click
        allImports.newProject()
    End Sub

    Private Sub ButtonItem9_Click(sender As Object, e As EventArgs) Handles ButtonItem9.Click
        changeVarsUI.loadTC3D()
    End Sub

    ''' <summary>
    ''' LoadCabinet only adds the cabinet to the list and makes it active, so it is drawn here.
    ''' </summary>
    Private Sub ButtonItem157_Click(sender As Object, e As EventArgs) Handles ButtonItem157.Click
        changeVarsUI.loadTC3Dcabinet()
        drawCabinetLocal(0)
    End Sub

    Private Sub ButtonItem47_Click(sender As Object, e As EventArgs) Handles ButtonItem47.Click
        changeVarsUI.saveTC3D()
    End Sub

    Private Sub ButtonItem99_Click(sender As Object, e As EventArgs) Handles ButtonItem99.Click
        changeVarsUI.saveTC3D(globalVars.cabParameterActive)
    End Sub

    Private Sub ButtonItem198_Click(sender As Object, e As EventArgs) Handles ButtonItem198.Click
        changeVarsUI.saveTC3D(-1, 1)
    End Sub

    ''' <summary>
    ''' Undo and redo; the session switches the two items on and off as its stacks fill and empty.
    ''' </summary>
    Private Sub ButtonItem116_Click(sender As Object, e As EventArgs) Handles ButtonItem116.Click
        session.Undo()
    End Sub

    Private Sub ButtonItem48_Click(sender As Object, e As EventArgs) Handles ButtonItem48.Click
        session.Redo()
    End Sub

    ''' <summary>
    ''' The settings buttons of the ribbon groups and the details items of the radial menus. The
    ''' Settings dialogs fill their grid on Load from the active cabinet (and the picked area or
    ''' front); the wooden drawer dialog is told first that it edits the interior drawer.
    ''' </summary>
    Private Sub ButtonItem84_Click(sender As Object, e As EventArgs) Handles ButtonItem84.Click, RadialMenuCabDetails.Click
        SettingsCabinet.Show()
    End Sub

    Private Sub RadialMenuAreaDetails_Click(sender As Object, e As EventArgs) Handles RadialMenuAreaDetails.Click
        SettingsArea.Show()
    End Sub

    Private Sub RadialMenuFrontDetails_Click(sender As Object, e As EventArgs) Handles RadialMenuFrontDetails.Click
        SettingsFront.Show()
    End Sub

    Private Sub ButtonItem113_Click(sender As Object, e As EventArgs) Handles ButtonItem113.Click, RadialMenuBackDetails.Click
        SettingsBack.Show()
    End Sub

    Private Sub RadialMenuEndDetails_Click(sender As Object, e As EventArgs) Handles RadialMenuEndDetails.Click
        SettingsEndOfCabinet.Show()
    End Sub

    Private Sub ButtonItem114_Click(sender As Object, e As EventArgs) Handles ButtonItem114.Click
        SettingsPlinth.Show()
    End Sub

    Private Sub ButtonItem112_Click(sender As Object, e As EventArgs) Handles ButtonItem112.Click
        SettingsTrim.Show()
    End Sub

    Private Sub ButtonItem96_Click(sender As Object, e As EventArgs) Handles ButtonItem96.Click
        SettingsRoH.Show()
    End Sub

    Private Sub ButtonItem97_Click(sender As Object, e As EventArgs) Handles ButtonItem97.Click
        settingsWoodenDrawer.drawerTypeInterior = True
        settingsWoodenDrawer.Show()
    End Sub

    ''' <summary>
    ''' The details window of the construction: the corner item shows the cabinet's corners, the
    ''' middle-side item and the middle-side group's button the middle side. Drawing a view sets
    ''' the window's view; redrawAll adds the arrows of the corner view.
    ''' </summary>
    Private Sub RadialMenuCornerDetails1_Click(sender As Object, e As EventArgs) Handles RadialMenuCornerDetails1.Click
        VerticalDetails.Show()
        VerticalDetails.drawCabinetDetails()
        VerticalDetails.redrawAll()
    End Sub

    Private Sub ButtonItem106_Click(sender As Object, e As EventArgs) Handles ButtonItem106.Click, RadialMenuVerticalDetails.Click
        VerticalDetails.Show()
        VerticalDetails.drawMiddlesideDetails()
    End Sub

    ''' <summary>
    ''' The hardware buttons beside the hardware drop-downs: drawers, interior drawers, cloth
    ''' rails, lids, sliding doors, plinth legs and the free patterns (drillings, wall-cabinet
    ''' fittings, locks). Each window is filled from the hardware library after it is shown.
    ''' </summary>
    Private Sub ButtonItem133_Click(sender As Object, e As EventArgs) Handles ButtonItem133.Click
        DrawerDetails.Show()
        DrawerDetails.fillDrawer()
    End Sub

    Private Sub ButtonItem129_Click(sender As Object, e As EventArgs) Handles ButtonItem129.Click
        DrawerDetails.Show()
        DrawerDetails.fillInteriorDrawer()
    End Sub

    Private Sub ButtonItem130_Click(sender As Object, e As EventArgs) Handles ButtonItem130.Click
        clothRailDetails.Show()
        clothRailDetails.fillClothRail()
    End Sub

    Private Sub ButtonItem201_Click(sender As Object, e As EventArgs) Handles ButtonItem201.Click
        LidDetails.Show()
        LidDetails.fillLids()
    End Sub

    Private Sub ButtonItem175_Click(sender As Object, e As EventArgs) Handles ButtonItem175.Click
        SlidingDoorDetails.Show()
        SlidingDoorDetails.fillSlidingDoors()
    End Sub

    Private Sub ButtonItem231_Click(sender As Object, e As EventArgs) Handles ButtonItem231.Click
        PlinthLegDetails.Show()
        PlinthLegDetails.fillPlinthLeg()
    End Sub

    Private Sub ButtonItem242_Click(sender As Object, e As EventArgs) Handles ButtonItem242.Click, ButtonItem241.Click, ButtonItem243.Click
        FreePattern.Show()
        FreePattern.fillFreePatterns()
    End Sub

    ''' <summary>
    ''' The part-list button beside the model opens the part-list panel that OnLoad closes (Panel3,
    ''' width 0) and redraws, which fills its grid; pressed again it closes the panel.
    ''' </summary>
    Private Sub ButtonX2_Click(sender As Object, e As EventArgs) Handles ButtonX2.Click
        If Panel3.Width > 100 Then
            Panel3.Width = 0
        Else
            Panel3.Width = 400
            drawCabinetLocal(0)
        End If
    End Sub

End Class
