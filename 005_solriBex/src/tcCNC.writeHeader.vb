' Works out the raw-part length and width of the current part (partCNCUse) as strings with a dot
' for the decimal point, stored in eVar, and then writes header template lines through
' zeilenSchreiben. Both header methods call initializeEVar first, so eVar only carries values set
' in that call. The size depends on rotation on the CNC, the INI allowances, edge thicknesses and
' premilling. writeHeader also copies its final sizes into plrtFromHeader and pbrtFromHeader.
' workCTop, workCBottom, workSide and the INI strings are read here, so they must be set before
' either method is called.
Imports System.Data.SqlClient
Imports System.IO
Imports devDept.Eyeshot
Imports devDept.Graphics
Imports devDept.Geometry
Partial Module tcCNC
    Dim eVar As exchangeVar
    ''' <summary>
    ''' Set to zero by writeHeader when edge thicknesses are taken off a formatted part's raw size.
    ''' </summary>
    Dim panelOffsetLength As Double
    Dim panelOffsetWidth As Double
    ''' <summary>
    ''' Together with workCBottom this decides whether allowances are zeroed; writeHeader also
    ''' returns early on it in all-in-one mode 2.
    ''' </summary>
    Dim workCTop As Integer
    Dim workCBottom As Integer
    Dim workSide As Integer

    Public partCNCUse As cabParts

    Dim w As StreamWriter 'wird besser gleich vorlaufen deklariert

    ''' <summary>
    ''' INIPremillEdges and INIRotateToX are compared through UCase, so any letter case matches;
    ''' INICNC2NoEdges must equal "True" exactly.
    ''' </summary>
    Dim INIPremillEdges As String

    Dim INIKAMPremillMM As String

    Dim INICNC2NoEdges As String

    ''' <summary>
    ''' Allowances may be written with a decimal comma. The comma is replaced before Val, because
    ''' Val stops at a comma: Val("2,5") gives 2, while Val("2.5") gives 2.5.
    ''' </summary>
    Dim INIAddLength As String
    Dim INIAddWidth As String
    Dim INIRotateToX As String


    ''' <summary>
    ''' Final raw length and width of the last writeHeader call, kept after eVar is reset by the
    ''' next initializeEVar.
    ''' </summary>
    Dim plrtFromHeader As String
    Dim pbrtFromHeader As String

    Public Sub writeHeader(w As StreamWriter, fromBelow As Integer)
        '**************************************************************************************************************************************************************
        'Subroutine zum Schreiben des Headers
        '**************************************************************************************************************************************************************
        Dim cncPart As cabParts
        cncPart = partCNCUse
        ' In all-in-one mode 2 with top-side work present, a call with fromBelow = 1 writes no
        ' header at all and leaves eVar unchanged.
        If globalVars.CNCAllInOne = 2 And workCTop > 0 And fromBelow = 1 Then Exit Sub
        If partCNCUse.partName = cabConstants.nameSeiteRechts Then
            cabConstants.nameBodenUnten = cabConstants.nameBodenUnten
        End If

        initializeEVar()
        eVar.zugabeL = Replace(INIAddLength, ",", ".")
        eVar.zugabeB = Replace(INIAddWidth, ",", ".")
        ' The allowances are zeroed when only the top side is worked, when the part is already
        ' formatted, or when fromBelow is 10 or more.
        If (workCTop > 0 And workCBottom = 0) Or isFormatted = True Or fromBelow >= 10 Then
            eVar.zugabeL = 0
            eVar.zugabeB = 0
        End If

        ' With rotation on the CNC and no rotation to X, the Y size becomes the length.
        If cncPart.rotateOnCNC = 1 And UCase(INIRotateToX) = "FALSE" Then

            eVar.plRohteil = Replace((cncPart.lengthYprop + Val(Replace(INIAddLength, ",", "."))).ToString, ",", ".")
            eVar.pbRohteil = Replace((cncPart.lengthXprop + Val(Replace(INIAddWidth, ",", "."))).ToString, ",", ".")
            If premillEdge = True And premillEdgeMM > 0 And formatPart = True Then
                ' With premilling on a format part, partListArray(47) gives the length plus the
                ' allowance. For example, 600 with INIAddLength "2,5" gives "602.5".
                eVar.plRohteil = Replace((cncPart.partListArray(47) + Val(Replace(INIAddLength, ",", "."))).ToString, ",", ".")
                eVar.pbRohteil = Replace((cncPart.partListArray(46) + Val(Replace(INIAddWidth, ",", "."))).ToString, ",", ".")
            Else
                eVar.plRohteil = Replace((cncPart.partListArray(47)).ToString, ",", ".")
                eVar.pbRohteil = Replace((cncPart.partListArray(46)).ToString, ",", ".")
            End If


            ' Keeps the length at least as large as the width when the part is longer in X. For
            ' example, "300"/"500" with lengthXprop 500 and lengthYprop 300 becomes "500"/"300".
            If cabMath.valFromString(eVar.plRohteil) < cabMath.valFromString(eVar.pbRohteil) And cncPart.lengthXprop > cncPart.lengthYprop Then
                Dim tempSwitch = eVar.plRohteil
                eVar.plRohteil = eVar.pbRohteil
                eVar.pbRohteil = tempSwitch
            End If

        Else
            ' Length is the X size less the edges at indices 16 and 10; width is the Y size less
            ' the edges at indices 7 and 13; each then gets its allowance.
            eVar.plRohteil = Replace((cncPart.lengthXprop - cabMath.valFromString(partCNCUse.partListArray(16)) - cabMath.valFromString(partCNCUse.partListArray(10)) + Val(Replace(INIAddLength, ",", "."))).ToString, ",", ".")
            eVar.pbRohteil = Replace((cncPart.lengthYprop - cabMath.valFromString(partCNCUse.partListArray(7)) - cabMath.valFromString(partCNCUse.partListArray(13)) + Val(Replace(INIAddWidth, ",", "."))).ToString, ",", ".")
            If premillEdge = True And premillEdgeMM > 0 And formatPart = True Then
                eVar.pl = (cabMath.valFromString(eVar.pl) - Val(Replace(INIAddLength, ",", "."))).ToString
                eVar.pb = (cabMath.valFromString(eVar.pb) - Val(Replace(INIAddWidth, ",", "."))).ToString
                eVar.plRohteil = Replace((cncPart.partListArray(46)).ToString, ",", ".")
                eVar.pbRohteil = Replace((cncPart.partListArray(47)).ToString, ",", ".")
                ' When rotating to X, the roles of elements 46 and 47 swap, and pl and pb are
                ' swapped with them.
                If cncPart.rotateOnCNC = 1 And UCase(INIRotateToX) = "TRUE" Then
                    eVar.plRohteil = Replace((cncPart.partListArray(47)).ToString, ",", ".")
                    eVar.pbRohteil = Replace((cncPart.partListArray(46)).ToString, ",", ".")
                    Dim temp = eVar.pl
                    eVar.pl = eVar.pb
                    eVar.pb = temp
                End If
            Else
                ' Without premilling, rotation alone decides whether element 47 or 46 is the
                ' length.
                If (cncPart.rotateOnCNC = 1) Then
                    eVar.plRohteil = Replace((cncPart.partListArray(47)), ",", ".")
                    eVar.pbRohteil = Replace((cncPart.partListArray(46)), ",", ".")
                Else
                    eVar.plRohteil = Replace((cncPart.partListArray(46)), ",", ".")
                    eVar.pbRohteil = Replace((cncPart.partListArray(47)), ",", ".")
                End If
            End If
        End If
        ' For an already formatted part, the raw size is the plain proportional size with no
        ' allowance, replacing every value set above.
        If isFormatted = True Then


            If cncPart.rotateOnCNC = 1 And UCase(INIRotateToX) = "FALSE" Then
                eVar.plRohteil = Replace((cncPart.lengthYprop).ToString, ",", ".")
                eVar.pbRohteil = Replace((cncPart.lengthXprop).ToString, ",", ".")
            Else
                eVar.plRohteil = Replace(cncPart.lengthXprop, ",", ".")
                eVar.pbRohteil = Replace(cncPart.lengthYprop, ",", ".")
            End If

        End If
        ' Without premilling, CNC2NoEdges takes the edge thicknesses off a formatted part worked
        ' on side 1. For example, length 800 with edges 1 and 2 becomes "797". The panel offsets
        ' are then reset.
        If UCase(INIPremillEdges) <> "TRUE" And isFormatted = True And workSide = 1 And INICNC2NoEdges = "True" Then
            If eVar.plRohteil IsNot Nothing Then
                eVar.plRohteil = Replace((cabMath.valFromString(eVar.plRohteil) - cabMath.valFromString(partCNCUse.partListArray(16)) - cabMath.valFromString(partCNCUse.partListArray(10))).ToString, ",", ".")
            End If

            If eVar.pbRohteil IsNot Nothing Then
                eVar.pbRohteil = Replace((cabMath.valFromString(eVar.pbRohteil) - cabMath.valFromString(partCNCUse.partListArray(7)) - cabMath.valFromString(partCNCUse.partListArray(13))).ToString, ",", ".")

            End If
            panelOffsetLength = 0
            panelOffsetWidth = 0

        End If

        ' Copies the INI premill amount into the shared premillEdge fields; later calls, including
        ' writeHeader2, see these values.
        If UCase(INIPremillEdges) = "TRUE" And Val(INIKAMPremillMM) > 0 And isFormatted = True And workSide >= 1 And INICNC2NoEdges = "True" Then
            premillEdgeMM = Val(INIKAMPremillMM)
            premillEdge = True
            CNC2NoEdgesWithPremillEdgeMM = True
            ' Each edge with a thickness above zero adds premillEdgeMM minus that thickness. For
            ' example, premilling 3 on a 1 mm edge adds 2. For a rotated part, edges 7 and 13
            ' widen the length and edges 16 and 10 widen the width; otherwise it is the reverse.
            If cncPart.rotateOnCNC = 1 Then
                If cabMath.valFromString(partCNCUse.partListArray(7)) > 0 Then
                    eVar.plRohteil = Replace((cabMath.valFromString(eVar.plRohteil) + (premillEdgeMM - (cabMath.valFromString(partCNCUse.partListArray(7))))).ToString, ",", ".")
                End If
                If cabMath.valFromString(partCNCUse.partListArray(13)) > 0 Then
                    eVar.plRohteil = Replace((cabMath.valFromString(eVar.plRohteil) + (premillEdgeMM - (cabMath.valFromString(partCNCUse.partListArray(13))))).ToString, ",", ".")
                End If

                If cabMath.valFromString(partCNCUse.partListArray(16)) > 0 Then
                    eVar.pbRohteil = Replace((cabMath.valFromString(eVar.pbRohteil) + (premillEdgeMM - (cabMath.valFromString(partCNCUse.partListArray(16))))).ToString, ",", ".")
                End If
                If cabMath.valFromString(partCNCUse.partListArray(10)) > 0 Then
                    eVar.pbRohteil = Replace((cabMath.valFromString(eVar.pbRohteil) + (premillEdgeMM - (cabMath.valFromString(partCNCUse.partListArray(10))))).ToString, ",", ".")
                End If
            Else
                If cabMath.valFromString(partCNCUse.partListArray(16)) > 0 Then
                    eVar.plRohteil = Replace((cabMath.valFromString(eVar.plRohteil) + (premillEdgeMM - (cabMath.valFromString(partCNCUse.partListArray(16))))).ToString, ",", ".")
                End If
                If cabMath.valFromString(partCNCUse.partListArray(10)) > 0 Then
                    eVar.plRohteil = Replace((cabMath.valFromString(eVar.plRohteil) + (premillEdgeMM - (cabMath.valFromString(partCNCUse.partListArray(10))))).ToString, ",", ".")
                End If

                If cabMath.valFromString(partCNCUse.partListArray(7)) > 0 Then
                    eVar.pbRohteil = Replace((cabMath.valFromString(eVar.pbRohteil) + (premillEdgeMM - (cabMath.valFromString(partCNCUse.partListArray(7))))).ToString, ",", ".")
                End If
                If cabMath.valFromString(partCNCUse.partListArray(13)) > 0 Then
                    eVar.pbRohteil = Replace((cabMath.valFromString(eVar.pbRohteil) + (premillEdgeMM - (cabMath.valFromString(partCNCUse.partListArray(13))))).ToString, ",", ".")
                End If
            End If
        End If
        ' Saved before the template lines are written, so these keep the sizes the header was
        ' written with.
        plrtFromHeader = eVar.plRohteil
        pbrtFromHeader = eVar.pbRohteil
        ' The header template is written before the part template.
        zeilenSchreiben("<Header>")

        zeilenSchreiben("<Part>")


    End Sub
    ''' <summary>
    ''' Unlike writeHeader, this has no early exit, and allowances are zeroed only for top-only
    ''' work. The raw size is the proportional size plus the allowance, with no edge or premill
    ''' correction. plrtFromHeader is left unchanged.
    ''' </summary>
    Public Sub writeHeader2(w As StreamWriter, fromBelow As Integer, formatHeader As Boolean)
        '**************************************************************************************************************************************************************
        'Subroutine zum Schreiben des Header 2nd Level
        '**************************************************************************************************************************************************************

        Dim cncPart As cabParts
        cncPart = partCNCUse
        initializeEVar()
        eVar.zugabeL = Replace(INIAddLength, ",", ".")
        eVar.zugabeB = Replace(INIAddWidth, ",", ".")
        ' Only the zugabe fields are zeroed here; the raw sizes below add the INI allowances
        ' directly.
        If workCTop > 0 And workCBottom = 0 Then
            eVar.zugabeL = 0
            eVar.zugabeB = 0
        End If

        If cncPart.rotateOnCNC = 1 And UCase(INIRotateToX) = "FALSE" Then

            eVar.plRohteil = Replace((cncPart.lengthYprop + Val(Replace(INIAddLength, ",", "."))).ToString, ",", ".")
            eVar.pbRohteil = Replace((cncPart.lengthXprop + Val(Replace(INIAddWidth, ",", "."))).ToString, ",", ".")
            ' premillEdge and premillEdgeMM may have been set by an earlier writeHeader call.
            If premillEdge = True And premillEdgeMM > 0 And formatPart = True Then
                eVar.plRohteil = Replace((cncPart.partListArray(47) + Val(Replace(INIAddLength, ",", "."))).ToString, ",", ".")
                eVar.pbRohteil = Replace((cncPart.partListArray(46) + Val(Replace(INIAddWidth, ",", "."))).ToString, ",", ".")
            End If
        Else
            eVar.plRohteil = Replace((cncPart.lengthXprop + Val(Replace(INIAddLength, ",", "."))).ToString, ",", ".")
            eVar.pbRohteil = Replace((cncPart.lengthYprop + Val(Replace(INIAddWidth, ",", "."))).ToString, ",", ".")
            If premillEdge = True And premillEdgeMM > 0 And formatPart = True Then
                eVar.plRohteil = Replace((cncPart.partListArray(46) + Val(Replace(INIAddLength, ",", "."))).ToString, ",", ".")
                eVar.pbRohteil = Replace((cncPart.partListArray(47) + Val(Replace(INIAddWidth, ",", "."))).ToString, ",", ".")
            End If
        End If
        ' A formatted part again takes its proportional size, overriding the allowance-based
        ' values.
        If isFormatted = True Then

            If cncPart.rotateOnCNC = 1 And UCase(INIRotateToX) = "FALSE" Then
                eVar.plRohteil = cncPart.lengthYprop
                eVar.pbRohteil = cncPart.lengthXprop
            Else
                eVar.plRohteil = cncPart.lengthXprop
                eVar.pbRohteil = cncPart.lengthYprop
            End If
        End If
        ' formatHeader picks which header template is written.
        If formatHeader = True Then
            zeilenSchreiben("<Header2Format>")

        Else
            zeilenSchreiben("<Header2>")

        End If

    End Sub


End Module
