' Computes the price and the part-list entries for a configured board from an "OBJ:"-prefixed
' selection string. The string's '#' or ';' separated fields are object IDs, and the first field
' names the formula object. The price function walks dataWizzardObjekteList and takes the formula
' from the entry whose ID matches the first field. It sorts the prices of the other selected
' entries into slots by matTyp, substitutes them for $...$ placeholders and has cabMath evaluate
' the result. The parts procedure filters dataWizzardMatRefList by main group, looks up each
' reference's price by name in dataWizzardMatDatenList and adds one part-list line per counted
' piece. Both need at least ten fields and a non-empty group; otherwise the function returns 0 and
' the procedure adds nothing.
#Region "Imports"

Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports System.Math

#End Region ' Imports

Partial Public Module PelraTo

    ''' <summary>
    ''' Module-level list read directly by findPreisObjektePelraTo, so it has to be filled before
    ''' that function is called.
    ''' </summary>
    Dim dataWizzardObjekteList As List(Of BGRObjekte)

#Region "Datawizard Funktionen für Regalboden"

    ''' <summary>
    ''' Returns the filled price formula's result for the board, rounded to two decimals.
    ''' useHauptGruppe only has to be non-empty here; unlike in findPartsObjektePelraTo, it does not
    ''' filter the objects.
    ''' </summary>
    Public Function findPreisObjektePelraTo(useHauptGruppe As String, checkStr As String) As Double

        ' Keeps its default of 0 when fewer than ten fields arrive or the group is empty, which is
        ' what the function then returns.
        Dim retWert As Double

        checkStr = Replace(checkStr, "OBJ:", "")
        ' Both separators are treated alike: "OBJ:5#12;7" becomes "5#12;7", then "5;12;7", and
        ' splits into {"5","12","7"}.
        Dim objektNummern() As String = Split(Replace(checkStr, "#", ";"), ";")

        ' Ten fields are the minimum because the loop further down reads indices 0 through 9
        ' without further checks.
        If objektNummern.Length >= 10 Then

            ' formel bereits berechnen

            If useHauptGruppe <> "" Then

                Dim tmpPreis As Double = -1
                Dim equStr As String = ""

                ' Each slot holds a price string taken from the selected entry of the matching
                ' matTyp; if several selected entries share a type, the last one in list order
                ' wins.
                Dim holzArt As String = ""
                Dim ober As String = ""
                Dim typ As String = ""

                Dim boden As String = ""

                Dim siphon As String = ""
                Dim oeffnung As String = ""
                Dim griff As String = ""

                Dim objAnz As Integer = objektNummern.Count

                Dim objektBildPfad As String = globalVars.m3BaugruppenTexturPfad
                Dim matBildPfad As String

                For Each tmpObj As BGRObjekte In dataWizzardObjekteList

                    ' The entry matching the first field only supplies the formula; its own price
                    ' and type are not used.
                    If tmpObj.matID = objektNummern(0).ToString Then

                        ' formel

                        equStr = tmpObj.matFormel

                    Else

                        ' Only entries whose ID appears among the selected fields contribute to a
                        ' price slot.
                        If objektNummern.Contains(Val(tmpObj.matID)) Then

                            If tmpObj.matTyp = "Boden" Then

                                boden = tmpObj.matPreis
                                matBildPfad = objektBildPfad & tmpObj.matText & ".jpg"
                                If Not tmpObj.matText.Contains("9mm") And Not tmpObj.matText.Contains("9 mm") Then
                                Else
                                End If

                            ElseIf tmpObj.matTyp = "Grifffräsung" Then

                                griff = tmpObj.matPreis

                            ElseIf tmpObj.matTyp = "Holzart" Then

                                holzArt = tmpObj.matPreis

                                ' disanzleisten aufrechnen

                                Dim tmpDistPanelCount As Integer = 0

                                ' Counts the left and right distance panels whose stored ID is
                                ' zero or greater, giving 0, 1 or 2.
                                If cabDrawingMiddle.lastIDPanelDistLeftM3 >= 0 Then
                                    tmpDistPanelCount += 1
                                End If

                                If cabDrawingMiddle.lastIDPanelDistRightM3 >= 0 Then
                                    tmpDistPanelCount += 1
                                End If

                            ElseIf tmpObj.matTyp = "Oberfläche" Then

                                ober = tmpObj.matPreis

                            ElseIf tmpObj.matTyp = "Siphonausschnitt" Then

                                siphon = tmpObj.matPreis

                            ElseIf tmpObj.matTyp = "Typ" Then

                                typ = tmpObj.matPreis

                            ElseIf tmpObj.matTyp = "Öffnung / Schließung" Then

                                oeffnung = tmpObj.matPreis

                            Else

                                typ = typ

                            End If

                        End If

                    End If

                Next

                ' GRIFF - Wenn keine Griffraster vorhanden und keine klassische Griffleiste *
                If griff = "" Then griff = "0"
                ' Griff and a type price that valFromString reads as 0 both become a literal "0",
                ' so their placeholders always receive a number.
                If cabMath.valFromString(typ) = 0 Then typ = "0"


                ' Replacement is plain text, so slots no selected entry filled insert an empty
                ' string. For example, "$Holzart$*1.2+$Typ$" with Holzart "40" and no Typ becomes
                ' "40*1.2+0".
                equStr = Replace(equStr, "$Holzart$", holzArt)
                equStr = Replace(equStr, "$Oberfläche$", ober)
                equStr = Replace(equStr, "$Typ$", typ)
                equStr = Replace(equStr, "$Boden$", boden)
                equStr = Replace(equStr, "$Grifffräsung$", griff)
                equStr = Replace(equStr, "$Siphonausschnitt$", siphon)
                equStr = Replace(equStr, "$Öffnung$", oeffnung)
                equStr = Replace(equStr, "$Boden$", boden)

                ' jetzt equ auswerten
                tmpPreis = cabMath.solveEquation(equStr)

                ' Math.Round without a mode rounds exact midpoints to the even neighbour.
                tmpPreis = Math.Round(tmpPreis, 2)


                Dim tmpStr As String = ""

                For j As Integer = 0 To 9
                    If objektNummern(j) <> "0" Then
                        tmpStr = tmpStr & ";" & objektNummern(j)
                    End If
                Next

                retWert = tmpPreis


            Else

                retWert = 0

            End If

        End If

        Return (retWert)

    End Function

    ''' <summary>
    ''' Adds part-list lines for references in the given main group whose objektID equals the first
    ''' field; unlike in the price function, useHauptGruppe filters the data here.
    ''' </summary>
    Public Sub findPartsObjektePelraTo(useHauptGruppe As String, checkStr As String)

        checkStr = Replace(checkStr, "OBJ:", "")

        Dim objektNummern() As String = Split(Replace(checkStr, "#", ";"), ";")

        If objektNummern.Length >= 10 Then
            ' formel bereits berechnen

            If useHauptGruppe <> "" Then

                For Each tmpMatRef As BGRObjektMatReferenz In dataWizzardMatRefList

                    If tmpMatRef.objektGruppe = useHauptGruppe Then

                        If tmpMatRef.objektID = objektNummern(0).ToString Then

                            ' preis finden!

                            Dim tmpPreis As Double = 0
                            ' Materials are matched by name. Only the first match is used; with no
                            ' match the price stays 0 and the label's text part is empty.
                            Dim matPreis As List(Of BGRObjektMatDaten) = dataWizzardMatDatenList.Where(Function(matDat) matDat.matName = tmpMatRef.objektName).ToList
                            If matPreis.Count > 0 Then
                                tmpPreis = cabMath.valFromString(matPreis(0).matPreis)
                            End If

                            ' partlist add....
                            ' für alle anzahl der möglichen Teile zufügen
                            For zz As Integer = 0 To tmpMatRef.objektAnzahl - 1

                                ' The loop runs objektAnzahl times, a String converted to the
                                ' bound, so "3" adds three identical lines. Each label is
                                ' m3NULLStr, the reference name, "/" and the material text.
                                Call cabDrawing.addHWtoPartList(globalVars.m3NULLStr & tmpMatRef.objektName & "/" & If(matPreis.Count > 0, matPreis(0).matText, ""), tmpPreis.ToString, "", 0, "", False)

                            Next

                        End If

                    End If

                Next

            End If

        End If

    End Sub

#End Region ' Datawizard Funktionen für Regalboden

#Region "Strukturen"

    ''' <summary>
    ''' Name and texture pair kept as strings.
    ''' </summary>
    Public Structure BGRDistanzleisten
        Public distName As String
        Public distTextur As String
    End Structure

    ''' <summary>
    ''' Same fields as BGRObjektBedingungen: a node and object ID with a condition string and a
    ''' subgroup number.
    ''' </summary>
    Public Structure BGRMatBedingungen
        Public NodeID As Integer
        Public ObjektID As Integer
        Public Bedingung As String
        Public Untergruppe As Integer
    End Structure

    ''' <summary>
    ''' Describes a processing step by short code and group, with up to ten string parameters, a
    ''' condition, the object ID and a texture.
    ''' </summary>
    Public Structure BGRObjektBearbeitungen
        Public Kurzzeichen As String
        Public Gruppe As String
        Public Var1 As String
        Public Var2 As String
        Public Var3 As String
        Public Var4 As String
        Public Var5 As String
        Public Var6 As String
        Public Var7 As String
        Public Var8 As String
        Public Var9 As String
        Public Var10 As String
        Public Bearbeitung As String
        Public Bedingung As String
        Public ObjektID As String
        Public Textur As String
    End Structure

    ''' <summary>
    ''' All values, including depth, diameter and distances, are stored as strings.
    ''' </summary>
    Public Structure BGRObjektBearbeitungenAlt
        Public bearbName As String
        Public bearbText As String
        Public bearbReferenz As String
        Public bearbRichtung As String
        Public bearbTiefe As String
        Public bearbDurchmesser As String
        Public bearbDistX As String
        Public bearbDistY As String
        Public bearbDistZ As String
        Public bearbMirror As String
    End Structure

    Public Structure BGRObjektBedingungen
        Public NodeID As Integer
        Public ObjektID As Integer
        Public Bedingung As String
        Public Untergruppe As Integer
    End Structure

    ''' <summary>
    ''' Links a node to the nodes above and below through RefTop and RefBottom, with the referenced
    ''' object's type and value. Default and query flags are kept as strings.
    ''' </summary>
    Public Structure BGRObjektKetten
        Public StartNode As String
        Public NodeID As Integer
        Public Hauptgruppe As String
        Public RefTop As Integer
        Public RefBottom As Integer
        Public RefObjektTyp As String
        Public RefObjektWert As String
        Public IsDefaultWert As String
        Public WertAbfragen As String
    End Structure

    ''' <summary>
    ''' Material row looked up by matName in findPartsObjektePelraTo, where matPreis goes through
    ''' valFromString and matText ends the part-list label.
    ''' </summary>
    Public Structure BGRObjektMatDaten
        Public matName As String
        Public matText As String
        Public matPreis As String
        Public matID As String
        Public matTextur As String
        Public matPosX As String
        Public matPosY As String
        Public matPosZ As String
        Public matLX As String
        Public matLY As String
        Public matLZ As String
    End Structure

    ''' <summary>
    ''' Reference row filtered by objektGruppe and objektID; objektAnzahl is a string that sets how
    ''' many part-list lines are added.
    ''' </summary>
    Public Structure BGRObjektMatReferenz
        Public objektGruppe As String
        Public objektName As String
        Public objektID As String
        Public objektTyp As String
        Public objektAnzahl As String
        Public Untergruppe As Integer
    End Structure

    ''' <summary>
    ''' Row read by the price function: matID is compared with the selection fields, matTyp picks
    ''' the slot, matPreis is inserted as text and matFormel holds the formula of the first field's
    ''' entry.
    ''' </summary>
    Public Structure BGRObjekte
        Public matID As String
        Public matHauptgruppe As String
        Public matTyp As String
        Public matText As String
        Public matFormel As String
        Public matPreis As String
    End Structure

    ''' <summary>
    ''' Holds names, two images, a numeric ID and a Double value for one profile.
    ''' </summary>
    Public Structure m3KantenProfil
        Public Name As String
        Public NamePartlist As String
        Public Namelong As String
        Public KZZ As String
        Public profilImageOben As System.Drawing.Image
        Public profilImageUnten As System.Drawing.Image
        Public ID As Integer
        Public APZ As Double
    End Structure

#End Region ' Strukturen

End Module
