' Draws CNC hole patterns for a door lock and an end-panel connector by looking up named free
' patterns in the shared global list and passing one match, with the mirror flag and X limits, to
' drawFreePatternHoles.
Imports TelteDex.cabinetMiddle
Imports devDept.Eyeshot
Imports TelteDex.MyToolkit
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Partial Module cabDrawingMiddle

    Public Sub drawLockMiddle(cabAreaIn As cabArea, frontIn As cabAreaParameter.front, mirrorInX As Boolean _
                       , changeMinX#, changeMaxX#)
        With frontIn


            'Locks
            If .doorLock And .doorLockName <> "" Then
                ' Names must match exactly; if nothing matches, nothing is drawn.
                Dim patternList As List(Of cncFreePattern) = globalVars.cabCNCFreePatternList.Where(Function(p) p.freePatternName = .doorLockName).ToList
                If patternList.Count > 0 Then
                    drawFreePatternHoles(cabAreaIn, patternList.Last, mirrorInX, changeMinX, changeMaxX)
                    If patternList.Count > 1 Then 'Wenn nur Bohrbild1 verwenden, d.h wenn men mal links Tür 2x Hafele hat links und rechts
                        Dim save As String = patternList.Last.freePatternName
                        ' Renaming the last match first lets the RemoveAll below drop every other
                        ' entry with this name from the global list while keeping this one, whose
                        ' name is then restored, so later lookups find a single pattern.
                        patternList.Last.freePatternName = patternList.Last.freePatternName & "$$$" 'Damit einges aus der Liste geworfen wird
                        globalVars.cabCNCFreePatternList.RemoveAll(Function(p) p.freePatternName = save)
                        patternList.Last.freePatternName = save
                    End If
                End If
            End If

        End With
    End Sub

    'Connector Visual Corner
    Public Sub drawConnectVisualEndpanel(cabAreaIn As cabArea, patternName$, mirrorInX As Boolean, changeMinX#, changeMaxX#)

        'Falls kein Bohrbild
        If patternName <> "" AndAlso (INI.Lesen("CNC", "NoConnectorEndPanel", globalVars.iniTelteDex) <> "1") Then
            Dim patternList As List(Of cncFreePattern) = globalVars.cabCNCFreePatternList.Where(Function(p) p.freePatternName = patternName).ToList
            If patternList.Count > 0 Then
                ' Unlike the lock, the first match is drawn and the global list is left unchanged.
                drawFreePatternHoles(cabAreaIn, patternList(0), mirrorInX, changeMinX, changeMaxX)
            End If
        End If

    End Sub

End Module
