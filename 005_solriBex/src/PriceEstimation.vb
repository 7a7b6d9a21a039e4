' Accumulates quantity totals (lengths, areas, a volume and piece counts) from cabParts objects.
' Fifty-three public dvStructure accumulators are the shared state, each labelled with a "$$dv"
' name. initialiseZero sets every total to zero. fillDVCabPart is then called once per part and
' adds that part's amounts to the matching totals. returnValbyID hands back an accumulator by a
' numeric ID from 1 to 53. Because fillDVCabPart only adds, totals from earlier parts persist
' until initialiseZero runs again; the imported cabConstants supply part names the method compares
' against.
Imports solriBex.cabConstants
Public Class PriceEstimation

    ''' <summary>
    ''' Each accumulator starts with value 0, and the two-argument dvStructure constructor gives it
    ''' price and wage 1. The quoted string is the label it carries, and returnValbyID gives each
    ''' one a fixed numeric ID in declaration order.
    ''' </summary>
    Public dv_platte_lfm_gerade As New dvStructure("$$dv platte lfm gerade", 0)
    Public dv_platte_lfm_schraeg As New dvStructure("$$dv platte lfm schräg", 0)
    Public dv_platte_m2_eben As New dvStructure("$$dv platte m2 eben", 0)
    Public dv_platte_m2_gebogen As New dvStructure("$$dv platte m2 geboben", 0)
    Public dv_massiv_lfm As New dvStructure("$$dv massiv lfm", 0)
    Public dv_massiv_m3 As New dvStructure("$$dv massiv m3", 0)
    Public dv_massiv_stk As New dvStructure("$$dv massiv stk", 0)
    Public dv_belag1_m2 As New dvStructure("$$dv belag1 m2", 0)
    Public dv_oberf_m2 As New dvStructure("$$dv oberf m2", 0)
    Public dv_kante1_lfm_gebogen As New dvStructure("$$dv kante1 lfm gebogen", 0)
    Public dv_kante1_lfm_gerade As New dvStructure("$$dv kante1 lfm gerade", 0)
    Public dv_kranzprofil_lfm_gebogen As New dvStructure("$$dv kranzprofil lfm gebogen", 0)
    Public dv_kranzprofil_lfm_gerade As New dvStructure("$$dv kranzprofil lfm gerade", 0)
    Public dv_kranzprofil_stk_gebogen As New dvStructure("$$dv kranzprofil stk gebogen", 0)
    Public dv_kranzprofil_stk_gerade As New dvStructure("$$dv kranzprofil stk gerade", 0)
    Public dv_leiste_lfm_gebogen As New dvStructure("$$dv leiste lfm gebogen", 0)
    Public dv_leiste_lfm_gerade As New dvStructure("$$dv leiste lfm gerade", 0)
    Public dv_leiste_stk_gebogen As New dvStructure("$$dv leiste stk gebogen", 0)
    Public dv_leiste_stk_gerade As New dvStructure("$$dv leiste stk gerade", 0)
    Public dv_lichtleiste_lfm_gebogen As New dvStructure("$$dv lichtleiste lfm gebogen", 0)
    Public dv_lichtleiste_lfm_gerade As New dvStructure("$$dv lichtleiste lfm gerade", 0)
    Public dv_lichtleiste_stk_gebogen As New dvStructure("$$dv lichtleiste stk gebogen", 0)
    Public dv_lichtleiste_stk_gerade As New dvStructure("$$dv lichtleiste stk gerade", 0)
    Public dv_wap_lfm_gebogen As New dvStructure("$$dv wap lfm gebogen", 0)
    Public dv_wap_lfm_gerade As New dvStructure("$$dv wap lfm gerade", 0)
    Public dv_wap_stk_gebogen As New dvStructure("$$dv wap stk gebogen", 0)
    Public dv_wap_stk_gerade As New dvStructure("$$dv wap stk gerade", 0)
    Public dv_sk1_stk As New dvStructure("$$dv sk1 stk", 0)
    Public dv_auszug_stk As New dvStructure("$$dv auszug stk", 0)
    Public dv_band_stk As New dvStructure("$$dv band stk", 0)
    Public dv_bodentrg_stk_gerade As New dvStructure("$$dv bodentrg stk gerade", 0)
    Public dv_bodentrg_stk_schraeg As New dvStructure("$$dv bodentrg stk schräg", 0)
    Public dv_griff_stk As New dvStructure("$$dv griff stk", 0)
    Public dv_schloss_stk As New dvStructure("$$dv schloss stk", 0)
    Public dv_sockelfuss_stk As New dvStructure("$$dv sockelfuss stk", 0)
    Public dv_stopper_stk As New dvStructure("$$dv stopper stk", 0)
    Public dv_verbinder_apl_stk_gerade As New dvStructure("$$dv verbinder apl stk gerade", 0)
    Public dv_verbinder_apl_stk_schraeg As New dvStructure("$$dv verbinder apl stk schräg", 0)
    Public dv_verbinder_korpus_stk_gerade As New dvStructure("$$dv verbinder korpus stk gerade", 0)
    Public dv_verbinder_korpus_stk_schraeg As New dvStructure("$$dv verbinder korpus stk schräg", 0)
    Public dv_verbinder_mitte_stk_gerade As New dvStructure("$$dv verbinder mitte stk gerade", 0)
    Public dv_verbinder_mitte_stk_schraeg As New dvStructure("$$dv verbinder mitte stk schräg", 0)
    Public dv_falz_lfm_gebogen As New dvStructure("$$dv falz lfm gebogen", 0)
    Public dv_falz_lfm_gerade As New dvStructure("$$dv falz lfm gerade", 0)
    Public dv_nut_lfm_gebogen As New dvStructure("$$dv nut lfm gebogen", 0)
    Public dv_nut_lfm_gerade As New dvStructure("$$dv nut lfm gerade", 0)
    Public dv_profil1_lfm_gebogen As New dvStructure("$$dv profil1 lfm gebogen", 0)
    Public dv_profil1_lfm_gerade As New dvStructure("$$dv profil1 lfm gerade", 0)
    Public dv_bohrung_stk As New dvStructure("$$dv bohrung stk", 0)
    Public dv_bohrunglr_stk As New dvStructure("$$dv bohrunglr stk", 0)
    Public dv_kante1_stk_gerade As New dvStructure("$$dv kante1 stk gerade", 0)
    Public dv_mittelseite_stk As New dvStructure("$$dv mittelseite stk", 0)
    Public dv_platte_stk_eben As New dvStructure("$$dv platte stk eben", 0)

    ''' <summary>
    ''' Does nothing itself; the field initialisers above already give every total zero, so a fresh
    ''' instance needs no initialiseZero call before its first part.
    ''' </summary>
    Public Sub New()


    End Sub

    ''' <summary>
    ''' Resets only valueDV of all 53 accumulators and leaves nameDV, priceDV and wageDV as they
    ''' are. Call it before feeding the parts of a new estimate, or the new totals add onto the old
    ''' ones.
    ''' </summary>
    Sub initialiseZero()

        dv_platte_lfm_gerade.valueDV = 0
        dv_platte_lfm_schraeg.valueDV = 0
        dv_platte_m2_eben.valueDV = 0
        dv_platte_m2_gebogen.valueDV = 0
        dv_massiv_lfm.valueDV = 0
        dv_massiv_m3.valueDV = 0
        dv_massiv_stk.valueDV = 0
        dv_belag1_m2.valueDV = 0
        dv_oberf_m2.valueDV = 0
        dv_kante1_lfm_gebogen.valueDV = 0
        dv_kante1_lfm_gerade.valueDV = 0
        dv_kante1_stk_gerade.valueDV = 0
        dv_kranzprofil_lfm_gebogen.valueDV = 0
        dv_kranzprofil_lfm_gerade.valueDV = 0
        dv_kranzprofil_stk_gebogen.valueDV = 0
        dv_kranzprofil_stk_gerade.valueDV = 0
        dv_leiste_lfm_gebogen.valueDV = 0
        dv_leiste_lfm_gerade.valueDV = 0
        dv_leiste_stk_gebogen.valueDV = 0
        dv_leiste_stk_gerade.valueDV = 0
        dv_lichtleiste_lfm_gebogen.valueDV = 0
        dv_lichtleiste_lfm_gerade.valueDV = 0
        dv_lichtleiste_stk_gebogen.valueDV = 0
        dv_lichtleiste_stk_gerade.valueDV = 0
        dv_wap_lfm_gebogen.valueDV = 0
        dv_wap_lfm_gerade.valueDV = 0
        dv_wap_stk_gebogen.valueDV = 0
        dv_wap_stk_gerade.valueDV = 0
        dv_sk1_stk.valueDV = 0
        dv_auszug_stk.valueDV = 0
        dv_band_stk.valueDV = 0
        dv_bodentrg_stk_gerade.valueDV = 0
        dv_bodentrg_stk_schraeg.valueDV = 0
        dv_griff_stk.valueDV = 0
        dv_schloss_stk.valueDV = 0
        dv_sockelfuss_stk.valueDV = 0
        dv_stopper_stk.valueDV = 0
        dv_verbinder_apl_stk_gerade.valueDV = 0
        dv_verbinder_apl_stk_schraeg.valueDV = 0
        dv_verbinder_korpus_stk_gerade.valueDV = 0
        dv_verbinder_korpus_stk_schraeg.valueDV = 0
        dv_verbinder_mitte_stk_gerade.valueDV = 0
        dv_verbinder_mitte_stk_schraeg.valueDV = 0
        dv_falz_lfm_gebogen.valueDV = 0
        dv_falz_lfm_gerade.valueDV = 0
        dv_nut_lfm_gebogen.valueDV = 0
        dv_nut_lfm_gerade.valueDV = 0
        dv_profil1_lfm_gebogen.valueDV = 0
        dv_profil1_lfm_gerade.valueDV = 0
        dv_bohrung_stk.valueDV = 0
        dv_bohrunglr_stk.valueDV = 0
        dv_mittelseite_stk.valueDV = 0
        dv_platte_stk_eben.valueDV = 0

    End Sub


