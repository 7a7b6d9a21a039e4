<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class VerticalDetails
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base Form releases its window handle and child controls
        ' even if disposing the component container throws.
        Try
            ' When disposing is False, the call comes from the finalizer, so managed objects such
            ' as the container are left alone; the null check covers a form that never created a
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call must run last, because it tears down the controls that the container's
            ' components may still reference.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers bind to these controls through Handles clauses; assigning a new
    ''' control to one of these fields moves those handlers to the new instance and detaches them
    ''' from the old one.
    ''' </summary>
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
    ''' <summary>
    ''' Eyeshot viewport that hosts the 3D scene; the arrow, marker and entity fields below hold
    ''' state for work done in this viewport.
    ''' </summary>
    Friend WithEvents ViewportLayout1 As devDept.Eyeshot.ViewportLayout
    Friend WithEvents ButtonX2 As DevComponents.DotNetBar.ButtonX
    ''' <summary>
    ''' ButtonItem entries are DotNetBar menu items, unlike the stand-alone ButtonX controls, so
    ''' their click events come from the item rather than from a control on the form.
    ''' </summary>
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem3 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem4 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem5 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem6 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem7 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem8 As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' Text boxes hold typed text; anything numeric must be parsed before it reaches the Double
    ''' fields below, and empty or non-numeric text has to be handled at that point.
    ''' </summary>
    Friend WithEvents TextBoxX1 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ButtonItem9 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxX2 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX3 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX4 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX5 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX6 As DevComponents.DotNetBar.Controls.TextBoxX
    ''' <summary>
    ''' Each ComboBoxEx is followed by six ComboItem fields; declaration order alone does not place
    ''' an item in a box.
    ''' </summary>
    Friend WithEvents ComboBoxEx1 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem5 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem6 As DevComponents.Editors.ComboItem
    Friend WithEvents ButtonX3 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX4 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ComboBoxEx2 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem7 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem8 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem9 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem10 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem11 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem12 As DevComponents.Editors.ComboItem
    Friend WithEvents ButtonX5 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonItem10 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ComboBoxEx3 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem13 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem14 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem15 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem16 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem17 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem18 As DevComponents.Editors.ComboItem
    Friend WithEvents ButtonX6 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX7 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonItem11 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents CheckBoxX1 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX7 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX8 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ComboBoxEx4 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem19 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem20 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem21 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem22 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem23 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem24 As DevComponents.Editors.ComboItem
    Friend WithEvents CheckBoxX2 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ButtonItem12 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ComboBoxEx5 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem25 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem26 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem27 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem28 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem29 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem30 As DevComponents.Editors.ComboItem

    ''' <summary>
    ''' Stored as a Drawing.Point, so it holds whole-pixel screen coordinates, not model-space
    ''' positions.
    ''' </summary>
    Private mousePos As Drawing.Point
    ''' <summary>
    ''' The Integer fields here start at 0, and 0 is also a valid first list index, so the default
    ''' does not by itself mean that nothing is selected.
    ''' </summary>
    Private entSelected As Integer
    Private lastPartSelected As Integer
    Private drawID As Integer
    Private arrowName As String
    ''' <summary>
    ''' The three doubles together make one 3D point, stored as separate coordinates rather than as
    ''' a single point value.
    ''' </summary>
    Private markerPosX As Double
    Private markerPosY As Double
    Private markerPosZ As Double
    ''' <summary>
    ''' The detail fields store one Integer per panel position, covering the corners, the middle,
    ''' back, plinth, the four trims, the drawer and the front.
    ''' </summary>
    Private detailTopLeft As Integer
    Private detailTopRight As Integer
    Private detailBottomLeft As Integer
    Private detailBottomRight As Integer
    Private detailMiddle As Integer
    Private detailMiddleTop As Integer
    Private detailMiddleBottom As Integer
    Private detailBack As Integer
    Private detailPlinth As Integer
    Private detailTrimL As Integer
    Private detailTrimR As Integer
    Private detailTrimT As Integer
    Private detailTrimB As Integer
    Private detailIDrawerB As Integer
    Private detailFront As Integer





    ''' <summary>
    ''' The shelf setbacks are Doubles, one for each side: front, back, left and right.
    ''' </summary>
    Private dimShelfF As Double
    Private dimShelfB As Double
    Private dimShelfL As Double
    Private dimShelfR As Double

    ''' <summary>
    ''' The corner overlaps are Integers, so any fractional value assigned from a Double is rounded
    ''' and loses its fraction.
    ''' </summary>
    Private overlapTopLeft As Integer
    Private overlapTopRight As Integer
    Private overlapBottomLeft As Integer
    Private overlapBottomRight As Integer
    ''' <summary>
    ''' The edge overlaps are Doubles with a front and back value for each of the top, bottom, left
    ''' and right edges, so they can keep fractional measurements.
    ''' </summary>
    Private overlapTopFront As Double
    Private overlapTopBack As Double
    Private overlapBottomFront As Double
    Private overlapBottomBack As Double
    Private overlapLeftFront As Double
    Private overlapLeftBack As Double
    Private overlapRightFront As Double
    Private overlapRightBack As Double

End Class
