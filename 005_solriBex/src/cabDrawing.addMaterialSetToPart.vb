' Records which materials a cabinet part gets when a material set is applied to it, and appends a
' new entry for the part to the shared history cabPartsBackupList on each call. The method first
' decides whether the panel and each of the four edges take the set. An edge hotspot decides this,
' or failing that, the side chosen in ComboBoxEx2. The new entry then starts from the part's
' latest earlier entry under the same parameter index, and the chosen parts of the set are written
' into it. Edges that are not applied keep the earlier entry's values or get catalog defaults from
' cabEdgeList, looked up through the part's data in cabParameterList. Every step writes through
' cabPartsBackupList.Last, so the entry appended at the start must stay last until the method
' ends.
Imports devDept.Eyeshot

Imports devDept.Geometry

Imports devDept.Graphics

Imports System.Drawing


Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Math
Imports Newtonsoft.Json
Imports RestSharp
Imports solriBex.TelteDex2017

Partial Module cabDrawing
    ''' <summary>
    ''' idPartStr names the part and ms is the set to apply; Nothing leaves the history unchanged.
    ''' cabParameterActivePart indexes cabParameterList and tags the new entry. When dataHotspot_3
    ''' is edgeF, edgeR, edgeB or edgeL, only that one edge takes the set.
    ''' </summary>
    Public Sub addMaterialSetToPart(idPartStr As String, ms As Materialsets, cabParameterActivePart As Integer, dataHotspot_3 As String)
        Dim plattenColor As Color
        Dim plattenTextureStr As String = ""
        Dim plattenNameStr As String = ""

        ' Byte channels of the chosen panel color, used only to build the ARGB name for CAD.
        Dim cR As Byte, cG As Byte, cB As Byte, cA As Byte

        ' Each flag says whether that part takes its material from ms. Parts left False keep an
        ' earlier value or receive the catalog default.
        Dim setPanel As Boolean
        Dim setEdgeFront As Boolean, setEdgeBack As Boolean, setEdgeLeft As Boolean, setEdgeRight As Boolean

        ' All flags start True. With no edge hotspot, and ComboBoxEx2 on Items(0) or on text
        ' matching none of Items(1) to Items(6), the whole set is applied.
        setPanel = True
        setEdgeFront = True
        setEdgeBack = True
        setEdgeLeft = True
        setEdgeRight = True

        ' An edge hotspot takes precedence over the combo box, and only that edge is set: edgeR,
        ' for example, leaves just setEdgeRight True. Otherwise the combo box decides. Items(1)
        ' sets the panel only and Items(2) sets all four edges but not the panel. Items(3) sets
        ' the front edge, Items(4) the right edge, Items(5) the back edge and Items(6) the left
        ' edge.
        If dataHotspot_3 = "edgeF" Then            '21.03.2020 - umgeschrieben nach dataHotspot_3 - den Materialsatz sollen nur die Ränder der aktuellen Anschlagrichtung übernehmen  
            setEdgeLeft = False
            setEdgeRight = False
            setEdgeBack = False
            setPanel = False
        ElseIf dataHotspot_3 = "edgeR" Then
            setEdgeFront = False
            setEdgeLeft = False
            setEdgeBack = False
            setPanel = False
        ElseIf dataHotspot_3 = "edgeB" Then
            setEdgeFront = False
            setEdgeLeft = False
            setEdgeRight = False
            setPanel = False
        ElseIf dataHotspot_3 = "edgeL" Then
            setEdgeFront = False
            setEdgeRight = False
            setEdgeBack = False
            setPanel = False

        ElseIf TelteDex2017.ComboBoxEx2.Text = TelteDex2017.ComboBoxEx2.Items(1).ToString Then           'Vorderseite                '21.03.2020 - umgeschrieben, sonst sollen auch immer die inaktiven Ränder einen neuen Wert bekommen
            setEdgeFront = False
            setEdgeBack = False
            setEdgeLeft = False
            setEdgeRight = False
        ElseIf TelteDex2017.ComboBoxEx2.Text = TelteDex2017.ComboBoxEx2.Items(2).ToString Then  'Rückseite            
            setPanel = False
        ElseIf TelteDex2017.ComboBoxEx2.Text = TelteDex2017.ComboBoxEx2.Items(3).ToString Then    'Unterseite                    
            setEdgeLeft = False
            setEdgeRight = False
            setEdgeBack = False
            setPanel = False
        ElseIf TelteDex2017.ComboBoxEx2.Text = TelteDex2017.ComboBoxEx2.Items(4).ToString Then     'Oberseite                
            setEdgeFront = False
            setEdgeLeft = False
            setEdgeBack = False
            setPanel = False
        ElseIf TelteDex2017.ComboBoxEx2.Text = TelteDex2017.ComboBoxEx2.Items(5).ToString Then         'Links
            setEdgeFront = False
            setEdgeLeft = False
            setEdgeRight = False
            setPanel = False
        ElseIf TelteDex2017.ComboBoxEx2.Text = TelteDex2017.ComboBoxEx2.Items(6).ToString Then   'Rechts
            setEdgeFront = False
            setEdgeBack = False
            setEdgeRight = False
            setPanel = False
        End If

        ' A set whose panel is the dummy panel never replaces the panel. Only the panel name is
        ' upper-cased, so m3DummyStr must itself be upper case to match. AndAlso keeps a Nothing
        ' ms from being read here; that case is handled after the new entry is made.
        If Not ms Is Nothing AndAlso ms.materialPanel.panelName.ToUpper = m3DummyStr Then         '18.03.2020 - vorher nur idPartStr = "Datengruppe modell a" ... oder m3DummyStr
            setPanel = False
        End If

        ' Earlier records of this part under the same parameter index, newest first. Only Item(0),
        ' the latest record, is used as the source for kept values.
        Dim tmpPartList As List(Of cabPartsParameter) = cabPartsBackupList.Where(Function(i) i.cabParameterActiveID = cabParameterActivePart And i.partIDStr = idPartStr).Reverse().ToList   'ElseIf-Zweig: Einfügen eines Bauteils

        ' With an earlier entry, the new entry starts as a copy of its panel, veneer, surface,
        ' edge and CAD name values, so parts not applied below keep what the part had. Edge info
        ' names are not copied here; they are filled only for edges not taken from ms.
        If tmpPartList.Count > 0 Then
            ' The new entry is read back as cabPartsBackupList.Last, so this relies on
            ' cabPartsBackup appending it at the end of that list.
            cabPartsBackup(New cabPartsParameter(idPartStr, "", "", "", "", "", "", ""))

            cabPartsBackupList.Last.partMaterialPanel = tmpPartList.Item(0).partMaterialPanel
            cabPartsBackupList.Last.partMaterialVeneerInside = tmpPartList.Item(0).partMaterialVeneerInside
            cabPartsBackupList.Last.partMaterialVeneerOutside = tmpPartList.Item(0).partMaterialVeneerOutside
            cabPartsBackupList.Last.partMaterialSurfaceInside = tmpPartList.Item(0).partMaterialSurfaceInside
            cabPartsBackupList.Last.partMaterialSurfaceOutside = tmpPartList.Item(0).partMaterialSurfaceOutside

            cabPartsBackupList.Last.partMaterialEdgeFront = tmpPartList.Item(0).partMaterialEdgeFront
            cabPartsBackupList.Last.partMaterialEdgeBack = tmpPartList.Item(0).partMaterialEdgeBack
            cabPartsBackupList.Last.partMaterialEdgeRight = tmpPartList.Item(0).partMaterialEdgeRight
            cabPartsBackupList.Last.partMaterialEdgeLeft = tmpPartList.Item(0).partMaterialEdgeLeft

            cabPartsBackupList.Last.partMaterialCADName = tmpPartList.Item(0).partMaterialCADName
        Else
            ' Without an earlier entry the new one starts blank, and the defaults come from the
            ' part data further down.
            cabPartsBackup(New cabPartsParameter(idPartStr, "", "", "", "", "", "", ""))
        End If

        ' Tagging the entry with the parameter index lets the next call's lookup find it as this
        ' part's earlier entry.
        cabPartsBackupList.Last.cabParameterActiveID = cabParameterActivePart

        ' A missing set drops the entry just appended, so the history is exactly as before the
        ' call, and the grain flag at the end is not written either.
        If ms Is Nothing Then
            cabPartsBackupList.RemoveAt(cabPartsBackupList.Count - 1)
            Exit Sub
        End If

        ' With the panel applied, the panel, veneers and surfaces all come from ms. The display
        ' material is then picked in this order: outer surface texture, outer surface color, outer
        ' veneer texture, outer veneer color, panel texture, panel color.
        If setPanel Then
            cabPartsBackupList.Last.partMaterialPanel = ms.materialPanel
            cabPartsBackupList.Last.partMaterialVeneerInside = ms.materialVeneerInside
            cabPartsBackupList.Last.partMaterialVeneerOutside = ms.materialVeneerOutside
            cabPartsBackupList.Last.partMaterialSurfaceInside = ms.materialSurfaceInside
            cabPartsBackupList.Last.partMaterialSurfaceOutside = ms.materialSurfaceOutside

            If ms.materialSurfaceOutside.surfaceTexture <> "" Then                   'oberflaeche hat immer Vorrang gegegenüber allen anderen (Furnier="Holz, Buche" z.B. wird auch im Wohnzimmer) standardmaessig eingestellt).<)
                plattenTextureStr = ms.materialSurfaceOutside.surfaceTexture
            ElseIf (ms.materialSurfaceOutside.surfaceName IsNot Nothing And (ms.materialSurfaceOutside.surfaceRGB.A <> Color.White.A Or ms.materialSurfaceOutside.surfaceRGB.R <> Color.White.R Or ms.materialSurfaceOutside.surfaceRGB.G <> Color.White.G Or ms.materialSurfaceOutside.surfaceRGB.B <> Color.White.B)) Then
                ' A color counts only when its name is set and it differs from opaque white in at
                ' least one channel, so 255,255,255,255 falls through to the next source. Example:
                ' an outer surface with A=255, R=200, G=180, B=150 differs from white in R and is
                ' used.
                plattenColor = ms.materialSurfaceOutside.surfaceRGB
            ElseIf ms.materialVeneerOutside.veneerTexture <> "" Then
                plattenTextureStr = ms.materialVeneerOutside.veneerTexture
            ElseIf (ms.materialVeneerOutside.veneerName IsNot Nothing And (ms.materialVeneerOutside.veneerRGB.A <> Color.White.A Or ms.materialVeneerOutside.veneerRGB.R <> Color.White.R Or ms.materialVeneerOutside.veneerRGB.G <> Color.White.G Or ms.materialVeneerOutside.veneerRGB.B <> Color.White.B)) Then
                plattenColor = ms.materialVeneerOutside.veneerRGB
            ElseIf ms.materialPanel.panelTexture <> "" Then
                plattenTextureStr = ms.materialPanel.panelTexture
            Else
                ' The final fallback takes the panel color even when it is white.
                plattenColor = ms.materialPanel.panelRGB
            End If

            ' No texture was found, so the CAD name is built from the color channels. For example,
            ' A=255, R=200, G=180, B=150 gives ARGB_255_200_180_150. Otherwise the texture string
            ' itself becomes the CAD name.
            If plattenTextureStr = "" Then
                plattenNameStr = ms.materialName

                cA = plattenColor.A
                cR = plattenColor.R
                cG = plattenColor.G
                cB = plattenColor.B

                plattenNameStr = "ARGB_" & cA & "_" & cR & "_" & cG & "_" & cB
                cabPartsBackupList.Last.partMaterialCADName = plattenNameStr
            Else
                cabPartsBackupList.Last.partMaterialCADName = plattenTextureStr
            End If


            ' The part data is looked up under the plain side name. An id ending in the left or
            ' right side name followed by XZ is therefore searched without the XZ suffix.
            Dim idpartStrRef As String = idPartStr

            If idPartStr.EndsWith(nameSeiteLinks & "XZ") Then
                idpartStrRef = Replace(idPartStr, nameSeiteLinks & "XZ", nameSeiteLinks)
            End If
            If idPartStr.EndsWith(nameSeiteRechts & "XZ") Then
                idpartStrRef = Replace(idPartStr, nameSeiteRechts & "XZ", nameSeiteRechts)
            End If

            ' All parts with that id in the active parameter; the edge handling below runs only
            ' when at least one exists.
            Dim tmpPart As List(Of cabParts) = cabParameterList(cabParameterActivePart).cabPartList.Where(Function(i) i.idPartStr = (idpartStrRef)).ToList

            ' An edge not taken from ms gets the earlier entry's edge when there is one. Otherwise
            ' it gets the catalog edge named by the part's edge info. A name with no catalog edge
            ' makes Item(0) throw.
            If tmpPart.Count > 0 Then                               'immer noetig (articleId sollte eindeutig sein - ist aber i. A. nicht so)
                If Not setEdgeFront Then
                    ' For an XZ left side with at least two matching parts, front and back are
                    ' crossed. A front edge not taken from ms fills the back slot here, and the
                    ' back-edge block below does the reverse.
                    If idPartStr.EndsWith(nameSeiteLinks & "XZ") And tmpPart.Count > 1 Then

                        Dim tmpListEdges As List(Of Edges) = cabEdgeList.Where(Function(i) i.edgeName = tmpPart.Item(1).edgeInfoBackprop).ToList    'partInsList.Item(partInsIndex).edgeInfoBackprop und .edgeInfoFrontprop unterscheiden sich je nachdem, ob nun Vorder oder Rückseite oder...

                        If tmpPartList.Count > 0 Then
                            cabPartsBackupList.Last.partMaterialEdgeBack = tmpPartList.Item(0).partMaterialEdgeBack                  'Rand übernehmen 
                            cabPartsBackupList.Last.partMaterialEdgeInfoBack = tmpPart.Item(0).edgeInfoBackprop

                        Else
                            cabPartsBackupList.Last.partMaterialEdgeBack = tmpListEdges.Item(0)                  'Rand aktualisieren
                            cabPartsBackupList.Last.partMaterialEdgeInfoBack = tmpPart.Item(1).edgeInfoBackprop
                        End If
                    Else
                        Dim tmpListEdges As List(Of Edges) = cabEdgeList.Where(Function(i) i.edgeName = tmpPart.Item(0).edgeInfoFrontprop).ToList    'partInsList.Item(partInsIndex).edgeInfoBackprop und .edgeInfoFrontprop unterscheiden sich je nachdem, ob nun Vorder oder Rückseite oder...

                        If tmpPartList.Count > 0 Then
                            cabPartsBackupList.Last.partMaterialEdgeFront = tmpPartList.Item(0).partMaterialEdgeFront
                            cabPartsBackupList.Last.partMaterialEdgeInfoFront = tmpPart.Item(0).edgeInfoFrontprop
                        Else
                            cabPartsBackupList.Last.partMaterialEdgeFront = tmpListEdges.Item(0)
                            cabPartsBackupList.Last.partMaterialEdgeInfoFront = tmpPart.Item(0).edgeInfoFrontprop
                        End If

                    End If
                End If
                If Not setEdgeBack Then
                    ' In the crossed XZ left-side case, a back edge not taken from ms fills the
                    ' front slot.
                    If idPartStr.EndsWith(nameSeiteLinks & "XZ") And tmpPart.Count > 1 Then

                        Dim tmpListEdges As List(Of Edges) = cabEdgeList.Where(Function(i) i.edgeName = tmpPart.Item(0).edgeInfoFrontprop).ToList

                        If tmpPartList.Count > 0 Then
                            cabPartsBackupList.Last.partMaterialEdgeFront = tmpPartList.Item(0).partMaterialEdgeFront
                            cabPartsBackupList.Last.partMaterialEdgeInfoFront = tmpPart.Item(0).edgeInfoFrontprop
                        Else
                            cabPartsBackupList.Last.partMaterialEdgeFront = tmpListEdges.Item(0)
                            cabPartsBackupList.Last.partMaterialEdgeInfoFront = tmpPart.Item(0).edgeInfoFrontprop
                        End If
                    Else
                        Dim tmpListEdges As List(Of Edges) = cabEdgeList.Where(Function(i) i.edgeName = tmpPart.Item(0).edgeInfoBackprop).ToList

                        If tmpPartList.Count > 0 Then
                            cabPartsBackupList.Last.partMaterialEdgeBack = tmpPartList.Item(0).partMaterialEdgeBack
                            cabPartsBackupList.Last.partMaterialEdgeInfoBack = tmpPart.Item(0).edgeInfoBackprop
                        Else
                            cabPartsBackupList.Last.partMaterialEdgeBack = tmpListEdges.Item(0)
                            cabPartsBackupList.Last.partMaterialEdgeInfoBack = tmpPart.Item(0).edgeInfoBackprop
                        End If
                    End If
                End If
                ' Left and right edges are never crossed and always read the first matching part.
                If Not setEdgeLeft Then
                    Dim tmpListEdges As List(Of Edges) = cabEdgeList.Where(Function(i) i.edgeName = tmpPart.Item(0).edgeInfoLeftprop).ToList

                    If tmpPartList.Count > 0 Then
                        cabPartsBackupList.Last.partMaterialEdgeLeft = tmpPartList.Item(0).partMaterialEdgeLeft
                        cabPartsBackupList.Last.partMaterialEdgeInfoLeft = tmpPart.Item(0).edgeInfoLeftprop
                    Else
                        cabPartsBackupList.Last.partMaterialEdgeLeft = tmpListEdges.Item(0)
                        cabPartsBackupList.Last.partMaterialEdgeInfoLeft = tmpPart.Item(0).edgeInfoLeftprop
                    End If
                End If
                If Not setEdgeRight Then
                    Dim tmpListEdges As List(Of Edges) = cabEdgeList.Where(Function(i) i.edgeName = tmpPart.Item(0).edgeInfoRightprop).ToList

                    If tmpPartList.Count > 0 Then
                        cabPartsBackupList.Last.partMaterialEdgeRight = tmpPartList.Item(0).partMaterialEdgeRight
                        cabPartsBackupList.Last.partMaterialEdgeInfoRight = tmpPart.Item(0).edgeInfoRightprop
                    Else
                        cabPartsBackupList.Last.partMaterialEdgeRight = tmpListEdges.Item(0)
                        cabPartsBackupList.Last.partMaterialEdgeInfoRight = tmpPart.Item(0).edgeInfoRightprop
                    End If
                End If
            End If

        ElseIf setEdgeFront Or setEdgeBack Or setEdgeRight Or setEdgeLeft Then                                    'Bauteil eingefügt (setPanel == False)

            ' This branch runs when the panel is not applied but at least one edge is; if nothing
            ' is applied, only the grain flag changes. With no earlier entry, the panel slot gets
            ' an empty Panels object. It is replaced below when the part's material names a
            ' catalog panel.
            If tmpPartList.Count = 0 Then cabPartsBackupList.Last.partMaterialPanel = New Panels()

            Dim idpartStrRef As String = idPartStr

            If idPartStr.EndsWith(nameSeiteLinks & "XZ") Then
                idpartStrRef = Replace(idPartStr, nameSeiteLinks & "XZ", nameSeiteLinks)
            End If
            If idPartStr.EndsWith(nameSeiteRechts & "XZ") Then
                idpartStrRef = Replace(idPartStr, nameSeiteRechts & "XZ", nameSeiteRechts)
            End If

            ' Same part lookup as in the panel branch, using the id without the XZ suffix.
            Dim articlePartList As List(Of cabParts) = cabParameterList(cabParameterActivePart).cabPartList.Where(Function(i) i.idPartStr = (idpartStrRef)).ToList

            If articlePartList.Count > 0 Then
                ' Catalog panels whose name equals the part's material; these are used only when
                ' the part has no earlier entry.
                Dim subPanelList As List(Of Panels) = cabPanelList.Where(Function(i) i.panelName = articlePartList.Item(0).Materialprop).ToList

                If subPanelList.Count > 0 And tmpPartList.Count = 0 Then
                    If setPanel Then
                        cabPartsBackupList.Last.partMaterialPanel = subPanelList.Item(0)
                    Else
                        Dim intArtPartList As List(Of Panels) = cabPanelList.Where(Function(i) i.panelName = "" & articlePartList.Item(0).Materialprop).ToList

                        If intArtPartList.Count > 0 Then
                            cabPartsBackupList.Last.partMaterialPanel = intArtPartList.Item(0)
                        End If
                    End If
                End If
                ' Defaults apply only when there is no earlier record, because an earlier record's panel
                ' and edges were already copied above. The edge named by the edge info must exist in
                ' cabEdgeList, or Item(0) throws. An edge named by the edge article number then
                ' overrides it when present.
                If Not setEdgeFront And tmpPartList.Count = 0 Then
                    Dim intArtPartList As List(Of Edges) = cabEdgeList.Where(Function(i) i.edgeName = articlePartList.Item(0).edgeInfoFrontprop).ToList
                    cabPartsBackupList.Last.partMaterialEdgeFront = intArtPartList.Item(0)                                                                           'Standardrand setzen
                    ' The info field keeps the edge info name even when the article edge below
                    ' replaces the edge object itself.
                    cabPartsBackupList.Last.partMaterialEdgeInfoFront = articlePartList.Item(0).edgeInfoFrontprop

                    Dim intArtPartList2 As List(Of Edges) = cabEdgeList.Where(Function(i) i.edgeName = "" & articlePartList.Item(0).edgeFrontprop).ToList      'Standardrand überschreiben, wenn gibt...(optional)
                    If intArtPartList2.Count > 0 Then
                        cabPartsBackupList.Last.partMaterialEdgeFront = intArtPartList2.Item(0)

                    End If
                End If
                If Not setEdgeBack And tmpPartList.Count = 0 Then
                    Dim intArtPartList As List(Of Edges) = cabEdgeList.Where(Function(i) i.edgeName = articlePartList.Item(0).edgeInfoBackprop).ToList
                    cabPartsBackupList.Last.partMaterialEdgeBack = intArtPartList.Item(0)                                                                              'Standardrand setzen         
                    cabPartsBackupList.Last.partMaterialEdgeInfoBack = articlePartList.Item(0).edgeInfoBackprop

                    Dim intArtPartList2 As List(Of Edges) = cabEdgeList.Where(Function(i) i.edgeName = "" & articlePartList.Item(0).edgeBackprop).ToList         'Standardrand überschreiben, wenn gibt...(optional)
                    If intArtPartList2.Count > 0 Then
                        cabPartsBackupList.Last.partMaterialEdgeBack = intArtPartList2.Item(0)
                    End If
                End If
                If Not setEdgeLeft And tmpPartList.Count = 0 Then
                    Dim intArtPartList As List(Of Edges) = cabEdgeList.Where(Function(i) i.edgeName = articlePartList.Item(0).edgeInfoLeftprop).ToList
                    cabPartsBackupList.Last.partMaterialEdgeLeft = intArtPartList.Item(0)                                                                           'Standardrand setzen
                    cabPartsBackupList.Last.partMaterialEdgeInfoLeft = articlePartList.Item(0).edgeInfoLeftprop

                    Dim intArtPartList2 As List(Of Edges) = cabEdgeList.Where(Function(i) i.edgeName = "" & articlePartList.Item(0).edgeLeftprop).ToList       'Standardrand überschreiben, wenn gibt...(optional)
                    If intArtPartList2.Count > 0 Then
                        cabPartsBackupList.Last.partMaterialEdgeLeft = intArtPartList2.Item(0)
                    End If
                End If
                If Not setEdgeRight And tmpPartList.Count = 0 Then
                    Dim intArtPartList As List(Of Edges) = cabEdgeList.Where(Function(i) i.edgeName = articlePartList.Item(0).edgeInfoRightprop).ToList
                    cabPartsBackupList.Last.partMaterialEdgeRight = intArtPartList.Item(0)                                                                              'Standardrand setzen  
                    cabPartsBackupList.Last.partMaterialEdgeInfoRight = articlePartList.Item(0).edgeInfoRightprop

                    Dim intArtPartList2 As List(Of Edges) = cabEdgeList.Where(Function(i) i.edgeName = "" & articlePartList.Item(0).edgeRightprop).ToList      'Standardrand überschreiben, wenn gibt...(optional)
                    If intArtPartList2.Count > 0 Then
                        cabPartsBackupList.Last.partMaterialEdgeRight = intArtPartList2.Item(0)
                    End If
                End If
            End If
        End If
        ' Edges chosen by the flags are taken from ms last, overwriting anything copied or
        ' defaulted above. In the crossed XZ case this can overwrite a slot just filled from the
        ' other side.
        If setEdgeFront Then
            cabPartsBackupList.Last.partMaterialEdgeFront = ms.materialEdgeFront
        End If
        If setEdgeBack Then
            cabPartsBackupList.Last.partMaterialEdgeBack = ms.materialEdgeBack
        End If
        If setEdgeRight Then
            cabPartsBackupList.Last.partMaterialEdgeRight = ms.materialEdgeRight
        End If
        If setEdgeLeft Then
            cabPartsBackupList.Last.partMaterialEdgeLeft = ms.materialEdgeLeft
        End If

        ' Grain rotation is read from CheckBoxX3 on every call that gets this far, whichever parts
        ' were applied.
        cabPartsBackupList.Last.partMaterialGrainRotated = TelteDex2017.CheckBoxX3.Checked

    End Sub

End Module
