Imports System.Xml.Serialization
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports TelteDex.Part

Partial Public Class SettingsArea
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the sample for a raised bottom. It draws a carcass whose outer height is 1000 (the
    ''' top's upper face is at z=1000), with the bottom lifted off z=0 and a red arrow pointing up
    ''' from the floor to it.
    ''' </summary>
    Private Sub drawZDiffBottom()
        ' Every panel in these samples is a box 1250 wide (X), 500 deep (Y) and 19 thick (Z)
        ' unless its size is given otherwise. Translate moves its minimum corner, so X always runs
        ' from 250 to 1500.
        Dim meshBox As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        ' z=981 puts the top's upper face at 981+19=1000, the overall height shared by all
        ' samples.
        meshBox.Translate(250, 0, 981)
        ' EntityData carries a partDetails whose only non-zero value is the part-type string. Here
        ' it is "top", and the later boxes use "bottom", "zb", "rw" or "ms". Every numeric field
        ' is left at 0.
        meshBox.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        ' The bottom sits at z=300 to 319 instead of on the floor; this gap is what the arrow
        ' marks.
        meshBox.Translate(250, 0, 300)
        meshBox.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        ' The two "zb" shelves at z=550 and z=850 stay between the raised bottom (upper face 319)
        ' and the top (underside 981).
        meshBox.Translate(250, 0, 550)
        meshBox.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(250, 0, 850)
        meshBox.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        ' The arrow starts on the floor at X=750, the panels' midpoint ((250+1500)/2), and Y=10,
        ' just inside the front edge. It points +Z with a 250 shaft and a 50 head, so its tip
        ' reaches z=300, the underside of the raised bottom.
        Dim arr As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(750, 10, 0), New devDept.Geometry.Vector3D(0, 0, 1), 20, 250, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        Me.ViewportLayout1.Entities.Add(arr, 0, System.Drawing.Color.Red)
        ' The right-side view looks along X, so the vertical gap under the bottom shows edge-on.
        Me.ViewportLayout1.SetView(devDept.Eyeshot.viewType.Right)
    End Sub
    ''' <summary>
    ''' Mirror of the raised-bottom sample. The bottom stays at z=0, the top drops from 981 to 681,
    ''' and the arrow comes down from z=1000 to meet it.
    ''' </summary>
    Private Sub drawZDiffTop()
        Dim meshBox As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        ' At z=681 the top's upper face lands at 700, 300 below the nominal height of 1000.
        meshBox.Translate(250, 0, 681)
        meshBox.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        ' Bottom on the floor, z=0 to 19.
        meshBox.Translate(250, 0, 0)
        meshBox.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        Me.ViewportLayout1.SetView(devDept.Eyeshot.viewType.Right)
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(250, 0, 150)
        meshBox.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(250, 0, 550)
        meshBox.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        ' The arrow starts at z=1000 and points -Z. With 250 + 50 of length its tip stops at
        ' z=700, the upper face of the lowered top.
        Dim arr As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(750, 10, 1000), New devDept.Geometry.Vector3D(0, 0, -1), 20, 250, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        Me.ViewportLayout1.Entities.Add(arr, 0, System.Drawing.Color.Red)
        ' This last SetView call decides the view that stays in place.
        Me.ViewportLayout1.SetView(devDept.Eyeshot.viewType.Right)
    End Sub
    ''' <summary>
    ''' Sample for the back-panel offset. It uses shortened shelves and an 8-thick "rw" panel that
    ''' is set in from the back edge, with an arrow along Y showing the inset.
    ''' </summary>
    Private Sub drawOffsetBack()
        Dim meshBox As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(250, 0, 981)
        meshBox.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(250, 0, 0)
        meshBox.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        ' The "zb" shelves here are only 200 deep (Y 0 to 200), so they stop short of the rw panel
        ' behind them.
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 200, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(250, 0, 250)
        meshBox.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 200, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(250, 0, 850)
        meshBox.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        ' rw is 1250 × 8 × 962. Translated to (250,300,19), it spans Y 300 to 308. It spans Z 19
        ' to 981, exactly from the bottom's upper face to the top's underside (981−19=962).
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 8, 962, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(250, 300, 19)
        meshBox.EntityData = New partDetails(0, 0, "rw", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        ' The arrow starts at the panels' far edge (Y=500) at mid-height z=500 and points −Y. Its
        ' 300 length ends at Y=200, the back edge of the short shelves, so it crosses the rw panel
        ' at Y 300 to 308.
        Dim arr As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(750, 500, 500), New devDept.Geometry.Vector3D(0, -1, 0), 20, 250, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        Me.ViewportLayout1.Entities.Add(arr, 0, System.Drawing.Color.Red)
        ' The back view looks along Y, the axis the offset runs on.
        Me.ViewportLayout1.SetView(devDept.Eyeshot.viewType.Back)
    End Sub
    ''' <summary>
    ''' Sample for offsetting individual parts. Two full-depth shelves frame a recessed pair of
    ''' half-width shelves and an "ms" divider, all starting at Y=200, and an arrow along +Y shows
    ''' the recess.
    ''' </summary>
    Private Sub drawOffsetParts()
        Dim meshBox As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(250, 0, 981)
        meshBox.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(250, 0, 0)
        meshBox.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        ' The full-depth shelves at z=250 and z=750 bound the compartment. Their faces are at 269
        ' and 750.
        meshBox.Translate(250, 0, 250)
        meshBox.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(250, 0, 750)
        meshBox.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        ' The left half-shelf is 615.5 wide and 300 deep (Y 200 to 500). At X=250 it reaches
        ' X=865.5, where the divider begins.
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(615.5, 300, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(250, 200, 500)
        meshBox.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(615.5, 300, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        ' The right half-shelf starts at X=884.5, the divider's right face (865.5+19), at the same
        ' height z=500.
        meshBox.Translate(884.5, 200, 500)
        meshBox.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        ' The ms divider is 19 × 300 × 462. From (865.5,200,269) it rises from the lower shelf's
        ' upper face at 269 to z=731, and it shares the half-shelves' depth range Y 200 to 500.
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 300, 462, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(865.5, 200, 269)
        meshBox.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        ' The arrow starts near the front (Y=10) at X=750, z=500 and points +Y. Its 150 shaft and
        ' 50 head put the tip at Y=210, at the recessed front face Y=200.
        Dim arr As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(750, 10, 500), New devDept.Geometry.Vector3D(0, 1, 0), 20, 150, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        Me.ViewportLayout1.Entities.Add(arr, 0, System.Drawing.Color.Red)
        Me.ViewportLayout1.SetView(devDept.Eyeshot.viewType.Back)
    End Sub
    ''' <summary>
    ''' Sample for the interior offset. It uses the same carcass and full shelves as
    ''' drawOffsetParts, but the recessed parts are two full-width shelves instead of split shelves
    ''' with a divider.
    ''' </summary>
    Private Sub drawOffsetInterior()
        Dim meshBox As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(250, 0, 981)
        meshBox.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(250, 0, 0)
        meshBox.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(250, 0, 250)
        meshBox.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(250, 0, 750)
        meshBox.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        ' Both interior shelves are 1250 × 300 at Y=200, so their front edge lies 200 behind the
        ' front of the carcass. They sit at z=600 and, below, at z=300.
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 300, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(250, 200, 600)
        meshBox.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 300, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(250, 200, 300)
        meshBox.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        ' Same arrow as in drawOffsetParts: from Y=10 along +Y to a tip at Y=210, against the
        ' recessed front edge.
        Dim arr As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(750, 10, 500), New devDept.Geometry.Vector3D(0, 1, 0), 20, 150, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        Me.ViewportLayout1.Entities.Add(arr, 0, System.Drawing.Color.Red)
        Me.ViewportLayout1.SetView(devDept.Eyeshot.viewType.Back)
    End Sub
    ''' <summary>
    ''' Sample for the vertical-divider option. It draws no arrow. Instead the three "ms" dividers
    ''' are added in red so they stand out from the aqua carcass and shelves.
    ''' </summary>
    Private Sub drawNoVDivider()

        Dim meshBox As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(250, 0, 981)
        meshBox.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(250, 0, 0)
        meshBox.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(250, 0, 250)
        meshBox.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(250, 0, 750)
        meshBox.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Aqua)
        ' Each divider is 19 × 500 × 481, full depth. From z=269 it reaches 269+481=750, filling
        ' exactly the space between the lower shelf's upper face and the upper shelf's underside.
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 481, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(500, 0, 269)
        meshBox.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
        ' Red here marks the parts the option governs, the role the red arrow plays in the other
        ' samples.
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Red)
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 481, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        ' The dividers stand at X=500, 750 and 1000, 250 apart, splitting the 1250 span into four
        ' equal bays measured from X=250.
        meshBox.Translate(750, 0, 269)
        meshBox.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Red)
        meshBox = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 481, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBox.Translate(1000, 0, 269)
        meshBox.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBox, 0, System.Drawing.Color.Red)
        ' The back view shows the dividers side by side across X.
        Me.ViewportLayout1.SetView(devDept.Eyeshot.viewType.Back)

    End Sub
End Class
