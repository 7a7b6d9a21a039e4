' Setters that write one value into a single front or interior record of a cabinet area inside the
' active parameter set, then call cabParameterBackup for the selected part. Every sub does the
' same two steps. First it assigns valVar2 through
' cabParameterList(cabParameterActive).cabAreaList(valVar1). Then it passes the selected part's
' column, row, sub-area and level ids, a literal 0, and an area id string to cabParameterBackup.
' The fronts.Last and interiors.Last variants always reach the final element of that collection,
' while the variants taking idInterior address one interior by index. The area written (valVar1),
' the area whose ids are passed (entSelectedPD_partIDprop) and the area whose areaIDString is
' passed (entSelectedPD_partAreaIDprop) are three separate indices that are never checked against
' each other. cabParameterActive is read on every call, so it must already select the intended
' parameter set.
Partial Public Module changeVarsUI

#Region "SubMenuValues"

    ''' <summary>
    ''' Sets heightFix on the last front of area valVar1. No range check is made on valVar1 here, so
    ''' whatever the collection indexer does with a bad index happens before the backup call runs.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_Last_heightFix(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)
        ' The assignment comes before the backup call, so cabParameterBackup already finds
        ' heightFix holding valVar2. Unlike the interiors heightFix setter, this one leaves the
        ' front's drawerHeight unchanged.
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts.Last.heightFix = valVar2
        ' The four ids come from cabAreaList(entSelectedPD_partIDprop), not from valVar1, and only
        ' areaIDString is read from the entSelectedPD_partAreaIDprop entry. The fourth argument is
        ' the constant 0 in every setter in this module.
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub

    ''' <summary>
    ''' Stores valVar2 as drawerHeight of the last front of area valVar1, then runs the same backup
    ''' call as the heightFix setter. The value is taken as given: zero or negative heights are not
    ''' rejected here.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_Last_drawerHeight(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts.Last.drawerHeight = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Stores valVar2 as drawerDepth of the last front. A separate setter writes drawerDepth on
    ''' interiors, and the two fields are not kept in step. Setting a front depth of 500 leaves any
    ''' interior drawerDepth as it was.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_Last_drawerDepth(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts.Last.drawerDepth = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Writes blindWidth of the last front. The target is re-resolved through fronts.Last on every
    ''' call. If a front is added between two calls, the second call changes the new final front,
    ''' not the one edited before.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_Last_BlindWidth(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts.Last.blindWidth = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Sets the left-hand width of a double door on the last front. Only doubleDoorWidthLeft
    ''' changes. Setting it to 400 leaves doubleDoorWidthRight at its old value, and nothing here
    ''' makes the two sides add up to any total.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_Last_DoubleDoorWidthLeft(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts.Last.doubleDoorWidthLeft = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Right-hand counterpart of the left width setter. It writes doubleDoorWidthRight alone and
    ''' then calls the shared backup with the same argument pattern.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_Last_DoubleDoorWidthRight(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts.Last.doubleDoorWidthRight = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Writes doubleDoorHeightLeft of the last front. Like the width setters, each side is written
    ''' independently. A left height of 700 does not change doubleDoorHeightRight.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_Last_DoubleDoorHeightLeft(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts.Last.doubleDoorHeightLeft = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Writes doubleDoorHeightRight of the last front and then runs the backup call. The left
    ''' height is not touched.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_Last_DoubleDoorHeightRight(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts.Last.doubleDoorHeightRight = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Takes a Boolean rather than a Double and stores it as doubleDoorHandleLeft. The right-hand
    ''' flag is not changed, so both sides can end up True or both False through these two setters.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_Last_DoubleDoorHandleLeft(valVar1 As Integer, valVar2 As Boolean, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts.Last.doubleDoorHandleLeft = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Stores the Boolean valVar2 as doubleDoorHandleRight of the last front, independently of the
    ''' left handle flag, then calls cabParameterBackup.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_Last_DoubleDoorHandleRight(valVar1 As Integer, valVar2 As Boolean, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts.Last.doubleDoorHandleRight = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' First of the interiors.Last setters. Each writes to the final element of interiors for area
    ''' valVar1 instead of fronts. This one writes drawerDepth, a field distinct from the front's
    ''' drawerDepth set by the fronts setter above.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiors_Last_drawerDepth(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors.Last.drawerDepth = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Despite the drawer prefix in its name, this writes the interior's distBottom field. It is
    ''' the same field that the clothRailDistBottom setter writes, so both entry points overwrite
    ''' one shared value.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiors_Last_drawerDistBottom(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)
        ' Setting 30 here and then 20 through clothRailDistBottom leaves distBottom at 20.
        ' Whichever of the two setters runs last wins.
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors.Last.distBottom = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Writes distTop of the last interior. This field is shared with the clothRailDistTop setter,
    ''' so a later call to either replaces the value from the other.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiors_Last_drawerDistTop(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors.Last.distTop = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Writes distBottom of the last interior, exactly the same assignment as drawerDistBottom.
    ''' Only the sub name differs, and the backup call is identical.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiors_Last_clothRailDistBottom(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors.Last.distBottom = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Writes distTop of the last interior, the same target as drawerDistTop. Interior records
    ''' therefore hold one top distance whether a caller treats them as drawers or rails.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiors_Last_clothRailDistTop(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors.Last.distTop = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Writes distBack of the last interior. No other setter in this module touches distBack, and
    ''' none of the indexed setters changes the last interior unless idInterior happens to be its
    ''' index.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiors_Last_clothRailDistBack(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors.Last.distBack = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Sets both heightFix and drawerHeight of the last interior from the single valVar2. Passing
    ''' 350 leaves heightFix = 350 and drawerHeight = 350. The front heightFix setter, by contrast,
    ''' writes heightFix alone.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiors_Last_heightFix(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors.Last.heightFix = valVar2
        ' Because this second assignment uses the same value, the two fields on this interior stay
        ' equal after this call. A later direct write to either field elsewhere can split them
        ' again.
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors.Last.drawerHeight = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Takes a String and stores it as the hardware of the last interior. The text is assigned as
    ''' given, with no trimming, and no empty or Nothing check is made here before the backup call.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiors_Last_hardware(valVar1 As Integer, valVar2 As String, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors.Last.hardware = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Indexed counterpart of the interiors.Last drawerDepth setter, with idInterior added as the
    ''' final parameter. It writes interiors(idInterior) directly, so it can reach any interior. It
    ''' hits the same record as the .Last form only when idInterior is the final index.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiors_drawerDepth(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, idInterior As Integer)
        ' idInterior is not range-checked here. Whatever the interiors indexer does with an
        ' invalid value happens before cabParameterBackup is called.
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors(idInterior).drawerDepth = valVar2
        ' The backup arguments ignore idInterior. The call is identical to the one in the .Last
        ' setters, so the backup is identified only by the part and area indices, not by which
        ' interior changed.
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub

    ''' <summary>
    ''' Writes distBottom of the interior at idInterior. As with the .Last pair, this field is
    ''' shared with the indexed clothRailDistBottom setter.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiors_drawerDistBottom(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, idInterior As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors(idInterior).distBottom = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub

    ''' <summary>
    ''' Writes distTop of the interior selected by idInterior. The indexed clothRailDistTop setter
    ''' writes the same field on the same element.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiors_drawerDistTop(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, idInterior As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors(idInterior).distTop = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub

    ''' <summary>
    ''' Same assignment as the indexed drawerDistBottom setter: distBottom of interiors(idInterior).
    ''' A call to either replaces the value from the other.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiors_clothRailDistBottom(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, idInterior As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors(idInterior).distBottom = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub

    ''' <summary>
    ''' Writes distTop of interiors(idInterior), the field also written by the indexed drawerDistTop
    ''' setter, then calls the shared backup.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiors_clothRailDistTop(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, idInterior As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors(idInterior).distTop = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub

    ''' <summary>
    ''' Writes distBack of the interior at idInterior. Unlike the .Last version, this can change an
    ''' interior other than the final one in the list.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiors_clothRailDistBack(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, idInterior As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors(idInterior).distBack = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub

    ''' <summary>
    ''' Stores the String valVar2 as hardware of interiors(idInterior), unvalidated. The parameter
    ''' order puts idInterior last, after both selection indices, so callers switching from the
    ''' .Last setter must append it rather than replace an argument.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiors_hardware(valVar1 As Integer, valVar2 As String, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, idInterior As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors(idInterior).hardware = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub
#End Region

End Module