#Region "adding values based on cabinet structure part"

    ''' <summary>
    ''' Adds one part's contribution to the running totals and returns nothing; read the results
    ''' afterwards through the fields or returnValbyID. Every part adds to the plate perimeter and
    ''' area totals, and its properties decide whether it also adds to the solid, covering, surface
    ''' and edge totals. partName must be set, because StartsWith is called on it further down.
    ''' </summary>
    Public Sub fillDVCabPart(ByVal cabPart As cabParts)

        ' All three dimensions are divided by 1000 before use, so a 600 by 400 by 19 part enters
        ' the sums as 0.6, 0.4 and 0.019.
        Dim plLengthB As Double = cabPart.partLength / 1000
        Dim plWidthB As Double = cabPart.partWidth / 1000
        Dim plThicknessB As Double = cabPart.partThickness / 1000

        '### Platte
        If cabPart.angleBackprop = 0 And cabPart.angleFrontprop = 0 And cabPart.angleLeftprop = 0 And cabPart.angleRightprop = 0 Then
            ' The perimeter goes to the straight total only when all four angle properties are
            ' exactly 0; any non-zero angle sends it to the angled total instead. Either way the
            ' full perimeter is added, e.g. 2 * 0.6 + 2 * 0.4 = 2.0 for the 600 by 400 part.
            dv_platte_lfm_gerade.valueDV = dv_platte_lfm_gerade.valueDV + 2 * plLengthB + 2 * plWidthB 'Platte lfm_gerade
        Else
            dv_platte_lfm_schraeg.valueDV = dv_platte_lfm_schraeg.valueDV + 2 * plLengthB + 2 * plWidthB 'Platte lfm_schräg
        End If
            ' The face area is added for every part regardless of its angles, e.g. 0.6 * 0.4 =
            ' 0.24.
            dv_platte_m2_eben.valueDV = dv_platte_m2_eben.valueDV + plLengthB * plWidthB 'Platte m2_eben
        dv_platte_m2_gebogen.valueDV = dv_platte_m2_gebogen.valueDV ' Platte m2_gebogen
        '### Massiv
            If cabPart.partListArray(54) = "3" Then
                ' Reached only when element 54 of partListArray is the string "3". The array must
                ' have at least 55 elements, or the index in the condition throws. Such a part
                ' adds its length, its volume and one piece.
                dv_massiv_lfm.valueDV = dv_massiv_lfm.valueDV + plLengthB 'Massiv LFM
                ' Volume is the product of all three scaled dimensions, e.g. 0.6 * 0.4 * 0.019 =
                ' 0.00456.
                dv_massiv_m3.valueDV = dv_massiv_m3.valueDV + (plLengthB * plWidthB * plThicknessB) 'Massiv M3 zu klären 
                dv_massiv_stk.valueDV = dv_massiv_stk.valueDV + 1 'Massiv Stck
            Else
                dv_massiv_lfm.valueDV = dv_massiv_lfm.valueDV 'Massiv LFM
                dv_massiv_m3.valueDV = dv_massiv_m3.valueDV 'Massiv M3 zu klären 
                dv_massiv_stk.valueDV = dv_massiv_stk.valueDV 'Massiv Stck
            End If
        '### Belag
            If cabPart.veneerInsideprop <> "" Or cabPart.veneerOutsideprop <> "" Then dv_belag1_m2.valueDV = dv_belag1_m2.valueDV + (plLengthB * plWidthB)
            ' Here and in the covering line above, the area is added once when either side has a
            ' value, not once per side. VB string comparison treats Nothing as equal to "", so an
            ' unset property counts as empty.
            If cabPart.surfaceInsideprop <> "" Or cabPart.surfaceOutsideprop <> "" Then dv_oberf_m2.valueDV = dv_oberf_m2.valueDV + (plLengthB * plWidthB)
        '### Kanten
            If cabPart.edgeBackprop <> "" Then
                ' Back and front edges add the part length, left and right edges add the width,
                ' and each edged side adds one piece. For the 600 by 400 part with front and left
                ' edges, 0.6 + 0.4 = 1.0 goes to the length total and 2 to the piece count.
                dv_kante1_lfm_gerade.valueDV = dv_kante1_lfm_gerade.valueDV + plLengthB
                dv_kante1_stk_gerade.valueDV = dv_kante1_stk_gerade.valueDV + 1
            End If
            If cabPart.edgeFrontprop <> "" Then
                dv_kante1_lfm_gerade.valueDV = dv_kante1_lfm_gerade.valueDV + plLengthB
                dv_kante1_stk_gerade.valueDV = dv_kante1_stk_gerade.valueDV + 1
            End If
            If cabPart.edgeLeftprop <> "" Then
                dv_kante1_lfm_gerade.valueDV = dv_kante1_lfm_gerade.valueDV + plWidthB
                dv_kante1_stk_gerade.valueDV = dv_kante1_stk_gerade.valueDV + 1
            End If
            If cabPart.edgeRightprop <> "" Then
                dv_kante1_lfm_gerade.valueDV = dv_kante1_lfm_gerade.valueDV + plWidthB
                dv_kante1_stk_gerade.valueDV = dv_kante1_stk_gerade.valueDV + 1
            End If
            dv_kante1_lfm_gebogen.valueDV = dv_kante1_lfm_gebogen.valueDV
        '### Kranzprofil 
        dv_kranzprofil_lfm_gebogen.valueDV = dv_kranzprofil_lfm_gebogen.valueDV
        dv_kranzprofil_lfm_gerade.valueDV = dv_kranzprofil_lfm_gerade.valueDV
        dv_kranzprofil_stk_gebogen.valueDV = dv_kranzprofil_stk_gebogen.valueDV
        dv_kranzprofil_stk_gerade.valueDV = dv_kranzprofil_stk_gerade.valueDV
        '### Leiste
        dv_leiste_lfm_gebogen.valueDV = dv_leiste_lfm_gebogen.valueDV
        dv_leiste_lfm_gerade.valueDV = dv_leiste_lfm_gerade.valueDV
        dv_leiste_stk_gebogen.valueDV = dv_leiste_stk_gebogen.valueDV
        dv_leiste_stk_gerade.valueDV = dv_leiste_stk_gerade.valueDV
        '### Lichtleiste
        dv_lichtleiste_lfm_gebogen.valueDV = dv_lichtleiste_lfm_gebogen.valueDV
        dv_lichtleiste_lfm_gerade.valueDV = dv_lichtleiste_lfm_gerade.valueDV
        dv_lichtleiste_stk_gebogen.valueDV = dv_lichtleiste_stk_gebogen.valueDV
        dv_lichtleiste_stk_gerade.valueDV = dv_lichtleiste_stk_gerade.valueDV
        '### Wellenprofil
            If cabPart.partName = nameBlendeLinks Or cabPart.partName = nameBlendeRechts Then
                ' Any of the four Blende names from cabConstants adds the part length, never the
                ' width, and one piece to the straight totals. Both branches add the same amounts.
                dv_wap_lfm_gerade.valueDV = dv_wap_lfm_gerade.valueDV + plLengthB
                dv_wap_stk_gerade.valueDV = dv_wap_stk_gerade.valueDV + 1
            ElseIf cabPart.partName = nameBlendeOben Or cabPart.partName = nameBlendeUnten Then
                dv_wap_lfm_gerade.valueDV = dv_wap_lfm_gerade.valueDV + plLengthB
                dv_wap_stk_gerade.valueDV = dv_wap_stk_gerade.valueDV + 1
            End If
            dv_wap_lfm_gebogen.valueDV = dv_wap_lfm_gebogen.valueDV
            dv_wap_stk_gebogen.valueDV = dv_wap_stk_gebogen.valueDV
        '### Schubkastenteile 
            If cabPart.partName = nameDrawerboxBottom Or cabPart.partName = nameDrawerBottom Then
                ' Each part named as either drawer bottom constant adds one to both the sk1 and
                ' the auszug piece counts.
                dv_sk1_stk.valueDV = dv_sk1_stk.valueDV + 1
                dv_auszug_stk.valueDV = dv_auszug_stk.valueDV + 1
            End If
        '### Kleinteile

            dv_band_stk.valueDV = dv_band_stk.valueDV
            dv_bodentrg_stk_gerade.valueDV = dv_bodentrg_stk_gerade.valueDV
            dv_bodentrg_stk_schraeg.valueDV = dv_bodentrg_stk_schraeg.valueDV
        ' String.StartsWith compares case-sensitively here, so only names beginning with lowercase
        ' "handle" count as one griff piece.
        If cabPart.partName.StartsWith("handle") Then dv_griff_stk.valueDV = dv_griff_stk.valueDV + 1
            dv_schloss_stk.valueDV = dv_schloss_stk.valueDV
        ' Compares against the literal "Sockelfuss" rather than an imported constant.
        If cabPart.partName = "Sockelfuss" Then dv_sockelfuss_stk.valueDV = dv_sockelfuss_stk.valueDV + 1
            dv_stopper_stk.valueDV = dv_stopper_stk.valueDV

            dv_verbinder_apl_stk_gerade.valueDV = dv_verbinder_apl_stk_gerade.valueDV
            dv_verbinder_apl_stk_schraeg.valueDV = dv_verbinder_apl_stk_schraeg.valueDV
            dv_verbinder_korpus_stk_gerade.valueDV = dv_verbinder_korpus_stk_gerade.valueDV
            dv_verbinder_korpus_stk_schraeg.valueDV = dv_verbinder_korpus_stk_schraeg.valueDV
            dv_verbinder_mitte_stk_gerade.valueDV = dv_verbinder_mitte_stk_gerade.valueDV
            dv_verbinder_mitte_stk_schraeg.valueDV = dv_verbinder_mitte_stk_schraeg.valueDV
        '### Fertigungsgänge 
        dv_falz_lfm_gebogen.valueDV = dv_falz_lfm_gebogen.valueDV
                dv_falz_lfm_gerade.valueDV = dv_falz_lfm_gerade.valueDV
            dv_nut_lfm_gebogen.valueDV = dv_nut_lfm_gebogen.valueDV
                dv_nut_lfm_gerade.valueDV = dv_nut_lfm_gerade.valueDV
            dv_profil1_lfm_gebogen.valueDV = dv_profil1_lfm_gebogen.valueDV
                dv_profil1_lfm_gerade.valueDV = dv_profil1_lfm_gerade.valueDV

    End Sub
