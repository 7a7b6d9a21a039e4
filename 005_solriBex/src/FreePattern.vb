<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FreePattern
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base Form cleanup always run, even when disposing the
        ' component container throws an exception.
        Try
            ' When disposing is False (the finalizer path), the container is left alone and only
            ' the base cleanup runs. The Nothing check covers forms whose designer added no
            ' components to the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form.Dispose releases the window handle and the child controls, so it must
            ' run whichever branch above was taken.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers bind to these fields with Handles clauses. Assigning a new
    ''' control instance to one of these fields moves the bound handlers onto that new instance.
    ''' </summary>
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
    ''' <summary>
    ''' This is the Eyeshot viewport control, so the 3D scene is built and redrawn through this
    ''' field.
    ''' </summary>
    Friend WithEvents ViewportLayout1 As devDept.Eyeshot.ViewportLayout
    Friend WithEvents ButtonX2 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonItem2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem3 As DevComponents.DotNetBar.ButtonItem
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
    ''' Each ComboItem is its own field, so code can refer to a particular entry directly instead of
    ''' looking it up by its position in the list.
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
    Friend WithEvents ComboBoxEx3 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem13 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem14 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem15 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem16 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem17 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem18 As DevComponents.Editors.ComboItem
    Friend WithEvents ButtonX6 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX7 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    ''' <summary>
    ''' DotNetBar CheckBoxX controls keep their state in Checked, like the standard CheckBox.
    ''' </summary>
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
    Friend WithEvents ComboBoxEx5 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem25 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem26 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem27 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem28 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem29 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem30 As DevComponents.Editors.ComboItem
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX9 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ButtonX8 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX10 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX9 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents TextBoxX1 As DevComponents.DotNetBar.Controls.TextBoxX
    ''' <summary>
    ''' Unlike the DotNetBar controls above, ListBox1 and Button1 are standard Windows Forms
    ''' controls, resolved through the project's imports.
    ''' </summary>
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents Button1 As Button

    ''' <summary>
    ''' A Dim at class level declares a Private field, so none of the state below is reachable from
    ''' outside the form.
    ''' </summary>
    Dim mousePos As Point
    Dim entSelected As Integer
    Dim lastPartSelected As Integer
    ''' <summary>
    ''' Entity indices of the arrows drawn for the picked hole, in the order they were added.
    ''' </summary>
    Dim listArrows As New List(Of Integer)
    Dim drawID As Integer
    Dim arrowName As String
    Dim firstDraw As Boolean = True
    ''' <summary>
    ''' The three coordinates are Doubles that start at 0.0 until they are assigned.
    ''' </summary>
    Dim markerPosX, markerPosY, markerPosZ As Double
    ''' <summary>
    ''' The working list of holes of the pattern being edited (empty for a new pattern).
    ''' </summary>
    Dim currentHinge As New List(Of cncHoles)
    ''' <summary>
    ''' These Integer fields start at 0. That is also the first valid index of a list or combo box,
    ''' so the default cannot show that nothing is selected.
    ''' </summary>
    Dim holeSelected As Integer
    Dim hingeTypeSelected As Integer
    ''' <summary>
    ''' This starts as False when the form is constructed.
    ''' </summary>
    Dim ignoreTextChanged As Boolean

    'slider
    Dim slXMin, slXMax, slYMin, slYMax, slZMin, slZMax As Integer
    'sealingRail
    Dim srXMin, srXMax, srYMin, srYMax, srZMin, srZMax As Integer
    'bottom
    Dim boXMin, boXMax, boYMin, boYMax, boZMin, boZMax As Integer
    'back
    Dim buXMin, buXMax, buYMin, buYMax, buZMin, buZMax As Integer
    'rail
    Dim rwXMin, rwXMax, rwYMin, rwYMax, rwZMin, rwZMax As Integer
    'front
    Dim frXMin, frXMax, frYMin, frYMax, frZMin, frZMax As Integer

    ''' <summary>
    ''' This Boolean starts as False when the form is constructed.
    ''' </summary>
    Dim listBoxChangeAcctive As Boolean

End Class
