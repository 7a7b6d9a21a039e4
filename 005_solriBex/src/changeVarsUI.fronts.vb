' Setters that each change one parameter of a cabinet area in the active entry of
' cabParameterList, chosen by cabParameterActive, and then call cabParameterBackup. The area being
' edited is chosen by valVar1. Where a method touches a single front or interior, valVar3 is that
' element's position. The backup call always comes after the change and always takes its column,
' row, sub-area and level from area entSelectedPD_partIDprop and its id string from area
' entSelectedPD_partAreaIDprop. Most values come in as arguments, but the lock and mirror setters
' also read controls on TelteDex2017 while they run. Callers therefore depend on both the shared
' parameter list and the current state of the form.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Geometry
Partial Public Module changeVarsUI

    ''' <summary>
    ''' Appends valVar2 to the fronts of area valVar1, or empties that collection when valVar3 is
    ''' negative; either way cabParameterBackup runs afterwards. Here valVar3 only selects the
    ''' branch and is never used as a position, so valVar3 = 0 and valVar3 = 7 both add the new
    ''' front at the end.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_Add _
     (valVar1 As Integer, valVar2 As cabAreaParameter.front, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, valVar3 As Integer)

        ' On the clearing branch valVar2 is not read. openArea and backDelete keep whatever values
        ' they had, because nothing here resets them. For example, valVar3 = -1 leaves the area
        ' with no fronts but with the flags unchanged.
        If valVar3 < 0 Then
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts.Clear()
        Else
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts.Add(valVar2)
            ' The flags follow the typeID of the front being added. 907 or 903 raises both
            ' openArea and backDelete, 901 raises only backDelete, and any other typeID leaves
            ' both alone. They are only ever set to True here, so adding a later front of another
            ' type does not lower a flag raised earlier.
            If valVar2.typeID = 907 Or valVar2.typeID = 903 Then
                cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.openArea = True
                cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.backDelete = True
            ElseIf valVar2.typeID = 901 Then
                cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.backDelete = True
            End If
        End If

        ' This backup block is repeated by every setter in the module. Column, row, sub-area and
        ' level come from area entSelectedPD_partIDprop, while areaIDString comes from area
        ' entSelectedPD_partAreaIDprop, and neither index has to equal valVar1. The caller must
        ' therefore pass indices that describe the area it has just edited. The fourth argument is
        ' 0 in every call here, and the block also runs on the clearing branch.
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                           cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                           0,
                           cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                           cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                           cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub

    ''' <summary>
    ''' Replaces the whole front at position valVar3 of area valVar1 with valVar2, instead of
    ''' changing single fields. Unlike the add method, it does not look at typeID, so openArea and
    ''' backDelete stay as they were even when valVar2 has typeID 907, 903 or 901. There is no Count
    ''' check, so valVar3 must address a front that already exists.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts _
    (valVar1 As Integer, valVar2 As cabAreaParameter.front, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, valVar3 As Integer)


        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3) = valVar2

        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                 0,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub
    ''' <summary>
    ''' Writes the area-level Fronttype. The stored value is valVar3; valVar2 only fills out the
    ''' signature shared with the other setters and is not read.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronttype _
    (valVar1 As Integer, valVar2 As cabAreaParameter.front, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, valVar3 As Integer)


        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.Fronttype = valVar3

        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                 0,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub
    ''' <summary>
    ''' Changes only the typeID of front valVar3, using the Integer valVar2 as the new value.
    ''' Because the flag logic of the add method is not repeated here, switching a front to 907, 903
    ''' or 901 this way does not raise openArea or backDelete.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_typeID _
   (valVar1 As Integer, valVar2 As Integer, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, valVar3 As Integer)


        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).typeID = valVar2

        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                 0,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub
    ''' <summary>
    ''' Writes heightFix on front valVar3 of area valVar1. Without a Count check, the front must
    ''' already exist when this is called.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_heightFix _
    (valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, valVar3 As Integer)


        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).heightFix = valVar2

        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                 0,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub
    ''' <summary>
    ''' Interior setter for heightFix, which also copies the same value into drawerHeight of
    ''' interior valVar3. After the call both fields are equal; a value of 180.5 ends up in each.
    ''' The front setter above writes only heightFix.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiors_heightFix _
    (valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, valVar3 As Integer)


        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors(valVar3).heightFix = valVar2
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors(valVar3).drawerHeight = valVar2

        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                 0,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub

    ''' <summary>
    ''' The guard Count &gt; valVar3 skips both the write and the backup when valVar3 lies past the
    ''' last front. With three fronts, valVar3 = 2 updates the last one and valVar3 = 3 does nothing
    ''' at all, so the caller gets no sign that the call was ignored.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_DoubleDoorWidthLeft _
    (valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, valVar3 As Integer)

        If cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts.Count > valVar3 Then
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).doubleDoorWidthLeft = valVar2

            cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                     0,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
        End If

    End Sub
    ''' <summary>
    ''' Right-hand counterpart of doubleDoorWidthLeft, with the same Count guard. An index past the
    ''' last front leaves both the front and the backup untouched.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_DoubleDoorWidthRight _
    (valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, valVar3 As Integer)

        If cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts.Count > valVar3 Then
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).doubleDoorWidthRight = valVar2

            cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                     0,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
        End If

    End Sub
    ''' <summary>
    ''' Writes doubleDoorHeightLeft on front valVar3 under the same Count guard as the width
    ''' setters, so a missing front is skipped without an error.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_DoubleDoorHeightLeft _
    (valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, valVar3 As Integer)

        If cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts.Count > valVar3 Then
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).doubleDoorHeightLeft = valVar2

            cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                     0,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
        End If

    End Sub
    ''' <summary>
    ''' Right-hand counterpart of doubleDoorHeightLeft. It is guarded the same way and runs the
    ''' backup only when the write happens.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_DoubleDoorHeightRight _
    (valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, valVar3 As Integer)

        If cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts.Count > valVar3 Then
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).doubleDoorHeightRight = valVar2

            cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                     0,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
        End If

    End Sub
    ''' <summary>
    ''' Stores the Boolean valVar2 as doubleDoorHandleLeft on front valVar3. No other field or form
    ''' control is involved, unlike the lock and mirror setters further down.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_DoubleDoorHandleLeft _
    (valVar1 As Integer, valVar2 As Boolean, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, valVar3 As Integer)

        If cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts.Count > valVar3 Then
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).doubleDoorHandleLeft = valVar2

            cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                     0,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
        End If

    End Sub
    ''' <summary>
    ''' Stores valVar2 as doubleDoorHandleRight. It is independent of the left flag, so both, one or
    ''' neither can be True.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_DoubleDoorHandleRight _
    (valVar1 As Integer, valVar2 As Boolean, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, valVar3 As Integer)

        If cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts.Count > valVar3 Then
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).doubleDoorHandleRight = valVar2

            cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                     0,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
        End If

    End Sub
    ''' <summary>
    ''' Stores valVar2 as doubleDoorFolding on front valVar3, guarded and backed up like the other
    ''' double-door setters.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_DoubleDoorFolding _
    (valVar1 As Integer, valVar2 As Boolean, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, valVar3 As Integer)

        If cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts.Count > valVar3 Then
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).doubleDoorFolding = valVar2

            cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                     0,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
        End If

    End Sub

    ''' <summary>
    ''' Only doorLock comes from the arguments. doorLockName, doorLockLeft and doorLockRight are
    ''' read from controls on TelteDex2017 during the call, so those controls must already show the
    ''' intended values. All four fields are rewritten even when valVar2 is False, which means the
    ''' name and side flags follow the form even then.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_DoorLock _
   (valVar1 As Integer, valVar2 As Boolean, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, valVar3 As Integer)


        If cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts.Count > valVar3 Then
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).doorLock = valVar2
            ' The Text of ComboBoxItem20 is copied exactly as it stands. Nothing here checks it
            ' against a list of known names.
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).doorLockName = TelteDex2017.ComboBoxItem20.Text
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).doorLockLeft = TelteDex2017.CheckBoxItem41.Checked
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).doorLockRight = TelteDex2017.CheckBoxItem42.Checked


            cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                     0,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
        End If

    End Sub

    ''' <summary>
    ''' As with the lock setter, only doorMirror comes from valVar2. The four offsets and the two
    ''' side flags are read from controls on TelteDex2017 while the method runs, and all of them are
    ''' overwritten whether valVar2 is True or False.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_DoorMirror _
    (valVar1 As Integer, valVar2 As Boolean, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, valVar3 As Integer)


        If cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts.Count > valVar3 Then
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).doorMirror = valVar2
            ' Val reads the leading number of the text, stops at the first character it cannot use
            ' and accepts only a period as the decimal mark. So "12.5" gives 12.5, "12,5" gives 12
            ' and "abc" gives 0, and no error is raised. The same applies to the three offsets
            ' below.
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).doorMirrorDL = Val(TelteDex2017.TextBoxItem129.Text)
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).doorMirrorDR = Val(TelteDex2017.TextBoxItem131.Text)
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).doorMirrorDU = Val(TelteDex2017.TextBoxItem132.Text)
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).doorMirrorDO = Val(TelteDex2017.TextBoxItem130.Text)
            ' Unlike the lock setter, which assigns Checked directly, these side flags go through
            ' Val and a test against zero. A flag becomes True only when that Val result is
            ' non-zero.
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).doorMirrorLeft = Not (Val(TelteDex2017.CheckBoxItem106.Checked) = 0)
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).doorMirrorRight = Not (Val(TelteDex2017.CheckBoxItem107.Checked) = 0)

            cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                     0,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                     cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
        End If

    End Sub

    ''' <summary>
    ''' Writes heightRatio on front valVar3 with no Count check, so the index must be valid. The
    ''' interior heightRatio has its own setter below.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_heightRatio _
       (valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, valVar3 As Integer)


        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).heightRatio = valVar2

        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                 0,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub

    ''' <summary>
    ''' Changes only the interior's heightRatio. Unlike the interior heightFix setter, it leaves
    ''' that interior's drawerHeight as it was.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiors_heightRatio _
       (valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, valVar3 As Integer)


        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors(valVar3).heightRatio = valVar2

        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                 0,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub

    ''' <summary>
    ''' Writes drawerDepth on front valVar3 of area valVar1. There is no Count guard, so the front
    ''' must already exist.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_drawerdepth _
