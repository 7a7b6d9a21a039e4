' Records the most recently opened project file and keeps a five-slot recent-projects list in the
' INI file and in menu buttons. It also saves and loads the hardware file through a Session built
' on a DataModel. changeLastOpenedFile works out the project name, updates the window title,
' shifts the recent list down when the path is new, and stores the file's folder. saveHardware
' places the module's cabCNC lists on a DataModel before saving. Loading only happens when the
' file exists, and both save and load refresh the hardware combo afterwards.
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics
Imports Newtonsoft.Json
Imports System.IO
Imports System.Data.OleDb

Partial Public Module changeVarsUI

    Public Sub changeLastOpenedFile(ByVal fileNameStr As String)

        Dim fileNamePredefinedSplit1() As String

        ' The separator is turned into a backslash before splitting, so the last element is the
        ' file name; e.g. "C:\p\kitchen.tc3d" gives "kitchen.tc3d".
        fileNamePredefinedSplit1 = Split(fileNameStr.Replace(Path.DirectorySeparatorChar, "\"c), "\")

        If fileNamePredefinedSplit1.Count > 0 Then
            ' When startPelraTo is set, the file name is ignored and the existing project name is
            ' cut to its first two underscore parts, e.g. "a_b_c" becomes "a_b".
            If startPelraTo Then
                Dim nameProjectVarArr() As String
                nameProjectVarArr = Split(nameProjectStr, "_")
                nameProjectStr = nameProjectVarArr(0)
                If nameProjectVarArr.Length > 1 Then
                    nameProjectStr = nameProjectStr & "_" & nameProjectVarArr(1)
                End If
            Else
                ' Only these two casings of the extension are stripped; a name ending in ".TC3D"
                ' keeps its extension.
                nameProjectStr = Replace(fileNamePredefinedSplit1.Last, ".tc3d", "")
                nameProjectStr = Replace(nameProjectStr, ".tc3D", "")
            End If
        End If

        lastOpenedFile = fileNameStr

        TelteDex2017.MetroShell1.TitleText = TitleTextStr & " - " & fileNameStr
        TelteDex2017.MetroShell1.Refresh()

        ' In Liste der letzten Projekte eintragen

        Dim iCount As Integer = 0

        ' Any match among slots Project1 to Project5 sets iCount, which leaves the list unchanged.
        For i = 1 To 5
            If INI.Lesen("lastProjects", "Project" & i, iniTelteDex) = fileNameStr Then
                iCount = 1
            End If
        Next

        ' Berechnen, ob Projekt schon eingetragen ist
        If iCount = 0 Then
            ' The shift runs from the bottom up so each slot is copied on before it is
            ' overwritten. Project5's old entry is dropped, and buttons 232 to 236 mirror slots 1
            ' to 5.
            TelteDex2017.ButtonItem236.Text = TelteDex2017.ButtonItem235.Text
            INI.Schreiben("lastProjects", "Project5", INI.Lesen("lastProjects", "Project4", iniTelteDex), iniTelteDex)

            TelteDex2017.ButtonItem235.Text = TelteDex2017.ButtonItem234.Text
            INI.Schreiben("lastProjects", "Project4", INI.Lesen("lastProjects", "Project3", iniTelteDex), iniTelteDex)

            TelteDex2017.ButtonItem234.Text = TelteDex2017.ButtonItem233.Text
            INI.Schreiben("lastProjects", "Project3", INI.Lesen("lastProjects", "Project2", iniTelteDex), iniTelteDex)

            TelteDex2017.ButtonItem233.Text = TelteDex2017.ButtonItem232.Text
            INI.Schreiben("lastProjects", "Project2", INI.Lesen("lastProjects", "Project1", iniTelteDex), iniTelteDex)

            TelteDex2017.ButtonItem232.Text = fileNameStr
            INI.Schreiben("lastProjects", "Project1", fileNameStr, iniTelteDex)
        End If

        ' Removing separator plus file name leaves the folder, e.g. "C:\p\kitchen.tc3d" gives
        ' "C:\p".
        INI.Schreiben("lastProjects", "lastDir", Replace(fileNameStr, Path.DirectorySeparatorChar & fileNamePredefinedSplit1.Last, ""), iniTelteDex)
    End Sub

    Public Sub saveHardware()

        Dim file As String
        Dim dataMod As DataModel
        Dim session As Session

        file = hardwarePathName & "\" & hardwareFileName

        dataMod = New DataModel(False)

        ' The module's cabCNC lists are placed on the model so the session writes them to the
        ' hardware file.
        dataMod.cabConnectionsListDM = cabCNCConnectionList
        dataMod.cabCoverListDM = cabCNCCoverList
        dataMod.cabFreePatternListDM = cabCNCFreePatternList
        dataMod.cabSlidingDoorsListDM = cabCNCSlidingDoorsList
        dataMod.cabDrawersListDM = cabCNCDrawersList
        dataMod.cabHingesListDM = cabCNCHingesList
        dataMod.cabLidListDM = cabCNCLidList
        dataMod.cabPlinthLegListDM = cabCNCPlinthLegList
        dataMod.cabClothRailListDM = cabCNCClothRailList
        dataMod.cabPatternListDM = cabCNCPatternList
        dataMod.cabConnectionP2PFamilyDM = cabCNCConnectionP2PFamilyList
        dataMod.cabConnectionP2PDM = cabCNCConnectionP2PList

        session = New Session(dataMod)
        session.Save(file)

        fillComboHardware()

    End Sub

    Public Sub loadHardware()

        Dim hardwareFile As String
        Dim dataMod As DataModel
        Dim session As Session

        hardwareFile = hardwarePathName & "\" & hardwareFileName
        ' When the file is missing, nothing is loaded and the combo is not refreshed.
        If File.Exists(hardwareFile) Then
            dataMod = New DataModel(False)
            session = New Session(dataMod)
            session.Load(hardwareFile)

            fillComboHardware()
        End If

    End Sub


End Module
