' Keeps the current design state as a DataModel, records cloned snapshots of it for undo and redo,
' and moves it between JSON files and the shared cabDimensions and globalVars state.
' PreserveDataState pushes a clone of Data. Undo and Redo pop snapshots, copy their fields and
' lists into the globals, and redraw through TelteDex2017 with stopUndoRedo raised. Save writes
' Data as JSON. Load reads a project, material or hardware file and applies only the matching
' part, then clears both stacks. LoadCabinet appends one cabinet from a file to the current list.
Imports System.IO
Imports devDept.Eyeshot.Control
Imports Newtonsoft.Json
Imports System.Windows.Forms
Imports System.Transactions

''' <summary>
''' Apart from Data and the two stacks, everything this class reads and writes lives in
''' cabDimensions, globalVars and TelteDex2017, so two sessions would overwrite each other's
''' globals.
''' </summary>
Public Class Session

    ''' <summary>
    ''' Fallback depth for both stacks when globalVars.undoDepth is zero or negative.
    ''' </summary>
    Private Const StackSize As Integer = 30
    ''' <summary>
    ''' Holds states removed by Undo. Redo pops from it, and both PreserveDataState and Load empty
    ''' it.
    ''' </summary>
    Private ReadOnly _redoStack As FixedSizeStack(Of DataModel)
    ''' <summary>
    ''' When not empty, its top entry is a clone of the state currently shown, not an older one.
    ''' Undo puts the restored state back on top, which is why it needs at least two entries to run.
    ''' </summary>
    Private ReadOnly _undoStack As FixedSizeStack(Of DataModel)
    Private _Data As DataModel
    ''' <summary>
    ''' Receives the state popped off the top in Undo, the one being left. Outside Undo nothing in
    ''' this class reads it.
    ''' </summary>
    Private _Data1 As DataModel
    ''' <summary>
    ''' The live model. After Undo, Redo or a project Load, its lists are the very objects placed
    ''' into globalVars, so edits made through the globals show up here and are what Save writes.
    ''' </summary>
    Public Property Data As DataModel
        Get
            Return _Data
        End Get
        Set(value As DataModel)
            _Data = value
        End Set
    End Property
    Public Property Data1 As DataModel
        Get
            Return _Data1
        End Get
        Set(value As DataModel)
            _Data1 = value
        End Set
    End Property

    ''' <summary>
    ''' Starts with a new DataModel(True) and sizes both stacks from globalVars.undoDepth. A depth
    ''' of 50 gives two 50-entry stacks, while 0 or less falls back to StackSize, 30.
    ''' </summary>
    Public Sub New()
        Me.Data = New DataModel(True)

        If globalVars.undoDepth > 0 Then
            _redoStack = New FixedSizeStack(Of DataModel)(globalVars.undoDepth)
            _undoStack = New FixedSizeStack(Of DataModel)(globalVars.undoDepth)
        Else
            _redoStack = New FixedSizeStack(Of DataModel)(StackSize)
            _undoStack = New FixedSizeStack(Of DataModel)(StackSize)
        End If

    End Sub

    ''' <summary>
    ''' Uses the same stack sizing as the parameterless constructor, but takes the given model
    ''' itself as Data.
    ''' </summary>
    Public Sub New(data As DataModel)
        Me.Data = data

        If globalVars.undoDepth > 0 Then
            _redoStack = New FixedSizeStack(Of DataModel)(globalVars.undoDepth)
            _undoStack = New FixedSizeStack(Of DataModel)(globalVars.undoDepth)
        Else
            _redoStack = New FixedSizeStack(Of DataModel)(StackSize)
            _undoStack = New FixedSizeStack(Of DataModel)(StackSize)
        End If
    End Sub

    ''' <summary>
    ''' Pushes a clone rather than Data itself, so the stack entry is a separate object from the
    ''' live model. Redo is cleared because a new state makes the forward history meaningless.
    ''' ButtonItem116 is the item Undo disables when nothing is left to undo.
    ''' </summary>
    Public Sub PreserveDataState()

        Dim dataState = Data.Clone()
        _undoStack.Push(dataState)
        _redoStack.Clear()

        TelteDex2017.ButtonItem116.Enabled = True

    End Sub

    Public Function Undo() As Boolean
        ' Two entries are needed: the top mirrors the current state and the one below is the
        ' target.
        If (_undoStack.Count <= 1) Then
            TelteDex2017.ButtonItem116.Enabled = False
            Return False
        End If

        ' Trace with undo [A, B, C] and C on top. C goes to Data1 and a clone of it onto redo. B
        ' becomes Data, and a clone of B goes back, so undo reads [A, B]. A second Undo leaves
        ' undo [A] and redo [C, B], and disables the button.
        Data1 = _undoStack.Pop()
        _redoStack.Push(DirectCast(Data1.Clone(), DataModel))
        Data = _undoStack.Pop()
        ' Re-pushing a clone keeps the restored state as the top entry, which the count checks
        ' rely on. Data itself goes on to share its lists with the globals.
        _undoStack.Push(DirectCast(Data.Clone(), DataModel))

        'Liste wiederherstellen 
        cabDimensions.roomWidth = Data.roomWidthDM
        cabDimensions.roomDepth1 = Data.roomDepth1DM
        cabDimensions.roomDepth2 = Data.roomDepth2DM
        cabDimensions.roomHeight = Data.roomHeightDM
        cabDimensions.DtR = Data.DtRDM
        cabDimensions.slSZ = Data.slSZDM
        cabDimensions.slSX = Data.slSXDM
        cabDimensions.slA = Data.slADM
        cabDimensions.srSZ = Data.srSZDM
        cabDimensions.srSX = Data.srSXDM
        cabDimensions.srA = Data.srADM
        cabDimensions.wall1Texture = Data.wall1TextureDM
        cabDimensions.wall2Texture = Data.wall2TextureDM
        cabDimensions.wall3Texture = Data.wall3TextureDM
        globalVars.cabWallPolygon = Data.wallPolygonDM
        cabDimensions.windowTexture = Data.windowTextureDM
        cabDimensions.chimneyTexture = Data.chimneyTextureDM
        cabDimensions.socketTexture = Data.socketTextureDM
        cabDimensions.doorTexture = Data.doorTextureDM
        cabDimensions.posterTexture = Data.posterTextureDM
        cabDimensions.floorTexture = Data.floorTextureDM
        cabDimensions.ceilingTexture = Data.ceilingTextureDM

        ' Clear empties the list objects the globals hold right now, before they are repointed at
        ' Data's lists below. Any other reference to those old objects sees them empty afterwards.
        cabDimensions.chimneys.Clear()
        cabDimensions.sockets.Clear()
        cabDimensions.doors.Clear()
        cabDimensions.wallWindows.Clear()

        globalVars.cabParameterList.Clear()
        globalVars.cabAreaParameterBackupList.Clear()

        globalVars.cabCNCConnectionList.Clear()
        globalVars.cabCNCDrawersList.Clear()
        globalVars.cabCNCHingesList.Clear()
        globalVars.cabCNCLidList.Clear()
        globalVars.cabCNCPlinthLegList.Clear()
        globalVars.cabCNCClothRailList.Clear()
        globalVars.cabCNCPatternList.Clear()
        globalVars.cabCNCCoverList.Clear()
        globalVars.cabCNCFreePatternList.Clear()
        globalVars.cabCNCSlidingDoorsList.Clear()
        globalVars.cabMaterialsetList.Clear()

        cabDimensions.chimneys = Data.roomListChimneysDM
        cabDimensions.sockets = Data.roomListSocketsDM
        cabDimensions.posters = Data.roomListPostersDM
        cabDimensions.doors = Data.roomListDoorsDM
        cabDimensions.wallWindows = Data.roomListWindowsDM

        globalVars.nameProjectStr = Data.nameProjectDM
        globalVars.nameProjectCustomerStr = Data.nameProjectCustomerDM
        ' The display text fields are set from the name fields just assigned, so both stay equal
        ' after a restore.
        globalVars.ProjektAnschrift_Text = globalVars.nameProjectCustomerStr
        globalVars.nameProjectInfoStr = Data.nameProjectInfoDM
        globalVars.ProjektInfos_Text = globalVars.nameProjectInfoStr
        globalVars.nameProjectCommissionStr = Data.nameProjectCommissionDM

        cabDimensions.sockelleisteHeight = Data.roomSockelleistenHeightDM
        cabDimensions.sockelleisteDicke = Data.roomSockelleistenDickeDM
        cabDimensions.sockelleisteYN = Data.roomSockelleistenYNDM
        cabDimensions.sockelleisteCutout = Data.roomSockelleistenCutoutDM

        cabDimensions.heyKitchenVals = Data.heyKitchenDM

        ' From here on the globals reference Data's own lists. An edit to
        ' globalVars.cabParameterList changes Data.cabParameterListDM, while the clone on the undo
        ' stack is a separate object.
        globalVars.cabParameterList = Data.cabParameterListDM
        globalVars.cabAreaParameterBackupList = Data.cabAreaParameterBackupListDM
        globalVars.cabPartsBackupList = Data.cabPartsBackupListDM
        globalVars.cabCNCConnectionList = Data.cabConnectionsListDM
        globalVars.cabCNCDrawersList = Data.cabDrawersListDM
        globalVars.cabCNCHingesList = Data.cabHingesListDM
        globalVars.cabCNCLidList = Data.cabLidListDM
        globalVars.cabCNCPlinthLegList = Data.cabPlinthLegListDM
        globalVars.cabCNCClothRailList = Data.cabClothRailListDM
        globalVars.cabCNCPatternList = Data.cabPatternListDM
        globalVars.cabCNCConnectionP2PFamilyList = Data.cabConnectionP2PFamilyDM
        globalVars.cabCNCConnectionP2PList = Data.cabConnectionP2PDM
        globalVars.cabMaterialsetList = Data.cabMaterialsetListDM
        globalVars.cabPanelList = Data.cabPanelListDM
        globalVars.cabVeneerList = Data.cabVeneerListDM
        globalVars.cabSurfaceList = Data.cabSurfaceListDM
        globalVars.cabEdgeList = Data.cabEdgeListDM
        globalVars.cabCNCCoverList = Data.cabCoverListDM
        globalVars.cabCNCFreePatternList = Data.cabFreePatternListDM
        globalVars.cabCNCSlidingDoorsList = Data.cabSlidingDoorsListDM

        globalVars.cabPricingList = Data.cabPricingListDM

        ' Selection moves to the first cabinet. maxCab is the last valid index, so an empty list
        ' gives -1.
        globalVars.cabParameterActive = 0
        globalVars.maxCab = globalVars.cabParameterList.Count - 1
        ' stopUndoRedo is raised only for the duration of drawCabinetLocal and lowered right
        ' after. Code that reads the flag during the redraw therefore sees a restore in progress.
        TelteDex2017.stopUndoRedo = True

        TelteDex2017.drawCabinetLocal(0)
        TelteDex2017.stopUndoRedo = False


        ' A successful undo always leaves at least one entry on redo, so ButtonItem48 is enabled.
        ' ButtonItem116 is disabled once only the current state remains.
        TelteDex2017.ButtonItem48.Enabled = True

        If (_undoStack.Count <= 1) Then
            TelteDex2017.ButtonItem116.Enabled = False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Pops the newest undone state, makes it Data and pushes a clone onto undo as the new top.
    ''' Continuing the Undo example with redo [C, B] and undo [A], B is restored, giving undo [A, B]
    ''' and redo [C]. The restore steps repeat Undo's and must be kept in step with Undo and Load
    ''' for a new DataModel field to be restored.
    ''' </summary>
    Public Function Redo() As Boolean
        ' Unlike Undo, one entry is enough, since nothing has to stay behind on the redo stack.
        If (_redoStack.Count <= 0) Then
            TelteDex2017.ButtonItem48.Enabled = False
            Return False
        End If

        Data = _redoStack.Pop()
        _undoStack.Push(DirectCast(Data.Clone(), DataModel))

        'Liste wiederherstellen 
        cabDimensions.roomWidth = Data.roomWidthDM
        cabDimensions.roomDepth1 = Data.roomDepth1DM
        cabDimensions.roomDepth2 = Data.roomDepth2DM
        cabDimensions.roomHeight = Data.roomHeightDM
        cabDimensions.DtR = Data.DtRDM
        cabDimensions.slSZ = Data.slSZDM
        cabDimensions.slSX = Data.slSXDM
        cabDimensions.slA = Data.slADM
        cabDimensions.srSZ = Data.srSZDM
        cabDimensions.srSX = Data.srSXDM
        cabDimensions.srA = Data.srADM
        cabDimensions.wall1Texture = Data.wall1TextureDM
        cabDimensions.wall2Texture = Data.wall2TextureDM
        cabDimensions.wall3Texture = Data.wall3TextureDM
        globalVars.cabWallPolygon = Data.wallPolygonDM
        cabDimensions.windowTexture = Data.windowTextureDM
        cabDimensions.chimneyTexture = Data.chimneyTextureDM
        cabDimensions.socketTexture = Data.socketTextureDM
        cabDimensions.doorTexture = Data.doorTextureDM
        cabDimensions.posterTexture = Data.posterTextureDM
        cabDimensions.floorTexture = Data.floorTextureDM
        cabDimensions.ceilingTexture = Data.ceilingTextureDM

        cabDimensions.chimneys.Clear()
        cabDimensions.sockets.Clear()
        cabDimensions.doors.Clear()
        cabDimensions.wallWindows.Clear()

        globalVars.cabParameterList.Clear()
        globalVars.cabAreaParameterBackupList.Clear()

        globalVars.cabCNCConnectionList.Clear()
        globalVars.cabCNCDrawersList.Clear()
        globalVars.cabCNCHingesList.Clear()
        globalVars.cabCNCLidList.Clear()
        globalVars.cabCNCPlinthLegList.Clear()
        globalVars.cabCNCClothRailList.Clear()
        globalVars.cabCNCPatternList.Clear()
        globalVars.cabCNCCoverList.Clear()
        globalVars.cabCNCFreePatternList.Clear()
        globalVars.cabCNCSlidingDoorsList.Clear()
        globalVars.cabMaterialsetList.Clear()

        cabDimensions.chimneys = Data.roomListChimneysDM
        cabDimensions.sockets = Data.roomListSocketsDM
        cabDimensions.doors = Data.roomListDoorsDM
        cabDimensions.wallWindows = Data.roomListWindowsDM
        cabDimensions.posters = Data.roomListPostersDM

        globalVars.nameProjectStr = Data.nameProjectDM
        globalVars.nameProjectCustomerStr = Data.nameProjectCustomerDM
        globalVars.ProjektAnschrift_Text = globalVars.nameProjectCustomerStr
        globalVars.nameProjectInfoStr = Data.nameProjectInfoDM
        globalVars.ProjektInfos_Text = globalVars.nameProjectInfoStr
        globalVars.nameProjectCommissionStr = Data.nameProjectCommissionDM

        cabDimensions.sockelleisteHeight = Data.roomSockelleistenHeightDM
        cabDimensions.sockelleisteDicke = Data.roomSockelleistenDickeDM
        cabDimensions.sockelleisteYN = Data.roomSockelleistenYNDM
        cabDimensions.sockelleisteCutout = Data.roomSockelleistenCutoutDM

        cabDimensions.heyKitchenVals = Data.heyKitchenDM

        globalVars.cabParameterList = Data.cabParameterListDM
        globalVars.cabAreaParameterBackupList = Data.cabAreaParameterBackupListDM
        globalVars.cabPartsBackupList = Data.cabPartsBackupListDM
        globalVars.cabCNCConnectionList = Data.cabConnectionsListDM
        globalVars.cabCNCDrawersList = Data.cabDrawersListDM
        globalVars.cabCNCHingesList = Data.cabHingesListDM
        globalVars.cabCNCLidList = Data.cabLidListDM
        globalVars.cabCNCPlinthLegList = Data.cabPlinthLegListDM
        globalVars.cabCNCClothRailList = Data.cabClothRailListDM
        globalVars.cabCNCPatternList = Data.cabPatternListDM
        globalVars.cabCNCConnectionP2PFamilyList = Data.cabConnectionP2PFamilyDM
        globalVars.cabCNCConnectionP2PList = Data.cabConnectionP2PDM
        globalVars.cabMaterialsetList = Data.cabMaterialsetListDM
        globalVars.cabPanelList = Data.cabPanelListDM
        globalVars.cabVeneerList = Data.cabVeneerListDM
        globalVars.cabSurfaceList = Data.cabSurfaceListDM
        globalVars.cabEdgeList = Data.cabEdgeListDM
        globalVars.cabCNCCoverList = Data.cabCoverListDM
        globalVars.cabCNCFreePatternList = Data.cabFreePatternListDM
        globalVars.cabCNCSlidingDoorsList = Data.cabSlidingDoorsListDM


        globalVars.cabPricingList = Data.cabPricingListDM

        globalVars.cabParameterActive = 0
        globalVars.maxCab = globalVars.cabParameterList.Count - 1

        TelteDex2017.stopUndoRedo = True
        TelteDex2017.drawCabinetLocal(0)
        TelteDex2017.stopUndoRedo = False

        ' Enabled in every case. If undo holds only the entry just pushed, the next Undo disables
        ' the button again and returns False.
        TelteDex2017.ButtonItem116.Enabled = True

        If (_redoStack.Count <= 0) Then
            TelteDex2017.ButtonItem48.Enabled = False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Writes indented JSON when the INI key SaveReadable, under section Lizenzen or License, reads
    ''' "1", and compact JSON otherwise. Paths on C:\ are written directly; ToUpper makes c:\ count
    ''' too. Any other path, such as D:\a.tc3d, is first written to temp.tmp in the startup folder,
    ''' then the target is deleted if present and the temp file copied over it. Errors are shown in
    ''' a message box instead of propagating.
    ''' </summary>
    Public Sub Save(path As String)
        If INI.Lesen("Lizenzen", "SaveReadable", globalVars.iniTelteDex) = "1" Then
            SaveFormatted(path)
            Return
        End If
        If INI.Lesen("License", "SaveReadable", globalVars.iniTelteDex) = "1" Then
            SaveFormatted(path)
            Return
        End If



        Try
            Dim output As String = JsonConvert.SerializeObject(Data, Formatting.None)
            ' An empty path writes nothing and shows no message.
            If output Is Nothing Or path = "" Then Return
            Dim TempFN As String
            TempFN = Application.StartupPath & "\temp.tmp"
            If Not path.ToUpper.StartsWith("C:\") Then
                IO.File.WriteAllText(TempFN, output)
                ' Kill removes an existing target because File.Copy without the overwrite flag
                ' fails when the destination exists. temp.tmp stays in place and is overwritten by
                ' the next save.
                If IO.File.Exists(path) Then Kill(path)
                File.Copy(TempFN, path)
            Else
                File.WriteAllText(path, output)
            End If
        Catch e As Exception
            MsgBox(e.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same write path as Save, but always with Formatting.Indented and without the INI
    ''' check.
    ''' </summary>
    Public Sub SaveFormatted(path As String)

        Try
            Dim output As String = JsonConvert.SerializeObject(Data, Formatting.Indented)
            If output Is Nothing Or path = "" Then Return
            Dim TempFN As String
            TempFN = Application.StartupPath & "\temp.tmp"
            If Not path.ToUpper.StartsWith("C:\") Then
                IO.File.WriteAllText(TempFN, output)
                If IO.File.Exists(path) Then Kill(path)
                File.Copy(TempFN, path)
            Else
                File.WriteAllText(path, output)
            End If
        Catch e As Exception
            MsgBox(e.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Replaces Data with the file's model and applies only the part that matches the file kind.
    ''' The kind is judged case-insensitively by whether the path contains
    ''' globalVars.materialFileName or hardwareFileName. A project file (neither name) loads room,
    ''' project and cabinet data. A material file loads only materials and pricing, and a hardware
    ''' file only the CNC lists. A file that deserializes to Nothing changes nothing, and read or
    ''' parse errors are not caught here.
    ''' </summary>
    Public Sub Load(path As String)
        If path = "" Then Return

        ' The project branch sets both flags to False, so the material and hardware branches below
        ' run only for library files.
        Dim LoadMaterialsets As Boolean = True
        Dim LoadCNCList As Boolean = True

        Dim loadedDataModel = JsonConvert.DeserializeObject(Of DataModel)(File.ReadAllText(path))
        If Not loadedDataModel Is Nothing Then

            ' History is dropped before any global changes, since snapshots from the previous
            ' state no longer match the loaded file.
            Me._undoStack.Clear()
            Me._redoStack.Clear()
            Me.Data = loadedDataModel


            ' The template is taken from the active cabinet before cabParameterList is replaced.
            ' It is used below to pad and realign the loaded cabinets' part types. With no
            ' cabinets loaded it stays empty, and padding and realignment do nothing.
            Dim partTypeListDoor As New List(Of PartTypes)
            If globalVars.cabParameterList.Count > 0 Then
                For Each partTypeValue As PartTypes In globalVars.cabParameterList(globalVars.cabParameterActive).partType
                    partTypeListDoor.Add(partTypeValue)
                Next
            End If

            If Not UCase(path).Contains(UCase(globalVars.hardwareFileName)) And Not UCase(path).Contains(UCase(globalVars.materialFileName)) Then
                cabDimensions.roomWidth = Data.roomWidthDM
                cabDimensions.roomDepth1 = Data.roomDepth1DM
                cabDimensions.roomDepth2 = Data.roomDepth2DM
                cabDimensions.roomHeight = Data.roomHeightDM
                cabDimensions.DtR = Data.DtRDM
                cabDimensions.slSZ = Data.slSZDM
                cabDimensions.slSX = Data.slSXDM
                cabDimensions.slA = Data.slADM
                cabDimensions.srSZ = Data.srSZDM
                cabDimensions.srSX = Data.srSXDM
                cabDimensions.srA = Data.srADM
                cabDimensions.wall1Texture = Data.wall1TextureDM
                cabDimensions.wall2Texture = Data.wall2TextureDM
                cabDimensions.wall3Texture = Data.wall3TextureDM
                globalVars.cabWallPolygon = Data.wallPolygonDM
                cabDimensions.windowTexture = Data.windowTextureDM
                cabDimensions.chimneyTexture = Data.chimneyTextureDM
                cabDimensions.socketTexture = Data.socketTextureDM
                cabDimensions.doorTexture = Data.doorTextureDM
                cabDimensions.posterTexture = Data.posterTextureDM
                cabDimensions.floorTexture = Data.floorTextureDM
                cabDimensions.ceilingTexture = Data.ceilingTextureDM

                ' Clearing here empties the previous project's list objects before the file's
                ' lists take their place.
                cabDimensions.chimneys.Clear()
                cabDimensions.sockets.Clear()
                cabDimensions.doors.Clear()
                cabDimensions.wallWindows.Clear()

                globalVars.cabParameterList.Clear()
                globalVars.cabAreaParameterBackupList.Clear()

                cabDimensions.chimneys = Data.roomListChimneysDM
                cabDimensions.sockets = Data.roomListSocketsDM
                cabDimensions.doors = Data.roomListDoorsDM
                cabDimensions.posters = Data.roomListPostersDM
                cabDimensions.wallWindows = Data.roomListWindowsDM

                globalVars.nameProjectStr = Data.nameProjectDM
                globalVars.nameProjectCustomerStr = Data.nameProjectCustomerDM
                globalVars.ProjektAnschrift_Text = globalVars.nameProjectCustomerStr
                globalVars.nameProjectInfoStr = Data.nameProjectInfoDM
                globalVars.ProjektInfos_Text = globalVars.nameProjectInfoStr
                globalVars.nameProjectCommissionStr = Data.nameProjectCommissionDM

                cabDimensions.sockelleisteHeight = Data.roomSockelleistenHeightDM
                cabDimensions.sockelleisteDicke = Data.roomSockelleistenDickeDM
                cabDimensions.sockelleisteYN = Data.roomSockelleistenYNDM
                cabDimensions.sockelleisteCutout = Data.roomSockelleistenCutoutDM

                cabDimensions.heyKitchenVals = Data.heyKitchenDM

                globalVars.cabParameterList = Data.cabParameterListDM
                globalVars.cabAreaParameterBackupList = Data.cabAreaParameterBackupListDM
                globalVars.cabPartsBackupList = Data.cabPartsBackupListDM

                LoadMaterialsets = False
                LoadCNCList = False

                For i As Integer = 0 To globalVars.cabParameterList.Count - 1
                    ' Padding example: a cabinet with 55 part types against a 60-entry template
                    ' receives template entries 55 to 59. Indexes up to the template length are
                    ' then in range for every cabinet.
                    If globalVars.cabParameterList(i).partType.Count < partTypeListDoor.Count Then
                        For p As Integer = globalVars.cabParameterList(i).partType.Count To partTypeListDoor.Count - 1
                            globalVars.cabParameterList(i).partType.Add(partTypeListDoor(p))
                        Next

                    End If

                    ' When entries 50 and 51 share an ID and 51's ID is 50, the group IDs of
                    ' entries 54 to 58 are set to 0. A list too short for these indexes throws,
                    ' and the empty Catch ends this step for that cabinet only, keeping any resets
                    ' already made.
                    Try
                        If globalVars.cabParameterList(i).partType(50).partTypeID = globalVars.cabParameterList(i).partType(51).partTypeID AndAlso globalVars.cabParameterList(i).partType(51).partTypeID = 50 Then

                            globalVars.cabParameterList(i).partType(54).partTypeGroupID = 0
                            globalVars.cabParameterList(i).partType(55).partTypeGroupID = 0
                            globalVars.cabParameterList(i).partType(56).partTypeGroupID = 0
                            globalVars.cabParameterList(i).partType(57).partTypeGroupID = 0
                            globalVars.cabParameterList(i).partType(58).partTypeGroupID = 0

                        End If
                    Catch ex As Exception

                    End Try

                    ' Realignment runs only when checkVersionOK(202952) passes. For each template
                    ' entry the cabinet's list is scanned and the first match wins. A
                    ' "Spühlmaschine" entry paired with a template named
                    ' cabConstants.nameSpuehlmaschine, or an unnamed entry, is renamed to the
                    ' marker and the template entry recorded. An equal name records the cabinet's
                    ' entry and copies the template's ID and group ID into it. An equal ID records
                    ' the template entry.
                    If cabMath.checkVersionOK(202952) Then
                        Dim partTypeNameListOld As New List(Of PartTypes)
                        For Each Part In partTypeListDoor
                            Dim partTypeNew As String = Part.partTypeName
                            For Each nPart As PartTypes In globalVars.cabParameterList(i).partType
                                ' Entries already renamed to "Nixxxxxxxxxx" are skipped, so each
                                ' can be taken once by those two cases. A Nothing name passes this
                                ' test, because VB compares Nothing as an empty string, and is
                                ' handled by the ElseIf below.
                                If nPart.partTypeName <> "Nixxxxxxxxxx" Then
                                    If nPart.partTypeName = "Spühlmaschine" And partTypeNew = cabConstants.nameSpuehlmaschine Then
                                        partTypeNameListOld.Add(Part)
                                        nPart.partTypeName = "Nixxxxxxxxxx"
                                        Exit For
                                    ElseIf nPart.partTypeName Is Nothing Then
                                        partTypeNameListOld.Add(Part)
                                        nPart.partTypeName = "Nixxxxxxxxxx"
                                        Exit For
                                    Else
                                        If Part.partTypeName = nPart.partTypeName Then
                                            partTypeNameListOld.Add(nPart)
                                            nPart.partTypeID = Part.partTypeID
                                            nPart.partTypeGroupID = Part.partTypeGroupID
                                            Exit For
                                        ElseIf Part.partTypeID = nPart.partTypeID Then
                                            partTypeNameListOld.Add(Part)
                                            nPart.partTypeID = Part.partTypeID
                                            nPart.partTypeGroupID = Part.partTypeGroupID
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next
                        Next
                        ' The rebuilt list replaces the cabinet's own only when it is longer. The
                        ' ID and name changes above are made in place either way.
                        If globalVars.cabParameterList(i).partType.Count < partTypeNameListOld.Count Then
                            globalVars.cabParameterList(i).partType = partTypeNameListOld
                        End If
                    End If
                Next
            End If

            ' LoadMaterialsets stays True only when the path names a library file, so this
            ' condition holds exactly when the path contains materialFileName.
            If LoadMaterialsets And (UCase(path).Contains(UCase(globalVars.materialFileName)) Or Not UCase(path).Contains(UCase(globalVars.hardwareFileName))) Then
                globalVars.cabMaterialsetList.Clear()
                globalVars.cabMaterialsetList = Data.cabMaterialsetListDM
                globalVars.cabPanelList.Clear()
                globalVars.cabPanelList = Data.cabPanelListDM
                globalVars.cabVeneerList.Clear()
                globalVars.cabVeneerList = Data.cabVeneerListDM
                globalVars.cabSurfaceList.Clear()
                globalVars.cabSurfaceList = Data.cabSurfaceListDM
                globalVars.cabEdgeList.Clear()
                globalVars.cabEdgeList = Data.cabEdgeListDM
                ' Placeholder materials are added when no set named "$P1$" exists. For each i from
                ' 0 to maxVarMat - 1 the code adds a panel and an edge plus two sets, all built
                ' from that panel and with the edge on all four edge slots. With i = 2 these are
                ' named $P2$ and $K2$. Once $P1$ exists, later loads skip this.
                If globalVars.cabMaterialsetList.Where(Function(a) a.materialName = "$P1$").ToList.Count = 0 And cabMath.checkVersionOK(202952) Then
                    For i = 0 To globalVars.maxVarMat - 1
                        Dim Mat1 = New Panels("$P" & CStr(i) & "$", 1, "", i)
                        Dim Kante1 = New Edges("$K" & CStr(i) & "$", 1, "", i)
                        globalVars.cabPanelList.Add(Mat1)
                        globalVars.cabEdgeList.Add(Kante1)
                        globalVars.cabMaterialsetList.Add(New Materialsets("$P" & CStr(i) & "$", Mat1, New Veneers, New Veneers, New Surfaces, New Surfaces, Kante1, Kante1, Kante1, Kante1))
                        globalVars.cabMaterialsetList.Add(New Materialsets("$K" & CStr(i) & "$", Mat1, New Veneers, New Veneers, New Surfaces, New Surfaces, Kante1, Kante1, Kante1, Kante1))
                    Next
                End If

                globalVars.cabPricingList.Clear()
                globalVars.cabPricingList = Data.cabPricingListDM
                ' A 15-entry pricing list gets a 16th entry built from cabConstants.calcClamex, so
                ' fillPricingLanguage can write index 15. Lists of other lengths are left as they
                ' are.
                If globalVars.cabPricingList.Count = 15 Then
                    globalVars.cabPricingList.Add(New pricing(cabConstants.calcClamex, cabConstants.calcClamexPMText, 1 * 3, "", globalVars.currencyStr))
                End If
                ' Names and descriptions are rewritten from the current cabConstants values,
                ' replacing whatever the file stored.
                fillPricingLanguage()
            End If

            ' For the same reason as the material branch, this runs exactly when the path contains
            ' hardwareFileName. The P2P family and P2P lists are replaced without a prior Clear.
            If LoadCNCList And (UCase(path).Contains(UCase(globalVars.hardwareFileName)) Or Not UCase(path).Contains(UCase(globalVars.materialFileName))) Then
                globalVars.cabCNCConnectionList.Clear()
                globalVars.cabCNCDrawersList.Clear()
                globalVars.cabCNCHingesList.Clear()
                globalVars.cabCNCLidList.Clear()
                globalVars.cabCNCPlinthLegList.Clear()
                globalVars.cabCNCClothRailList.Clear()
                globalVars.cabCNCPatternList.Clear()
                globalVars.cabCNCCoverList.Clear()
                globalVars.cabCNCFreePatternList.Clear()
                globalVars.cabCNCSlidingDoorsList.Clear()

                globalVars.cabCNCConnectionList = Data.cabConnectionsListDM
                globalVars.cabCNCDrawersList = Data.cabDrawersListDM
                globalVars.cabCNCHingesList = Data.cabHingesListDM
                globalVars.cabCNCLidList = Data.cabLidListDM
                globalVars.cabCNCPlinthLegList = Data.cabPlinthLegListDM
                globalVars.cabCNCClothRailList = Data.cabClothRailListDM
                globalVars.cabCNCPatternList = Data.cabPatternListDM
                globalVars.cabCNCConnectionP2PFamilyList = Data.cabConnectionP2PFamilyDM
                globalVars.cabCNCConnectionP2PList = Data.cabConnectionP2PDM
                globalVars.cabCNCCoverList = Data.cabCoverListDM
                globalVars.cabCNCFreePatternList = Data.cabFreePatternListDM
                globalVars.cabCNCSlidingDoorsList = Data.cabSlidingDoorsListDM

            End If
            ' Applies to a .TC3D path in any case, with isPointsVersion False, when the path is
            ' the start file or currentPoints exceeds 300000. The first cabinet's cabPointsStart
            ' and cabPointsSave are then zeroed, and the Count test keeps index 0 valid.
            If path.ToUpper.EndsWith(".TC3D") And ((Not globalVars.isPointsVersion And path = globalVars.startFileName) Or (Not globalVars.isPointsVersion And globalVars.currentPoints > 300000)) And globalVars.cabParameterList.Count > 0 Then
                globalVars.cabParameterList(0).cabPointsStart = 0
                globalVars.cabParameterList(0).cabPointsSave = 0
            End If

            ' The active index is reset only while maxCab is taken, and is restored before the
            ' redraw when it is still within the loaded list.
            Dim nummer As Integer = globalVars.cabParameterActive

            globalVars.cabParameterActive = 0
            globalVars.maxCab = globalVars.cabParameterList.Count - 1

            ' Prices, item counts and check IDs are captured before the redraw so they can be
            ' compared afterwards. The bounds are 0 to maxCab, so an empty list (maxCab -1) gives
            ' empty arrays and every loop over them runs zero times.
            Dim oldPrice(globalVars.maxCab) As Double
            Dim oldNo(globalVars.maxCab) As Double
            Dim oldID(globalVars.maxCab) As String
            For i = 0 To globalVars.maxCab
                oldPrice(i) = globalVars.cabParameterList(i).cabPrice
                oldNo(i) = globalVars.cabParameterList(i).cabNoItems
                oldID(i) = globalVars.cabParameterList(i).cabCheckIDs
            Next


            If nummer <= globalVars.maxCab Then globalVars.cabParameterActive = nummer


            TelteDex2017.drawCabinetLocal(0)
            ' The price check and the part count check exclude each other, and the price check
            ' wins when startPelraTo is set. Neither runs for the start file or for library files.
            If globalVars.startPelraTo And path <> globalVars.startFileName And Not UCase(path).Contains(UCase(globalVars.hardwareFileName)) And Not UCase(path).Contains(UCase(globalVars.materialFileName)) Then
                Dim showMsg As Boolean = False
                Dim msg As String = "Preis hat sich geändert!"
                For i = 0 To globalVars.maxCab
                    ' Prices are compared at two decimals. On a difference, both values are stored
                    ' rounded and listed with a 1-based cabinet number. Example: old 120.004 and
                    ' new 120.456 round to 120 and 120.46, differ, and add the line Schrank ID : 1
                    ' (120 / 120.46).
                    If Math.Round(globalVars.cabParameterList(i).cabPrice, 2) <> Math.Round(oldPrice(i), 2) Then
                        oldPrice(i) = Math.Round(oldPrice(i), 2)
                        globalVars.cabParameterList(i).cabPrice = Math.Round(globalVars.cabParameterList(i).cabPrice, 2)
                        showMsg = True
                        msg &= vbNewLine & "Schrank ID : " & i + 1 & " (" & oldPrice(i) & " / " & globalVars.cabParameterList(i).cabPrice & ") "
                    End If
                Next
                ' The message is suppressed when startPelraToCustomer is set, but the rounded
                ' prices are written either way.
                If showMsg And Not globalVars.startPelraToCustomer Then
                    TelteDex2017.showMsgTelteDex(msg, "", True)
                End If
            ElseIf INI.Lesen("Design", "checkChanges", globalVars.iniTelteDex) = "1" And path <> globalVars.startFileName And Not UCase(path).Contains(UCase(globalVars.hardwareFileName)) And Not UCase(path).Contains(UCase(globalVars.materialFileName)) Then
                Dim showMsg As Boolean = False
                Dim msg As String = "Anzahl der Teile hat sich geändert!"
                For i = 0 To globalVars.maxCab
                    ' Counts are compared only where the old count was above zero. Cabinets are
                    ' listed by 0-based index, unlike in the price message.
                    If Math.Round(globalVars.cabParameterList(i).cabNoItems, 2) <> Math.Round(oldNo(i), 2) And oldNo(i) > 0 Then
                        showMsg = True
                        msg &= vbNewLine & i & " (" & oldNo(i) & " / " & globalVars.cabParameterList(i).cabNoItems & ") "
                    End If
                Next
                If showMsg Then
                    TelteDex2017.showMsgTelteDex(msg, "", True)
                End If
            End If
            ' Clearing again after the redraw leaves both stacks empty when Load returns, even if
            ' anything was pushed while drawing.
            cabDrawing.cabParameterBackupRemoveUnused()
            Me._undoStack.Clear()
            Me._redoStack.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Overwrites the name and description of pricing entries 0 to 15 with cabConstants texts. An
    ''' empty list is skipped; a non-empty one is expected to hold at least 16 entries.
    ''' </summary>
    Private Sub fillPricingLanguage()
        If globalVars.cabPricingList.Count = 0 Then Exit Sub
        globalVars.cabPricingList(0).priceName = cabConstants.calcTeil
        globalVars.cabPricingList(0).priceDescription = cabConstants.calcTeilText
        globalVars.cabPricingList(1).priceName = cabConstants.calcSetupNut
        globalVars.cabPricingList(1).priceDescription = cabConstants.calcSetupNutText
        globalVars.cabPricingList(2).priceName = cabConstants.calcWinkelzuschnitt
        globalVars.cabPricingList(2).priceDescription = cabConstants.calcWinkelzuschnittText

        globalVars.cabPricingList(3).priceName = cabConstants.calcMittelseite
        globalVars.cabPricingList(3).priceDescription = cabConstants.calcMittelseiteText

        globalVars.cabPricingList(4).priceName = cabConstants.calcSchraegTeilMKante
        globalVars.cabPricingList(4).priceDescription = cabConstants.calcSchraegTeilMKanteText

        globalVars.cabPricingList(5).priceName = cabConstants.calcSchraegTeilOKante
        globalVars.cabPricingList(5).priceDescription = cabConstants.calcSchraegTeilOKanteText

        globalVars.cabPricingList(6).priceName = cabConstants.calcSetupKante
        globalVars.cabPricingList(6).priceDescription = cabConstants.calcSetupKanteText

        globalVars.cabPricingList(7).priceName = cabConstants.calcLochLR
        globalVars.cabPricingList(7).priceDescription = cabConstants.calcLochLRText

        globalVars.cabPricingList(8).priceName = cabConstants.calcLoch
        globalVars.cabPricingList(8).priceDescription = cabConstants.calcLochText

        globalVars.cabPricingList(9).priceName = cabConstants.calcNutPM
        globalVars.cabPricingList(9).priceDescription = cabConstants.calcNutPMText

        globalVars.cabPricingList(10).priceName = cabConstants.calcFormatPM
        globalVars.cabPricingList(10).priceDescription = cabConstants.calcFormatPMText

        globalVars.cabPricingList(11).priceName = cabConstants.calcKantePM
        globalVars.cabPricingList(11).priceDescription = cabConstants.calcKantePMText

        globalVars.cabPricingList(12).priceName = cabConstants.calcZeitProzent
        globalVars.cabPricingList(12).priceDescription = cabConstants.calcZeitProzentText

        globalVars.cabPricingList(13).priceName = cabConstants.calcGemeinProzent
        globalVars.cabPricingList(13).priceDescription = cabConstants.calcGemeinProzentPMText

        globalVars.cabPricingList(14).priceName = cabConstants.calcGewinnProzent
        globalVars.cabPricingList(14).priceDescription = cabConstants.calcGewinnProzentText

        globalVars.cabPricingList(15).priceName = cabConstants.calcClamex
        globalVars.cabPricingList(15).priceDescription = cabConstants.calcClamexPMText

    End Sub

    ''' <summary>
    ''' Appends one cabinet from a file to the current project without clearing the undo stacks or
    ''' redrawing. Only the file's first cabinet is taken, and its part types are padded and
    ''' realigned as in Load. Its area and parts backups are retargeted to the new cabinet's index
    ''' and cloned into the globals, and that cabinet becomes active. An empty or missing path does
    ''' nothing.
    ''' </summary>
    Public Sub LoadCabinet(path As String)
        If path = "" Then Return

        If System.IO.File.Exists(path) Then
            ' Adds a placeholder cabinet (its part types are the defaults kept below); RemoveAt
            ' below drops the last entry in its place. If the file yields Nothing, it stays.
            cabDrawing.addCabinetParameters(1000, 1000, 1000, "", "", False, 1)
            Dim loadedDataModel = JsonConvert.DeserializeObject(Of DataModel)(File.ReadAllText(path))
            If Not loadedDataModel Is Nothing Then

                Me.Data = loadedDataModel


                ' The template comes from the active cabinet, read after the placeholder was
                ' added.
                Dim partTypeListDoor As New List(Of PartTypes)
                If globalVars.cabParameterList.Count > 0 Then
                    For Each partTypeValue As PartTypes In globalVars.cabParameterList(globalVars.cabParameterActive).partType
                        partTypeListDoor.Add(partTypeValue)
                    Next
                End If


                globalVars.cabParameterList.RemoveAt(globalVars.cabParameterList.Count - 1)
                If Data.cabParameterListDM.Count > 0 Then

                    ' Only index 0 of the file's cabinet list is appended; any further cabinets in
                    ' the file are ignored.
                    globalVars.cabParameterList.Add(Data.cabParameterListDM(0))

                    ' Padding and realignment run over every cabinet, not only the appended one,
                    ' with the same rules as in Load.
                    For i As Integer = 0 To globalVars.cabParameterList.Count - 1
                        If globalVars.cabParameterList(i).partType.Count < partTypeListDoor.Count Then
                            For p As Integer = globalVars.cabParameterList(i).partType.Count To partTypeListDoor.Count - 1
                                globalVars.cabParameterList(i).partType.Add(partTypeListDoor(p))
                            Next

                        End If

                        If cabMath.checkVersionOK(202952) Then
                            Dim partTypeNameListOld As New List(Of PartTypes)
                            For Each Part In partTypeListDoor

                                Dim partTypeNew As String = Part.partTypeName
                                For Each nPart As PartTypes In globalVars.cabParameterList(i).partType
                                    If nPart.partTypeName <> "Nixxxxxxxxxx" Then
                                        If nPart.partTypeName = "Spühlmaschine" And partTypeNew = cabConstants.nameSpuehlmaschine Then
                                            partTypeNameListOld.Add(Part)
                                            nPart.partTypeName = "Nixxxxxxxxxx"
                                            Exit For
                                        ElseIf nPart.partTypeName Is Nothing Then
                                            partTypeNameListOld.Add(Part)
                                            nPart.partTypeName = "Nixxxxxxxxxx"
                                            Exit For
                                        Else
                                            If Part.partTypeName = nPart.partTypeName Then
                                                partTypeNameListOld.Add(nPart)
                                                nPart.partTypeID = Part.partTypeID
                                                nPart.partTypeGroupID = Part.partTypeGroupID
                                                Exit For
                                            ElseIf Part.partTypeID = nPart.partTypeID Then
                                                partTypeNameListOld.Add(Part)
                                                nPart.partTypeID = Part.partTypeID
                                                nPart.partTypeGroupID = Part.partTypeGroupID
                                                Exit For
                                            End If
                                        End If
                                    End If
                                Next
                            Next
                            If globalVars.cabParameterList(i).partType.Count < partTypeNameListOld.Count Then
                                globalVars.cabParameterList(i).partType = partTypeNameListOld
                            End If
                        End If
                    Next

                End If

                If Data.cabAreaParameterBackupListDM.Count > 0 Then

                    For i As Integer = 0 To Data.cabAreaParameterBackupListDM.Count - 1

                        ' Backups point at the new cabinet's index, Count - 1, which is 2 when
                        ' three cabinets remain after the append. The ID is written into Data's
                        ' entry before cloning, so Data and the added clone agree. If the file had
                        ' no cabinet, this index is the previous last cabinet.
                        Data.cabAreaParameterBackupListDM(i).cabParameterActiveID = globalVars.cabParameterList.Count - 1

                        globalVars.cabAreaParameterBackupList.Add(CType(Data.cabAreaParameterBackupListDM(i).Clone(), cabAreaParameter))


                    Next

                End If


                If Data.cabPartsBackupListDM.Count > 0 Then

                    For i As Integer = 0 To Data.cabPartsBackupListDM.Count - 1

                        ' Parts backups are retargeted and cloned the same way as the area
                        ' backups.
                        Data.cabPartsBackupListDM(i).cabParameterActiveID = globalVars.cabParameterList.Count - 1

                        globalVars.cabPartsBackupList.Add(CType(Data.cabPartsBackupListDM(i).Clone(), cabPartsParameter))


                    Next

                End If

                ' The last cabinet becomes active and maxCab tracks the new last index. With no
                ' cabinet appended, both point at the former last one.
                globalVars.cabParameterActive = globalVars.cabParameterList.Count - 1
                globalVars.maxCab = globalVars.cabParameterList.Count - 1

            End If
        End If
    End Sub
End Class