(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, valVar3 As Integer)


        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).drawerDepth = valVar2

        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                 0,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub

    ''' <summary>
    ''' Writes drawerHeight on front valVar3 only. An interior's drawerHeight is changed separately,
    ''' through the interior heightFix setter.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_drawerheight _
(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer, valVar3 As Integer)


        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts(valVar3).drawerHeight = valVar2

        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                 0,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub


    ''' <summary>
    ''' Area-level setter with no element index. The Integer valVar2 goes straight into usedFront of
    ''' area valVar1, and the backup follows.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_usedFront _
    (valVar1 As Integer, valVar2 As Integer, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)


        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.usedFront = valVar2

        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                 0,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub

    ''' <summary>
    ''' Stores valVar2 in noDividerChildArea of area valVar1 as given. Nothing here checks its range
    ''' or how it relates to the area's fronts.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_noDividerChildArea _
    (valVar1 As Integer, valVar2 As Integer, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)


        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.noDividerChildArea = valVar2

        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                 0,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub

    ''' <summary>
    ''' Stores valVar2 in noVDivider of area valVar1 as given, followed by the same backup call as
    ''' the other setters.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_noVDivider _
(valVar1 As Integer, valVar2 As Integer, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)


        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.noVDivider = valVar2

        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                 0,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub

    ''' <summary>
    ''' Stores the Double valVar2 in yDiffFront of area valVar1. Like the other area-level setters,
    ''' it takes no front index and makes no range check.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_yDiffFront _
(valVar1 As Integer, valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)


        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.yDiffFront = valVar2

        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop,
                 0,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop,
                 cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub

End Module