#End Region

#Region "returndvbyid"
    ''' <summary>
    ''' Returns the accumulator object itself, not a copy of its numbers, so changes the caller
    ''' makes to the result change this instance's totals. IDs 1 to 53 follow the declaration order
    ''' of the fields. Any other ID matches no Case and the function returns Nothing, so callers
    ''' must check the result before use.
    ''' </summary>
    Public Function returnValbyID(dvID As Integer) As dvStructure

        Select Case dvID
            Case 1
                Return dv_platte_lfm_gerade
            Case 2
                Return dv_platte_lfm_schraeg
            Case 3
                Return dv_platte_m2_eben
            Case 4
                Return dv_platte_m2_gebogen
            Case 5
                Return dv_massiv_lfm
            Case 6
                Return dv_massiv_m3
            Case 7
                Return dv_massiv_stk
            Case 8
                Return dv_belag1_m2
            Case 9
                Return dv_oberf_m2
            Case 10
                Return dv_kante1_lfm_gebogen
            Case 11
                Return dv_kante1_lfm_gerade
            Case 12
                Return dv_kranzprofil_lfm_gebogen
            Case 13
                Return dv_kranzprofil_lfm_gerade
            Case 14
                Return dv_kranzprofil_stk_gebogen
            Case 15
                Return dv_kranzprofil_stk_gerade
            Case 16
                Return dv_leiste_lfm_gebogen
            Case 17
                Return dv_leiste_lfm_gerade
            Case 18
                Return dv_leiste_stk_gebogen
            Case 19
                Return dv_leiste_stk_gerade
            Case 20
                Return dv_lichtleiste_lfm_gebogen
            Case 21
                Return dv_lichtleiste_lfm_gerade
            Case 22
                Return dv_lichtleiste_stk_gebogen
            Case 23
                Return dv_lichtleiste_stk_gerade
            Case 24
                Return dv_wap_lfm_gebogen
            Case 25
                Return dv_wap_lfm_gerade
            Case 26
                Return dv_wap_stk_gebogen
            Case 27
                Return dv_wap_stk_gerade
            Case 28
                Return dv_sk1_stk
            Case 29
                Return dv_auszug_stk
            Case 30
                Return dv_band_stk
            Case 31
                Return dv_bodentrg_stk_gerade
            Case 32
                Return dv_bodentrg_stk_schraeg
            Case 33
                Return dv_griff_stk
            Case 34
                Return dv_schloss_stk
            Case 35
                Return dv_sockelfuss_stk
            Case 36
                Return dv_stopper_stk
            Case 37
                Return dv_verbinder_apl_stk_gerade
            Case 38
                Return dv_verbinder_apl_stk_schraeg
            Case 39
                Return dv_verbinder_korpus_stk_gerade
            Case 40
                Return dv_verbinder_korpus_stk_schraeg
            Case 41
                Return dv_verbinder_mitte_stk_gerade
            Case 42
                Return dv_verbinder_mitte_stk_schraeg
            Case 43
                Return dv_falz_lfm_gebogen
            Case 44
                Return dv_falz_lfm_gerade
            Case 45
                Return dv_nut_lfm_gebogen
            Case 46
                Return dv_nut_lfm_gerade
            Case 47
                Return dv_profil1_lfm_gebogen
            Case 48
                Return dv_profil1_lfm_gerade
            Case 49
                Return dv_bohrung_stk
            Case 50
                Return dv_bohrunglr_stk
            ' ID 51 is the edge piece count. It comes after the drilling IDs rather than next to
            ' the other edge totals at 10 and 11.
            Case 51
                Return dv_kante1_stk_gerade
            Case 52
                Return dv_mittelseite_stk
            Case 53
                Return dv_platte_stk_eben

        End Select
    End Function
#End Region


    ''' <summary>
    ''' Holds one named quantity with its price and wage factors. It is a class, so every holder of
    ''' a reference sees and changes the same object.
    ''' </summary>
    Class dvStructure
        Public nameDV As String
        ''' <summary>
        ''' The running quantity that fillDVCabPart adds to and initialiseZero resets.
        ''' </summary>
        Public valueDV As Double
        Public wageDV As Double
        Public priceDV As Double

        ''' <summary>
        ''' Leaves nameDV as Nothing and all three numbers at 0, whereas the two-argument
        ''' constructor sets price and wage to 1.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Used by every field of the outer class. Sets the label and starting quantity, and sets
        ''' priceDV and wageDV to 1; nothing in this class changes those two afterwards.
        ''' </summary>
        Sub New(nameDVIn As String, valueDVIN As Double)
            nameDV = nameDVIn
            valueDV = valueDVIN
            priceDV = 1
            wageDV = 1

        End Sub

    End Class

End Class
