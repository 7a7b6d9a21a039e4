' Writes single layout values into one area of the active cabinet, which lives in the shared list
' TelteDex.cabParameterList at index TelteDex.cabParameterActive. The values are depth and height
' differences, a front type, offsets, overlaps and a through-top flag. After each write, the
' procedure passes a selected area's column, row, sub-area and level ids and an area ID string to
' cabParameterBackup. TelteDex.cabParameterActive must already point at the cabinet being edited,
' because every procedure indexes through it and none of them changes it. No procedure here calls
' another, so each field can be set on its own. Only overlapVerticalTop and overlapVerticalBottom
' change the incoming value: they force a positive overlap to zero unless the area's level and the
' cabinet's or area's flags allow it.
Imports TelteDex = solriBex.globalVars
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot
Imports devDept.Graphics
Imports devDept.Geometry
Imports Newtonsoft.Json
Imports ccNcadRemote
Imports System.Windows.Forms
Imports DotNetBar.Bags

Partial Public Module changeVarsUI

    'CABINET_______________________________________________________________________________________________________________________________________________

    Public Sub cabParameterList_cabAreaList_cabAreaParameters_zDiffBottom(valVar1 As Integer, valVar2 As Double,
                                                                          entSelectedPD_partIDprop As Integer,
                                                                          entSelectedPD_partAreaIDprop As Integer)
        ' Every setter in this module does the same two steps. It writes one field of the area at
        ' valVar1 in the active cabinet, then calls cabParameterBackup. valVar1 and both
        ' entSelectedPD indices go into cabAreaList with no bounds test, so each must name an
        ' existing entry of TelteDex.cabParameterList(TelteDex.cabParameterActive). The entry
        ' written at valVar1 does not have to match either of the entries read for the backup.
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.zDiffBottom = valVar2
        ' The first argument and the column, row, sub-area and level ids come from the entry at
        ' entSelectedPD_partIDprop, but the area ID string comes from the entry at
        ' entSelectedPD_partAreaIDprop. With partIDprop 3 and partAreaIDprop 5, cabParameterBackup
        ' gets 3, entry 3's ids and entry 5's string. The fourth argument is the literal 0 in
        ' every call in this module.
        cabParameterBackup(entSelectedPD_partIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Stores valVar2 as given, with no sign or range check. The backup uses the same index split
    ''' as zDiffBottom: ids from the partIDprop entry, string from the partAreaIDprop entry.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_zDiffTop(valVar1 As Integer, valVar2 As Double,
                                                                       entSelectedPD_partIDprop As Integer,
                                                                       entSelectedPD_partAreaIDprop As Integer)
        ' The write happens before the backup call, so anything cabParameterBackup reads back from
        ' the list for this area already sees the new zDiffTop.
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.zDiffTop = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' valVar2 is passed as a Double even though Fronttype holds an Integer, so this setter has the
    ''' same signature as the others and the value is converted on the way in.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronttype(valVar1 As Integer, valVar2 As Double,
                                                                        entSelectedPD_partIDprop As Integer,
                                                                        entSelectedPD_partAreaIDprop As Integer)
        ' CInt rounds to the nearest integer and sends halves to the even neighbour: 2.5 becomes
        ' 2, 3.5 becomes 4 and 2.7 becomes 3. A value outside the Integer range raises an
        ' OverflowException here, before the field changes and before the backup runs.
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.Fronttype = CInt(valVar2)
        ' From this setter down to offsetBottomFront, every backup argument comes from
        ' entSelectedPD_partAreaIDprop: the first argument, the four ids and the area ID string.
        ' With partIDprop 3 and partAreaIDprop 5, all of them come from entry 5.
        cabParameterBackup(entSelectedPD_partAreaIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Stores valVar2 unchanged. The backup follows the fronttype pattern, with everything taken
    ''' from the entry at entSelectedPD_partAreaIDprop.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_yDiffTopFront(valVar1 As Integer, valVar2 As Double,
                                                                            entSelectedPD_partIDprop As Integer,
                                                                            entSelectedPD_partAreaIDprop As Integer)
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.yDiffTopFront = valVar2
        cabParameterBackup(entSelectedPD_partAreaIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Same two steps as yDiffTopFront, applied to yDiffBack. There is no clamping, so negative and
    ''' zero values are kept as passed.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_yDiffBack(valVar1 As Integer, valVar2 As Double,
                                                                        entSelectedPD_partIDprop As Integer,
                                                                        entSelectedPD_partAreaIDprop As Integer)
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.yDiffBack = valVar2
        cabParameterBackup(entSelectedPD_partAreaIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Writes offsetTopFront without any check. The backup again reads only the
    ''' entSelectedPD_partAreaIDprop entry.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_offsetTopFront(valVar1 As Integer, valVar2 As Double,
                                                                             entSelectedPD_partIDprop As Integer,
                                                                             entSelectedPD_partAreaIDprop As Integer)
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.offsetTopFront = valVar2
        cabParameterBackup(entSelectedPD_partAreaIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Counterpart of offsetTopFront for the back edge. Nothing links the two values, so setting
    ''' one leaves the other as it was.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_offsetTopBack(valVar1 As Integer, valVar2 As Double,
                                                                            entSelectedPD_partIDprop As Integer,
                                                                            entSelectedPD_partAreaIDprop As Integer)
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.offsetTopBack = valVar2
        cabParameterBackup(entSelectedPD_partAreaIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Horizontal top-front overlap, stored as passed. Unlike the vertical overlap setters further
    ''' down, it is not checked against level or divide flags.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalTopFront(valVar1 As Integer,
                                                                                        valVar2 As Double,
                                                                                        entSelectedPD_partIDprop As Integer,
                                                                                        entSelectedPD_partAreaIDprop As Integer)
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.overlapHorizontalTopFront = valVar2
        cabParameterBackup(entSelectedPD_partAreaIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Back counterpart of overlapHorizontalTopFront, with the same
    ''' entSelectedPD_partAreaIDprop-only backup.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalTopBack(valVar1 As Integer,
                                                                                       valVar2 As Double,
                                                                                       entSelectedPD_partIDprop As Integer,
                                                                                       entSelectedPD_partAreaIDprop As Integer)
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.overlapHorizontalTopBack = valVar2
        cabParameterBackup(entSelectedPD_partAreaIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Last setter whose backup takes every argument from entSelectedPD_partAreaIDprop. The setters
    ''' after it use other index splits.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_offsetBottomFront(valVar1 As Integer, valVar2 As Double,
                                                                                entSelectedPD_partIDprop As Integer,
                                                                                entSelectedPD_partAreaIDprop As Integer)
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.offsetBottomFront = valVar2
        cabParameterBackup(entSelectedPD_partAreaIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub
    ''' <summary>
    ''' The backup here mixes both selection indices, unlike the setters just before and after it.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_offsetBottomBack(valVar1 As Integer, valVar2 As Double,
                                                                               entSelectedPD_partIDprop As Integer,
                                                                               entSelectedPD_partAreaIDprop As Integer)
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.offsetBottomBack = valVar2
        ' Only the first argument is entSelectedPD_partIDprop; the column, row, sub-area, level
        ' and area ID string all come from the entSelectedPD_partAreaIDprop entry. With partIDprop
        ' 3 and partAreaIDprop 5, the call gets 3 together with entry 5's ids and string.
        cabParameterBackup(entSelectedPD_partIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' From here to the end of the module, every setter uses the zDiffBottom split: the first
    ''' argument and the four ids come from entSelectedPD_partIDprop, and only the area ID string
    ''' comes from entSelectedPD_partAreaIDprop.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalFront(valVar1 As Integer,
                                                                                     valVar2 As Double,
                                                                                     entSelectedPD_partIDprop As Integer,
                                                                                     entSelectedPD_partAreaIDprop As Integer)
        ' Stored without bounds or sign checks. Any Double, including a negative one, is kept.
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.overlapHorizontalFront = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub
    ''' <summary>
    ''' Back counterpart of overlapHorizontalFront. Each horizontal overlap side is a separate field
    ''' with its own setter.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalBack(valVar1 As Integer,
                                                                                    valVar2 As Double,
                                                                                    entSelectedPD_partIDprop As Integer,
                                                                                    entSelectedPD_partAreaIDprop As Integer)
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.overlapHorizontalBack = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Left-side horizontal overlap, written directly to the area at valVar1.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalLeft(valVar1 As Integer,
                                                                                    valVar2 As Double,
                                                                                    entSelectedPD_partIDprop As Integer,
                                                                                    entSelectedPD_partAreaIDprop As Integer)
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.overlapHorizontalLeft = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub
    ''' <summary>
    ''' Right-side horizontal overlap. It does not depend on, or adjust, overlapHorizontalLeft.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalRight(valVar1 As Integer,
                                                                                     valVar2 As Double,
                                                                                     entSelectedPD_partIDprop As Integer,
                                                                                     entSelectedPD_partAreaIDprop As Integer)
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.overlapHorizontalRight = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Bottom-left horizontal overlap, stored as given and followed by the partIDprop-based backup.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalBottomLeft(valVar1 As Integer,
                                                                                          valVar2 As Double,
                                                                                          entSelectedPD_partIDprop As Integer,
                                                                                          entSelectedPD_partAreaIDprop As Integer)
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.overlapHorizontalBottomLeft = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub
    ''' <summary>
    ''' Bottom-right horizontal overlap, the last of the horizontal overlap setters.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalBottomRight(valVar1 As Integer,
                                                                                           valVar2 As Double,
                                                                                           entSelectedPD_partIDprop As Integer,
                                                                                           entSelectedPD_partAreaIDprop As Integer)
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.overlapHorizontalBottomRight = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Front vertical offset. Unlike the vertical overlaps below, this value is not clamped.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_offsetVerticalFront(valVar1 As Integer, valVar2 As Double,
                                                                                  entSelectedPD_partIDprop As Integer,
                                                                                  entSelectedPD_partAreaIDprop As Integer)
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.offsetVerticalFront = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub
    ''' <summary>
    ''' Back vertical offset, written unchanged before the backup call.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_offsetVerticalBack(valVar1 As Integer, valVar2 As Double,
                                                                                 entSelectedPD_partIDprop As Integer,
                                                                                 entSelectedPD_partAreaIDprop As Integer)
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.offsetVerticalBack = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' This setter does not always store valVar2 as passed. A positive overlap is kept only when
    ''' the area sits at level 1 or below and the cabinet's cabDivideTop or the area's msThroughTop
    ''' is set. Otherwise it is stored as 0.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_overlapVerticalTop(valVar1 As Integer, valVar2 As Double,
                                                                                 entSelectedPD_partIDprop As Integer,
                                                                                 entSelectedPD_partAreaIDprop As Integer)
        ' Not binds tighter than And, and And tighter than Or. So the test reads: valVar2 > 0 And
        ' (level > 1 Or (Not cabDivideTop And Not msThroughTop)). For example, valVar2 5, level 1,
        ' cabDivideTop False and msThroughTop True gives False Or False, so 5 is kept; the same
        ' input at level 2 becomes 0. Zero, negative and NaN values fail the > 0 test and pass
        ' unchanged. And and Or do not short-circuit, so entry valVar1 is read even when valVar2
        ' is not positive.
        If valVar2 > 0 And (TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).idLevelprop > 1 Or
            Not TelteDex.cabParameterList(TelteDex.cabParameterActive).cabDivideTop And
            Not TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.msThroughTop) Then valVar2 = 0
        ' valVar2 is passed ByVal, so resetting it to 0 above changes only the stored overlap,
        ' never the caller's variable. The flags are read at call time, so a later change to
        ' msThroughTop does not revisit a value stored here.
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.overlapVerticalTop = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Mirror of overlapVerticalTop for the bottom edge. It uses the cabinet's cabDivideBottom and
    ''' the area's msThroughBottom instead of the top flags.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_overlapVerticalBottom(valVar1 As Integer, valVar2 As Double,
                                                                                    entSelectedPD_partIDprop As Integer,
                                                                                    entSelectedPD_partAreaIDprop As Integer)
        ' Same precedence as the top check: a positive value survives only at level 1 or below
        ' when cabDivideBottom or msThroughBottom is True. For example, valVar2 4, level 1,
        ' cabDivideBottom True gives level > 1 False Or (False And ...) False, so 4 is kept.
        If valVar2 > 0 And (TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).idLevelprop > 1 Or
            Not TelteDex.cabParameterList(TelteDex.cabParameterActive).cabDivideBottom And
            Not TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.msThroughBottom) Then valVar2 = 0
        ' The stored value is either valVar2 or the 0 forced by the check above. The backup then
        ' runs in either case.
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.overlapVerticalBottom = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Back offset, stored as passed with no clamping.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_offsetBack(valVar1 As Integer, valVar2 As Double,
                                                                         entSelectedPD_partIDprop As Integer,
                                                                         entSelectedPD_partAreaIDprop As Integer)
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.offsetBack = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Top part of the back offset, independent of offsetBack and offsetBackBottom.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_offsetBackTop(valVar1 As Integer, valVar2 As Double,
                                                                            entSelectedPD_partIDprop As Integer,
                                                                            entSelectedPD_partAreaIDprop As Integer)
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.offsetBackTop = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Bottom part of the back offset, written straight to the area at valVar1.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_offsetBackBottom(valVar1 As Integer, valVar2 As Double,
                                                                               entSelectedPD_partIDprop As Integer,
                                                                               entSelectedPD_partAreaIDprop As Integer)
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.offsetBackBottom = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Left part of the back offset, stored unchanged.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_offsetBackLeft(valVar1 As Integer, valVar2 As Double,
                                                                             entSelectedPD_partIDprop As Integer,
                                                                             entSelectedPD_partAreaIDprop As Integer)
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.offsetBackLeft = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub
    ''' <summary>
    ''' Right part of the back offset. It is not balanced against offsetBackLeft.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_offsetBackRight(valVar1 As Integer, valVar2 As Double,
                                                                              entSelectedPD_partIDprop As Integer,
                                                                              entSelectedPD_partAreaIDprop As Integer)
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.offsetBackRight = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub
    ''' <summary>
    ''' This is the only setter that takes a Boolean, and it is one of the inputs overlapVerticalTop
    ''' checks. Setting it does not re-run that check. An overlap already zeroed stays 0 after the
    ''' flag turns True, and a stored positive overlap stays after it turns False. To get the clamp
    ''' you expect, set the flag first and the overlap afterwards.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_msThroughTop(valVar1 As Integer, valVar2 As Boolean,
                                                                           entSelectedPD_partIDprop As Integer,
                                                                           entSelectedPD_partAreaIDprop As Integer)
        ' Only the flag changes; overlapVerticalTop on the same area keeps whatever was last
        ' written to it.
        TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(valVar1).cabAreaParameters.msThroughTop = valVar2
        ' The backup follows the same partIDprop split as the other setters from
        ' overlapHorizontalFront onward, so entry entSelectedPD_partIDprop supplies the ids.
        cabParameterBackup(entSelectedPD_partIDprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, TelteDex.cabParameterList(TelteDex.cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub
End Module
