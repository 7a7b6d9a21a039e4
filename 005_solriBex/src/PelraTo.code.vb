''' <summary>
''' Columns of the partner catalogue (BGR*.csv) that the partner-mode code compares, beyond those the
''' readers fill; a column a reader does not fill stays empty, so a comparison with it finds nothing.
''' </summary>
Partial Public Module PelraTo

    Partial Public Structure BGRObjektKetten
        Public objektID As String
        Public ModulMenueID As String
    End Structure

    Partial Public Structure BGRObjektBedingungen
        Public transID As String
    End Structure

    Partial Public Structure BGRMatBedingungen
        Public objectMatID As String
        Public matBedingungID As String
        Public mdRefID As String
    End Structure

    Partial Public Structure BGRObjektBearbeitungen
        Public partID As String
        Public ObjektBedingungID As String
        Public ParentObjektName As String
    End Structure

    Partial Public Structure BGRObjektMatReferenz
        Public objektPartID As String
        Public bearbeitungsPartID As String
        Public bearbeitungsPartZielID As String
        Public objektUnterteil As String
        Public objektRelID As String
        Public cabinetObjektID As String
        Public objektBedingung As String
        Public objektMatID As String
        Public objektParameterName As String
        Public refBGRID As String
        Public refBGRIDParent As String
    End Structure

    Partial Public Structure BGRObjektMatDaten
        Public BTRID As String
        Public matDatenId As String
        Public matBedingungID As String
        Public matBedMatID As String
        Public obRefObjName As String
        Public obRefMdID As String
        Public obRefObjID As String
    End Structure

End Module
