Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Labels
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar.Metro
Imports DevComponents.Editors
Imports DevComponents.Editors.IntegerInput
Imports ccNcadRemote
Imports RestSharp
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers


Partial Public Class TelteDex2017
    Inherits MetroForm


    ''' <summary>
    ''' Copies the active cabinet's settings into the form's DotNetBar controls. The cabinet is the
    ''' entry of globalVars.cabParameterList at index globalVars.cabParameterActive, and the
    ''' sections are connections, rails, back panel, plinth, trims, fronts and handles, drilling,
    ''' project details and skirting. Nothing runs while textboxChanging is True. Several steps read
    ''' the controls' current state first: boxes showing "-", overlap boxes compared by value, and
    ''' the handle button's current text. The result therefore depends on what the form already
    ''' shows, not only on the stored parameters. The globalVars.startBox and globalVars.startPelraTo
    ''' flags switch extra fields and alternative layouts on or off. The only write back to shared
    ''' state is the skirting default into cabDimensions near the end.
    ''' </summary>
    Private Sub UpdateUI()
        'Aktualisieren
        If textboxChanging = False Then
            ComboBoxItem8.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnection.ToString()
            ComboBoxItem8.Text = "komisch"
            ' The optional connections are written only when they are set. When one is Nothing,
            ' its combo keeps whatever text it had before, for example from the previously active
            ' cabinet.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionRail IsNot Nothing Then
                ComboBoxItem23.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionRail.ToString()
                ComboBoxItem23.Text = "komisch"
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionDS IsNot Nothing Then
                ComboBoxItem24.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionDS.ToString()
                ComboBoxItem24.Text = "komisch"
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionMitre IsNot Nothing Then
                ComboBoxItem25.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionMitre.ToString()
                ComboBoxItem25.Text = "komisch"
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionDrawers IsNot Nothing Then
                ComboBoxItem22.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionDrawers.ToString()
                ComboBoxItem22.Text = "komisch"
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionDrawerBottom IsNot Nothing Then
                ComboBoxItem29.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionDrawerBottom.ToString()
                ComboBoxItem29.Text = "komisch"
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionP2P IsNot Nothing Then
                ComboBoxItem33.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionP2P.ToString()
                ComboBoxItem33.Text = "komisch"
            End If

            ' Rail values are read only from area 0 of the cabinet; other areas are not consulted
            ' here. A zero distance shows the width alone, and any other distance shows
            ' "width/distance". Decimal commas from culture-dependent ToString are turned into
            ' dots. Example: width 80 with distance 0 gives "80"; width 80 with distance 12.5 in a
            ' comma culture gives "80/12.5".
            If (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.railFrontDist = 0) Then
                TextBoxItem38.Text = Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.railFrontWidth.ToString(), ",", ".")

            Else
                TextBoxItem38.Text = Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.railFrontWidth.ToString(), ",", ".") + "/" +
                    Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.railFrontDist.ToString(), ",", ".")
            End If
            ' Same width-or-width/distance rule as the front rail, using the back rail's width and
            ' distance. Example: width 60 with distance 0 gives "60"; width 60 with distance 7.5
            ' gives "60/7.5".
            If (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.railBackDist = 0) Then
                TextBoxItem37.Text = Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.railBackWidth.ToString(), ",", ".")
            Else
                TextBoxItem37.Text = Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.railBackWidth.ToString(), ",", ".") + "/" +
                    Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.railBackDist.ToString(), ",", ".")
            End If
            ' The distances are also shown on their own, so a non-zero distance appears both here
            ' and after the slash in the combined box above.
            TextBoxItem140.Text = Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.railFrontDist.ToString(), ",", ".")
            TextBoxItem141.Text = Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.railBackDist.ToString(), ",", ".")

            ' Front rail type 0, 1 and 2 select CheckBoxItem6, 4 and 5. Only the matching box is
            ' set to True and none is set to False here, so a value outside 0 to 2 leaves all
            ' three as they were.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.railFrontType = 0 Then
                CheckBoxItem6.Checked = True
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.railFrontType = 1 Then
                CheckBoxItem4.Checked = True
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.railFrontType = 2 Then
                CheckBoxItem5.Checked = True
            End If
            ' Back rail type follows the same pattern: 0, 1 and 2 map to CheckBoxItem9, 7 and 8.
            ' Nothing is unchecked, and other values change nothing.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.railBackType = 0 Then
                CheckBoxItem9.Checked = True
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.railBackType = 1 Then
                CheckBoxItem7.Checked = True
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.railBackType = 2 Then
                CheckBoxItem8.Checked = True
            End If


            ' Only top type 2 checks ButtonItem103; every other value, including 0 and 1, unchecks
            ' it.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop = 2 Then
                ButtonItem103.Checked = True
            Else
                ButtonItem103.Checked = False
            End If


            ' The Boolean is mirrored explicitly into both states, so the box is always
            ' overwritten, never left as it was.
            If (globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailEdgeAutomatics = True) Then
                CheckBoxItem1.Checked = True
            Else
                CheckBoxItem1.Checked = False
            End If

            If (globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionInsideBack = True) Then
                CheckBoxItem49.Checked = True
            Else
                CheckBoxItem49.Checked = False
            End If
            'nur, wenn der Button noch nicht gedrückt wurde. Nach drücken NICHT mehr, denn dann wird er immer zurückgesetzt.
            If Not globalVars.startBox Then
                ' Back panel detail values 0 to 5 copy the text and image of ButtonItem108, 109,
                ' 110, 104, 111 and 105 in that order. The order is not numeric by item name: 3
                ' maps to 104 and 5 maps to 105. Any value outside 0 to 5 leaves ButtonItem107
                ' showing its previous choice.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 0 Then
                    'geht
                    Me.ButtonItem107.Text = Me.ButtonItem108.Text
                    Me.ButtonItem107.Image = Me.ButtonItem108.Image
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 1 Then
                    Me.ButtonItem107.Text = Me.ButtonItem109.Text
                    Me.ButtonItem107.Image = Me.ButtonItem109.Image
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 2 Then
                    Me.ButtonItem107.Text = Me.ButtonItem110.Text
                    Me.ButtonItem107.Image = Me.ButtonItem110.Image
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 3 Then
                    Me.ButtonItem107.Text = Me.ButtonItem104.Text
                    Me.ButtonItem107.Image = Me.ButtonItem104.Image
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 4 Then
                    Me.ButtonItem107.Text = Me.ButtonItem111.Text
                    Me.ButtonItem107.Image = Me.ButtonItem111.Image
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 5 Then
                    Me.ButtonItem107.Text = Me.ButtonItem105.Text
                    Me.ButtonItem107.Image = Me.ButtonItem105.Image
                End If

            End If
            ' The back panel dimensions are copied as they are, without the comma-to-dot
            ' replacement used for the rail fields above.
            Me.TextBoxItem11.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackGrooveDepth
            Me.TextBoxItem113.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackMaxGrooveWidth
            Me.TextBoxItem19.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackGrooveDist
            Me.TextBoxItem27.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackRebateDepth
            Me.TextBoxItem28.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackRebateDist
            Me.TextBoxItem29.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackFlatDist
            Me.TextBoxItem30.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackGrooveDistTyp4
            Me.TextBoxItem31.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackGrooveDepthTyp5
            Me.TextBoxItem32.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackGrooveDistTyp5
            Me.TextBoxItem9.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel
            ComboBoxItem9.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionBack
            ComboBoxItem9.Text = "komisch"

            ' The top-behind-back and bottom-behind-back flags each overwrite their checkbox in
            ' both directions.
            If globalVars.cabParameterList(globalVars.cabParameterActive).topBehindBack = True Then
                CheckBoxItem2.Checked = True
            Else
                CheckBoxItem2.Checked = False
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).bottomBehindBack = True Then
                CheckBoxItem3.Checked = True
            Else
                CheckBoxItem3.Checked = False
            End If

            ' The visible back panel flag drives the checked state of ButtonItem261 in both
            ' directions.
            If globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackPanel = True Then
                ButtonItem261.Checked = True
            Else
                ButtonItem261.Checked = False
            End If
            ComboBoxItem19.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackWallMount
            ComboBoxItem19.Text = "komisch"
            TextBoxItem104.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackMinThicknessDivider
            ' Each overlap box is rewritten only when its current text, parsed by
            ' cabMath.valFromString, differs from the stored number. Text that already stands for
            ' the stored value keeps the user's own spelling. Example: box "5.0" with a stored 5
            ' is left alone if valFromString reads it as 5; a stored 8 replaces it with "8".
            If cabMath.valFromString(TextBoxItem109.Text) <> globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapLeft Then
                TextBoxItem109.Text = globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapLeft
            End If
            ' Right overlap uses the same compare-before-write rule as the left one.
            If cabMath.valFromString(TextBoxItem110.Text) <> globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapRight Then
                TextBoxItem110.Text = globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapRight
            End If
            ' Top overlap uses the same compare-before-write rule.
            If cabMath.valFromString(TextBoxItem111.Text) <> globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop Then
                TextBoxItem111.Text = globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop
            End If
            ' Bottom overlap uses the same compare-before-write rule.
            If cabMath.valFromString(TextBoxItem112.Text) <> globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom Then
                TextBoxItem112.Text = globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom
            End If


            ' The row-of-holes placement flag is mirrored into CheckBoxItem109 in both directions.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlaceHorizontalInRowOfHoles = True Then
                CheckBoxItem109.Checked = True
            Else
                CheckBoxItem109.Checked = False
            End If
            ' Zero always unchecks the box. Any other number is assigned straight to CheckState,
            ' so 1 reads as Checked and 2 as the indeterminate state, giving the box three visible
            ' states.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabUseDurchgangsverbinder = 0 Then
                CheckBoxItem111.Checked = False
            Else
                CheckBoxItem111.CheckState = globalVars.cabParameterList(globalVars.cabParameterActive).cabUseDurchgangsverbinder
            End If

            'Sockel
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 0 Then
                ' Plinth types 0 to 4 copy the look of ButtonItem55, 56, 57, 122 and 123. The
                ' multi-digit plinth codes used in the startBox section below (600, 1000 and so
                ' on) match none of these branches, so ButtonItem54 then keeps its previous text
                ' and image.
                Me.ButtonItem54.Text = Me.ButtonItem55.Text
                Me.ButtonItem54.Image = Me.ButtonItem55.Image
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1 Then
                Me.ButtonItem54.Text = Me.ButtonItem56.Text
                Me.ButtonItem54.Image = Me.ButtonItem56.Image
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 2 Then
                Me.ButtonItem54.Text = Me.ButtonItem57.Text
                Me.ButtonItem54.Image = Me.ButtonItem57.Image
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 3 Then
                Me.ButtonItem54.Text = Me.ButtonItem122.Text
                Me.ButtonItem54.Image = Me.ButtonItem122.Image
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 4 Then
                Me.ButtonItem54.Text = Me.ButtonItem123.Text
                Me.ButtonItem54.Image = Me.ButtonItem123.Image
            End If
            ' The plinth height is written to TextBoxItem21 in every mode.
            Me.TextBoxItem21.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight

            ' In startBox mode the same plinth height is also copied into TextBoxItem128.
            If globalVars.startBox = True Then
                Me.TextBoxItem128.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight
            End If

            ' The single offset box is filled when all four plinth offsets are equal, in
            ' startPelraTo mode, or when the "PlinthDistOnlyFront" entry read through INI.Lesen is
            ' "1" and cabMath.checkVersionOK passes. In each case the front offset is shown. If
            ' none holds, TextBoxItem23 keeps its old text. VB's And does not short-circuit, so
            ' the INI read and the version check both run whenever that branch is reached.
            ' Example: offsets 30/30/30/30 give "30"; 30/30/50/30 outside startPelraTo with the
            ' setting off change nothing.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetRight And globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront And globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetBack Then
                Me.TextBoxItem23.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront
            ElseIf globalVars.startPelraTo = True Then
                Me.TextBoxItem23.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront
            ElseIf INI.Lesen("Design", "PlinthDistOnlyFront", globalVars.iniTelteDex) = "1" And cabMath.checkVersionOK(202619) Then
                Me.TextBoxItem23.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront
            End If
            ComboBoxItem11.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionPlinth
            ComboBoxItem11.Text = "komisch"
            ' The front and back plinth panel flags feed two checkbox pairs (20/22 and 21/23), so
            ' the same value appears in two places on the form.
            CheckBoxItem20.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthPanelFront
            CheckBoxItem21.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthPanelBack
            CheckBoxItem22.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthPanelFront
            CheckBoxItem23.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthPanelBack
            CheckBoxItem24.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthPanelLeft
            CheckBoxItem25.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthPanelRight
            ' The legs flag is mirrored into three checkboxes (28, 119, 120), which always show
            ' the same state after this call.
            CheckBoxItem28.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthLegs
            CheckBoxItem119.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthLegs
            CheckBoxItem120.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthLegs
            ComboBoxItem17.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthLegName
            ComboBoxItem17.Text = "komisch"
            CheckBoxItem53.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthLegsTrim
            CheckBoxItem54.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthLegsUnderVertical

            'Zarge
            CheckBoxItem35.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopPanelFront
            ' Like the plinth panels, the top trim's front and back flags are shown on two pairs
            ' of boxes, 35/31 and 36/32.
            CheckBoxItem36.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopPanelBack
            CheckBoxItem31.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopPanelFront
            CheckBoxItem32.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopPanelBack
            CheckBoxItem33.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopPanelLeft
            CheckBoxItem34.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopPanelRight
            CheckBoxItem55.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimMitre
            CheckBoxItem61.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimDivide
            CheckBoxItem123.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabDistBenchtop
            CheckBoxItem124.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabFrameBenchtop

            ' The back flags of the left and right trims sit on their own boxes, separate from the
            ' top trim checkboxes.
            CheckBoxItem100.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftPanelBack
            CheckBoxItem101.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightPanelBack

            ' Top trim types 0 to 3 copy the look of ButtonItem89, 90, 91 and 124. Any other value
            ' keeps ButtonItem86's previous display.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 0 Then
                Me.ButtonItem86.Text = Me.ButtonItem89.Text
                Me.ButtonItem86.Image = Me.ButtonItem89.Image
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 1 Then
                Me.ButtonItem86.Text = Me.ButtonItem90.Text
                Me.ButtonItem86.Image = Me.ButtonItem90.Image
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 2 Then
                Me.ButtonItem86.Text = Me.ButtonItem91.Text
                Me.ButtonItem86.Image = Me.ButtonItem91.Image
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 3 Then
                Me.ButtonItem86.Text = Me.ButtonItem124.Text
                Me.ButtonItem86.Image = Me.ButtonItem124.Image
            End If
            ' A box that currently shows "-" is never overwritten here, so the dash stays until
            ' other code replaces it. Any other text is replaced by the stored height.
            If Me.TextBoxItem22.Text <> "-" Then
                Me.TextBoxItem22.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight
            End If
            ' Same dash rule for the top trim's front offset.
            If Me.TextBoxItem24.Text <> "-" Then
                Me.TextBoxItem24.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetFront
            End If
            ComboBoxItem10.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionTrim
            ComboBoxItem10.Text = "komisch"
            ' The flush-to-front flag is shown first; whether the user may change it is decided
            ' right after.
            CheckBoxItem17.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront
            ' In startPelraTo mode, equal fronts being on locks the flush-to-front box. The
            ' equal-fronts box further down is locked in turn when flush-to-front is on together
            ' with a type-2 side trim. Example: equal fronts True in startPelraTo disables
            ' CheckBoxItem17; with equal fronts False or outside startPelraTo it is enabled again.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabEqualFronts = True And globalVars.startPelraTo = True Then
                CheckBoxItem17.Enabled = False
            Else
                CheckBoxItem17.Enabled = True
            End If


            CheckBoxItem47.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopToCeiling
            ' The four top panel overlaps use the same "-" guard as the heights, so each box keeps
            ' a dash independently of the others.
            If Me.TextBoxItem33.Text <> "-" Then
                Me.TextBoxItem33.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront
            End If
            If Me.TextBoxItem34.Text <> "-" Then
                Me.TextBoxItem34.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack
            End If
            If Me.TextBoxItem35.Text <> "-" Then
                Me.TextBoxItem35.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapLeft
            End If
            If Me.TextBoxItem36.Text <> "-" Then
                Me.TextBoxItem36.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapRight
            End If
            ' These top trim overlaps have no dash guard and are overwritten on every call.
            Me.TextBoxItem122.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapLeft
            Me.TextBoxItem123.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapRight
            Me.TextBoxItem124.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapTop
            Me.TextBoxItem125.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapBottom

            ' Only bottom trim type 2 checks both CheckBoxItem48 and CheckBoxItem113 together; any
            ' other value unchecks both.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimBottomType = 2 Then
                CheckBoxItem48.Checked = True
                CheckBoxItem113.Checked = True
            Else
                CheckBoxItem48.Checked = False
                CheckBoxItem113.Checked = False
            End If

            ' Left trim types 0, 2 and 3 copy the look of ButtonItem180, 184 and 182. Type 1 has
            ' no branch, so for type 1 ButtonItem179 keeps its previous text and image.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 0 Then
                Me.ButtonItem179.Text = Me.ButtonItem180.Text
                Me.ButtonItem179.Image = Me.ButtonItem180.Image
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 2 Then
                Me.ButtonItem179.Text = Me.ButtonItem184.Text
                Me.ButtonItem179.Image = Me.ButtonItem184.Image
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 3 Then
                Me.ButtonItem179.Text = Me.ButtonItem182.Text
                Me.ButtonItem179.Image = Me.ButtonItem182.Image
            End If
            ' Left trim height and front offset keep a "-" placeholder the same way as the top
            ' trim boxes.
            If Me.TextBoxItem62.Text <> "-" Then
                Me.TextBoxItem62.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight
            End If
            If Me.TextBoxItem63.Text <> "-" Then
                Me.TextBoxItem63.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOffsetFront
            End If
            ' The four left panel overlaps are each written only when their box does not show "-".
            If Me.TextBoxItem58.Text <> "-" Then
                Me.TextBoxItem58.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapFront
            End If
            If Me.TextBoxItem59.Text <> "-" Then
                Me.TextBoxItem59.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBack
            End If
            If Me.TextBoxItem60.Text <> "-" Then
                Me.TextBoxItem60.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapTop
            End If
            If Me.TextBoxItem61.Text <> "-" Then
                Me.TextBoxItem61.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBottom
            End If

            ' The on-plinth flag and the four left trim overlaps are written unconditionally, with
            ' no dash guard.
            CheckBoxItem18.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOnPlinth
            Me.TextBoxItem114.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOverlapLeft
            Me.TextBoxItem115.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOverlapRight
            Me.TextBoxItem116.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOverlapTop
            Me.TextBoxItem117.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOverlapBottom


            ' Right trim mirrors the left: types 0, 2 and 3 use ButtonItem189, 193 and 190, and
            ' type 1 leaves ButtonItem183 unchanged.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 0 Then
                Me.ButtonItem183.Text = Me.ButtonItem189.Text
                Me.ButtonItem183.Image = Me.ButtonItem189.Image
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 2 Then
                Me.ButtonItem183.Text = Me.ButtonItem193.Text
                Me.ButtonItem183.Image = Me.ButtonItem193.Image
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 3 Then
                Me.ButtonItem183.Text = Me.ButtonItem190.Text
                Me.ButtonItem183.Image = Me.ButtonItem190.Image
            End If
            ' Right trim height and front offset keep a "-" placeholder.
            If Me.TextBoxItem68.Text <> "-" Then
                Me.TextBoxItem68.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightHeight
            End If
            If Me.TextBoxItem69.Text <> "-" Then
                Me.TextBoxItem69.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOffsetFront
            End If

            ' The four right panel overlaps follow the same "-" guard as on the left side.
            If Me.TextBoxItem64.Text <> "-" Then
                Me.TextBoxItem64.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapFront
            End If
            If Me.TextBoxItem65.Text <> "-" Then
                Me.TextBoxItem65.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapBack
            End If
            If Me.TextBoxItem66.Text <> "-" Then
                Me.TextBoxItem66.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapTop
            End If
            If Me.TextBoxItem67.Text <> "-" Then
                Me.TextBoxItem67.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapBottom
            End If

            ' The right on-plinth flag and overlaps are always overwritten.
            CheckBoxItem19.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOnPlinth
            Me.TextBoxItem118.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOverlapLeft
            Me.TextBoxItem119.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOverlapRight
            Me.TextBoxItem120.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOverlapTop
            Me.TextBoxItem121.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOverlapBottom

            'MS Höhe
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 1 Then
                ' A value of 1 selects ButtonItem94 and a value of 2 selects ButtonItem74.
                ' ButtonItem93 is unchecked in both cases. Any other value leaves all three
                ' buttons as they were.
                Me.ButtonItem74.Checked = False
                Me.ButtonItem94.Checked = True
                Me.ButtonItem93.Checked = False
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                Me.ButtonItem74.Checked = True
                Me.ButtonItem94.Checked = False
                Me.ButtonItem93.Checked = False
            End If

            ' Divide-top 0 unchecks and 1 checks ButtonItem66; other values leave it alone.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideTop = 0 Then
                Me.ButtonItem66.Checked = False
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideTop = 1 Then
                Me.ButtonItem66.Checked = True
            End If
            ' Divide-bottom 0 clears both buttons, 1 checks ButtonItem85 only, and 2 checks
            ' ButtonItem92 only. Other values change neither.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBottom = 0 Then
                Me.ButtonItem85.Checked = False
                Me.ButtonItem92.Checked = False
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBottom = 1 Then
                Me.ButtonItem85.Checked = True
                Me.ButtonItem92.Checked = False
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBottom = 2 Then
                Me.ButtonItem85.Checked = False
                Me.ButtonItem92.Checked = True

            End If

            ' Of the three writes in a row, the last one leaves the verticals connection value as
            ' the combo's text. The same applies to the horizontals combo below.
            ComboBoxItem1.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionVerticals
            ComboBoxItem1.Text = "komisch"
            ComboBoxItem1.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionVerticals

            ComboBoxItem2.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionHorizontals
            ComboBoxItem2.Text = "komisch"
            ComboBoxItem2.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionHorizontals
            ComboBoxItem4.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeOnlayName
            ComboBoxItem4.Text = "komisch"
            ComboBoxItem5.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionBlind
            ComboBoxItem5.Text = "komisch"
            ' In startPelraTo mode both drawer combos are emptied and refilled with a single entry.
            ' That entry is the part of the stored name before the first "$". Example:
            ' "DrawerA$x$y" leaves "DrawerA" as the only item. A name without "$" is kept whole.
            If globalVars.startPelraTo = True Then
                ComboBoxItem3.Items.Clear()
                Dim values() As String = Split(globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerName, "$")
                ComboBoxItem3.Items.Add(values(0))
                ' The new single item is selected right after adding, then the text is set to the
                ' same value. Refresh runs after each step, so the displayed text matches the one
                ' list entry.
                ComboBoxItem3.SelectedIndex = 0
                ComboBoxItem3.Refresh()
                ComboBoxItem3.Text = values(0)
                ComboBoxItem3.Refresh()
                ' The interior drawer combo is rebuilt the same way from cabDrawerInteriorName,
                ' again keeping only the part before the first "$".
                ComboBoxItem16.Items.Clear()
                Dim values2() As String = Split(globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName, "$")
                ComboBoxItem16.Items.Add(values2(0))
                ComboBoxItem16.SelectedIndex = 0
                ComboBoxItem16.Refresh()
                ComboBoxItem16.Text = values2(0)
                ComboBoxItem16.Refresh()
            Else
                ' Outside startPelraTo the drawer combos keep their existing item lists and only
                ' their text is assigned.
                ComboBoxItem3.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerName
                ComboBoxItem3.Text = "komisch"
                ComboBoxItem16.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName
                ComboBoxItem16.Text = "komisch"
            End If
            ComboBoxItem7.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAdjShelves
            ComboBoxItem7.Text = "komisch"
            ComboBoxItem21.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionDrawers
            ComboBoxItem21.Text = "komisch"
            ComboBoxItem12.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabClothRailName
            ComboBoxItem12.Text = "komisch"
            ' Types 0 to 5 map to ButtonItem119, 118, 1, 117, 120 and 245. Only for another
            ' stored type does a button still showing ButtonItem120's text switch to ButtonItem20's
            ' look. Example: type 4 shows ButtonItem120's look on every call.
            If ButtonItem101.Text = ButtonItem120.Text And (globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleType < 0 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleType > 5) Then
                ButtonItem101.Image = ButtonItem20.Image
                ButtonItem101.Text = ButtonItem20.Text
            Else
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleType = 0 Then
                    ButtonItem101.Image = ButtonItem119.Image
                    ButtonItem101.Text = ButtonItem119.Text
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleType = 1 Then
                    ButtonItem101.Image = ButtonItem118.Image
                    ButtonItem101.Text = ButtonItem118.Text
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleType = 2 Then
                    ButtonItem101.Image = ButtonItem1.Image
                    ButtonItem101.Text = ButtonItem1.Text
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleType = 3 Then
                    ButtonItem101.Image = ButtonItem117.Image
                    ButtonItem101.Text = ButtonItem117.Text
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleType = 4 Then
                    ButtonItem101.Image = ButtonItem120.Image
                    ButtonItem101.Text = ButtonItem120.Text
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleType = 5 Then
                    ButtonItem101.Image = ButtonItem245.Image
                    ButtonItem101.Text = ButtonItem245.Text
                End If
            End If

            ' The lid hinge combo and the front frame flag belong to the fronts section shown next
            ' to the handle.
            ComboBoxItem6.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeOnlayNameLid
            ComboBoxItem6.Text = "komisch"
            CheckBoxX7.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrame

            ' In startPelraTo mode the equal-fronts box is locked when flush-to-front is on and
            ' either side trim has type 2. Example: flush True with right trim type 2 disables
            ' CheckBoxX2; flush True with both side types 0 keeps it enabled.
            CheckBoxX2.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabEqualFronts
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront = True And (globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 2 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 2) And globalVars.startPelraTo = True Then
                CheckBoxX2.Enabled = False
            Else
                CheckBoxX2.Enabled = True
            End If
            ' A pocket with both width and height above zero is shown as "width/height"; otherwise
            ' the diameter alone is shown. Commas become dots in both forms. Example: 40 and 20
            ' give "40/20"; width 40 with height 0 falls back to the diameter, such as "35".
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabHandlePocketHeight > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabHandlePocketWidth > 0 Then
                Me.TextBoxItem87.Text = Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabHandlePocketWidth, ",", ".") + "/" + Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabHandlePocketHeight, ",", ".")
            Else
                Me.TextBoxItem87.Text = Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabHandlePocketDiameter, ",", ".")
            End If

            ' The pocket depth gets the same comma-to-dot replacement.
            Me.TextBoxItem133.Text = Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabHandlePocketDepth, ",", ".")
            ' The hinge Z move and the handle distances are copied as they are, without decimal
            ' replacement.
            Me.TextBoxItem134.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabMoveZHingeAtHorizontal
            Me.TextBoxItem25.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDistHandleHorizontal
            Me.TextBoxItem26.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDistHandleVertical

            ' Types 0 to 3 each check exactly one of ButtonItem83, 7, 6 and 286 and uncheck the
            ' other three. The order is not numeric: 3 maps to 286. Other values leave the four
            ' buttons as they were.
            Me.TextBoxItem4.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesNoInGroup
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 0 Then
                ButtonItem83.Checked = True
                ButtonItem286.Checked = False
                ButtonItem7.Checked = False
                ButtonItem6.Checked = False
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 1 Then
                ButtonItem83.Checked = False
                ButtonItem286.Checked = False
                ButtonItem7.Checked = True
                ButtonItem6.Checked = False
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 2 Then
                ButtonItem83.Checked = False
                ButtonItem286.Checked = False
                ButtonItem7.Checked = False
                ButtonItem6.Checked = True
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 3 Then
                ButtonItem83.Checked = False
                ButtonItem286.Checked = True
                ButtonItem7.Checked = False
                ButtonItem6.Checked = False
            End If


            ' Handle hole and puffer drilling dimensions are copied directly into their boxes.
            Me.TextBoxItem94.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDiaHole
            Me.TextBoxItem95.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDepthHole
            Me.TextBoxItem105.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDistHoles
            Me.TextBoxItem96.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabPufferDia
            Me.TextBoxItem97.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabPufferDepth
            Me.TextBoxItem98.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabPufferDist
            ' A Y distance of exactly 0 falls back to the general puffer distance, so the Y box
            ' never shows 0 from this path. Example: distance 32 with Y 0 shows 32 in both boxes;
            ' Y 40 shows 40.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPufferDistY = 0.0 Then
                Me.TextBoxItem127.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabPufferDist
            Else
                Me.TextBoxItem127.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabPufferDistY
            End If
            ' Both drilling flags are mirrored twice, into a checkbox and a button, so the two
            ' controls always agree after this call.
            CheckBoxItem50.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDrillHoles
            CheckBoxItem51.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabPufferDrill
            ButtonItem44.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDrillHoles
            ButtonItem247.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabPufferDrill
            ' Profile widths, overlaps and the drawer rail width are copied directly.
            Me.TextBoxItem99.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileWidth
            Me.TextBoxItem100.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlap
            Me.TextBoxItem101.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileWidthMiddle
            Me.TextBoxItem102.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlapMiddle
            Me.TextBoxItem103.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerRailWidth
            'tab5

            Me.TextBoxX7.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabAmount

            ' The following fields are filled only in startBox mode; outside it they keep their
            ' previous contents.
            If globalVars.startBox = True Then
                Me.TextBoxX6.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight
                Me.ComboBoxEx1.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerName
                Me.ComboBoxEx3.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnection
                Me.TextBoxItem8.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabName
                ' Int rounds down to the next lower whole number. Example: 12.7 gives 12 and -0.5
                ' gives -1. The left offset is written twice with the same value.
                Me.ComboBoxItem27.Text = Int(globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft)
                Me.ComboBoxItem26.Text = Int(globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront)
                Me.ComboBoxItem27.Text = Int(globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft)
                Me.ComboBoxItem28.Text = Int(globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetBack)

                ' In startBox mode the plinth type is a multi-digit code read digit by digit. In
                ' the 600 family, the tens digit 0 or 1 picks CheckBoxItem64 or 65 and the units
                ' digit 0 or 1 picks 66 or 67. Example: 610 checks 65 and 66. Only the boxes of
                ' the matching family are touched.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 600 Then
                    Me.CheckBoxItem64.Checked = True
                    Me.CheckBoxItem65.Checked = False
                    Me.CheckBoxItem66.Checked = True
                    Me.CheckBoxItem67.Checked = False
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 601 Then
                    Me.CheckBoxItem64.Checked = True
                    Me.CheckBoxItem65.Checked = False
                    Me.CheckBoxItem66.Checked = False
                    Me.CheckBoxItem67.Checked = True
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 610 Then
                    Me.CheckBoxItem64.Checked = False
                    Me.CheckBoxItem65.Checked = True
                    Me.CheckBoxItem66.Checked = True
                    Me.CheckBoxItem67.Checked = False
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 611 Then
                    Me.CheckBoxItem64.Checked = False
                    Me.CheckBoxItem65.Checked = True
                    Me.CheckBoxItem66.Checked = False
                    Me.CheckBoxItem67.Checked = True
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 100 Then
                    Me.CheckBoxItem68.Checked = True
                    Me.CheckBoxItem69.Checked = False
                    Me.CheckBoxItem76.Checked = False
                    Me.CheckBoxItem70.Checked = True
                    Me.CheckBoxItem71.Checked = False
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 101 Then
                    Me.CheckBoxItem68.Checked = True
                    Me.CheckBoxItem69.Checked = False
                    Me.CheckBoxItem76.Checked = False
                    Me.CheckBoxItem70.Checked = False
                    Me.CheckBoxItem71.Checked = True
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 110 Then
                    Me.CheckBoxItem68.Checked = False
                    Me.CheckBoxItem69.Checked = True
                    Me.CheckBoxItem76.Checked = False
                    Me.CheckBoxItem70.Checked = True
                    Me.CheckBoxItem71.Checked = False
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 111 Then
                    Me.CheckBoxItem68.Checked = False
                    Me.CheckBoxItem69.Checked = True
                    Me.CheckBoxItem76.Checked = False
                    Me.CheckBoxItem70.Checked = False
                    Me.CheckBoxItem71.Checked = True
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 120 Then
                    Me.CheckBoxItem68.Checked = False
                    Me.CheckBoxItem69.Checked = False
                    Me.CheckBoxItem76.Checked = True
                    Me.CheckBoxItem70.Checked = True
                    Me.CheckBoxItem71.Checked = False
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 121 Then
                    Me.CheckBoxItem68.Checked = False
                    Me.CheckBoxItem69.Checked = False
                    Me.CheckBoxItem76.Checked = True
                    Me.CheckBoxItem70.Checked = False
                    Me.CheckBoxItem71.Checked = True
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 200 Then
                    Me.CheckBoxItem72.Checked = True
                    Me.CheckBoxItem77.Checked = False
                    Me.CheckBoxItem73.Checked = False
                    Me.CheckBoxItem74.Checked = True
                    Me.CheckBoxItem75.Checked = False
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 201 Then
                    Me.CheckBoxItem72.Checked = True
                    Me.CheckBoxItem77.Checked = False
                    Me.CheckBoxItem73.Checked = False
                    Me.CheckBoxItem74.Checked = False
                    Me.CheckBoxItem75.Checked = True
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 210 Then
                    Me.CheckBoxItem72.Checked = False
                    Me.CheckBoxItem77.Checked = False
                    Me.CheckBoxItem73.Checked = True
                    Me.CheckBoxItem74.Checked = True
                    Me.CheckBoxItem75.Checked = False
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 211 Then
                    Me.CheckBoxItem72.Checked = False
                    Me.CheckBoxItem77.Checked = False
                    Me.CheckBoxItem73.Checked = True
                    Me.CheckBoxItem74.Checked = False
                    Me.CheckBoxItem75.Checked = True
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 220 Then
                    Me.CheckBoxItem72.Checked = False
                    Me.CheckBoxItem77.Checked = True
                    Me.CheckBoxItem73.Checked = False
                    Me.CheckBoxItem74.Checked = True
                    Me.CheckBoxItem75.Checked = False
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 221 Then
                    Me.CheckBoxItem72.Checked = False
                    Me.CheckBoxItem77.Checked = True
                    Me.CheckBoxItem73.Checked = False
                    Me.CheckBoxItem74.Checked = False
                    Me.CheckBoxItem75.Checked = True
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1000 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1002 Then
                    Me.CheckBoxItem78.Checked = True
                    Me.CheckBoxItem79.Checked = False
                    Me.CheckBoxItem102.Checked = False
                    Me.CheckBoxItem80.Checked = True
                    Me.CheckBoxItem81.Checked = False
                    Me.CheckBoxItem82.Checked = True
                    Me.CheckBoxItem83.Checked = False
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1100 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1102 Then
                    Me.CheckBoxItem79.Checked = True
                    Me.CheckBoxItem78.Checked = False
                    Me.CheckBoxItem102.Checked = False
                    Me.CheckBoxItem80.Checked = True
                    Me.CheckBoxItem81.Checked = False
                    Me.CheckBoxItem82.Checked = True
                    Me.CheckBoxItem83.Checked = False
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1200 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1202 Then
                    Me.CheckBoxItem79.Checked = False
                    Me.CheckBoxItem78.Checked = False
                    Me.CheckBoxItem102.Checked = True
                    Me.CheckBoxItem80.Checked = True
                    Me.CheckBoxItem81.Checked = False
                    Me.CheckBoxItem82.Checked = True
                    Me.CheckBoxItem83.Checked = False
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1010 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1012 Then
                    Me.CheckBoxItem78.Checked = True
                    Me.CheckBoxItem79.Checked = False
                    Me.CheckBoxItem102.Checked = False
                    Me.CheckBoxItem81.Checked = True
                    Me.CheckBoxItem80.Checked = False
                    Me.CheckBoxItem82.Checked = True
                    Me.CheckBoxItem83.Checked = False
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1001 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1003 Then
                    Me.CheckBoxItem78.Checked = True
                    Me.CheckBoxItem79.Checked = False
                    Me.CheckBoxItem102.Checked = False
                    Me.CheckBoxItem80.Checked = True
                    Me.CheckBoxItem81.Checked = False
                    Me.CheckBoxItem83.Checked = True
                    Me.CheckBoxItem82.Checked = False
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1110 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1112 Then
                    Me.CheckBoxItem79.Checked = True
                    Me.CheckBoxItem78.Checked = False
                    Me.CheckBoxItem102.Checked = False
                    Me.CheckBoxItem81.Checked = True
                    Me.CheckBoxItem80.Checked = False
                    Me.CheckBoxItem82.Checked = True
                    Me.CheckBoxItem83.Checked = False
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1101 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1103 Then
                    Me.CheckBoxItem79.Checked = True
                    Me.CheckBoxItem78.Checked = False
                    Me.CheckBoxItem102.Checked = False
                    Me.CheckBoxItem80.Checked = True
                    Me.CheckBoxItem81.Checked = False
                    Me.CheckBoxItem83.Checked = True
                    Me.CheckBoxItem82.Checked = False
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1210 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1212 Then
                    Me.CheckBoxItem79.Checked = False
                    Me.CheckBoxItem78.Checked = False
                    Me.CheckBoxItem102.Checked = True
                    Me.CheckBoxItem81.Checked = True
                    Me.CheckBoxItem80.Checked = False
                    Me.CheckBoxItem82.Checked = True
                    Me.CheckBoxItem83.Checked = False
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1201 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1203 Then
                    Me.CheckBoxItem79.Checked = False
                    Me.CheckBoxItem78.Checked = False
                    Me.CheckBoxItem102.Checked = True
                    Me.CheckBoxItem80.Checked = True
                    Me.CheckBoxItem81.Checked = False
                    Me.CheckBoxItem83.Checked = True
                    Me.CheckBoxItem82.Checked = False
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1011 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1013 Then
                    Me.CheckBoxItem78.Checked = True
                    Me.CheckBoxItem79.Checked = False
                    Me.CheckBoxItem102.Checked = False
                    Me.CheckBoxItem81.Checked = True
                    Me.CheckBoxItem80.Checked = False
                    Me.CheckBoxItem83.Checked = True
                    Me.CheckBoxItem82.Checked = False
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1111 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1113 Then
                    Me.CheckBoxItem79.Checked = True
                    Me.CheckBoxItem78.Checked = False
                    Me.CheckBoxItem102.Checked = False
                    Me.CheckBoxItem81.Checked = True
                    Me.CheckBoxItem80.Checked = False
                    Me.CheckBoxItem83.Checked = True
                    Me.CheckBoxItem82.Checked = False
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1211 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1213 Then
                    Me.CheckBoxItem79.Checked = False
                    Me.CheckBoxItem78.Checked = False
                    Me.CheckBoxItem102.Checked = True
                    Me.CheckBoxItem81.Checked = True
                    Me.CheckBoxItem80.Checked = False
                    Me.CheckBoxItem83.Checked = True
                    Me.CheckBoxItem82.Checked = False
                End If
                ' For four-digit codes, a units digit of 2 or 3 also sets CheckBoxItem84, so the
                ' units digit holds two independent flags. Example: 1113 ends in 3, so 84 is
                ' checked on top of 83; 1101 leaves 84 unchecked.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType >= 1000 Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType.ToString.EndsWith("2") Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType.ToString.EndsWith("3") Then
                        Me.CheckBoxItem84.Checked = True
                    Else
                        Me.CheckBoxItem84.Checked = False
                    End If
                End If

                ' The remaining box-mode fields are filled from the cabinet flags and counts as
                ' they are.
                Me.CheckBoxItem99.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabKPaletteQuer
                Me.CheckBoxItem103.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabKPaletteRutschbrett
                Me.CheckBoxItem104.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabHUSAPaletteVerdoppeltBottom
                Me.CheckBoxX8.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHFirstprop
                Me.CheckBoxItem114.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).bottomDeleted
                Me.TextBoxX24.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoHDprop
                Me.TextBoxX25.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop

            End If

            ' Customer and commission are copied from globals and do not depend on the active
            ' cabinet.
            Me.TextBoxX12.Text = globalVars.nameProjectCustomerStr
            Me.TextBoxX22.Text = globalVars.nameProjectCommissionStr
            ' In startPelraTo mode a project name of exactly 9 characters is shown as it is.
            ' Otherwise the remembered text in pelratoOldTextbox23Text is shown if there is one, or
            ' else the box is emptied. Example: "123456789" is shown; "abc" with remembered text
            ' "X" shows "X".
            If globalVars.startPelraTo Then
                If globalVars.pelratoOldTextbox23Text <> "" And Not globalVars.nameProjectStr.Length = 9 Then
                    TextBoxX23.Text = globalVars.pelratoOldTextbox23Text
                ElseIf globalVars.nameProjectStr.Length <> 9 Then
                    TextBoxX23.Text = ""
                Else
                    TextBoxX23.Text = globalVars.nameProjectStr
                End If
            Else
                ' Outside startPelraTo the ".tc3D" and ".tc3d" endings are stripped. Replace is
                ' case-sensitive by default, so a spelling such as ".TC3D" stays in the text.
                TextBoxX23.Text = Replace(Replace(globalVars.nameProjectStr, ".tc3D", ""), ".tc3d", "")
            End If
            ' A box whose text starts with "Pfadstr : " is left as it is; any other text is
            ' replaced by the project info.
            If Not Me.TextBoxX13.Text.StartsWith("Pfadstr : ") Then
                Me.TextBoxX13.Text = globalVars.nameProjectInfoStr
            End If

            ' In startPelraTo mode the button shows a fixed label; otherwise it shows the current
            ' points, a line break and "BrararioPOINTS".
            If globalVars.startPelraTo = True Then
                Me.ButtonItem23.Text = "Versionshistorie"
            Else
                Me.ButtonItem23.Text = globalVars.currentPoints & vbCrLf & "BrararioPOINTS"
            End If
            ' Only when both skirting height and thickness are 0 are defaults written into the
            ' shared cabDimensions: 80, 20, YN 1 and cutout 0. This changes state that other code
            ' reads. A height of 0 with a thickness of 20 is kept unchanged.
            If cabDimensions.sockelleisteHeight = 0 And cabDimensions.sockelleisteDicke = 0 Then
                cabDimensions.sockelleisteHeight = 80
                cabDimensions.sockelleisteDicke = 20
                cabDimensions.sockelleisteYN = 1
                cabDimensions.sockelleisteCutout = 0
            End If

            Me.TextBoxItem90.Text = cabDimensions.sockelleisteHeight
            Me.TextBoxItem91.Text = cabDimensions.sockelleisteDicke
            ' Only YN = 1 checks the box; any other value, including 2, unchecks it.
            If cabDimensions.sockelleisteYN = 1 Then
                Me.CheckBoxItem44.Checked = True
            Else
                Me.CheckBoxItem44.Checked = False
            End If
            ' Only a cutout value of 1 checks CheckBoxItem45; every other value unchecks it.
            If cabDimensions.sockelleisteCutout = 1 Then
                Me.CheckBoxItem45.Checked = True
            Else
                Me.CheckBoxItem45.Checked = False
            End If

            ' The box-mode blind connection combo is filled only in startBox mode.
            If globalVars.startBox Then
                Me.ComboBoxEx5.Text = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionBlind
            End If

            ' The front mitre flag is the last value copied before the textboxChanging guard ends.
            CheckBoxX5.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontMitre
        End If

    End Sub
End Class
