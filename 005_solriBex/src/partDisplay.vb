Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Labels
Imports devDept.Geometry
Imports devDept.Graphics
Imports System.Drawing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class partDisplay
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' These fields are declared WithEvents, so methods elsewhere in this partial class can attach
    ''' to their events with Handles clauses. Assigning a new instance to such a field detaches
    ''' those handlers from the old object and attaches them to the new one. Setting the field to
    ''' Nothing detaches them.
    ''' </summary>
    Friend WithEvents BalloonTip1 As DevComponents.DotNetBar.BalloonTip
    ''' <summary>
    ''' ViewportLayout is Eyeshot's 3D viewport control. Being WithEvents, its mouse, paint and
    ''' selection events can be handled directly by Handles clauses in this class.
    ''' </summary>
    Friend WithEvents ViewportLayout1Detail As devDept.Eyeshot.ViewportLayout
    Friend WithEvents CheckBoxX1 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents SuperTabControl1 As DevComponents.DotNetBar.SuperTabControl
    Friend WithEvents SuperTabControlPanel2 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents SuperTabItem2 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel1 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents SuperTabItem1 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents ButtonX2 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SuperTabControl2 As DevComponents.DotNetBar.SuperTabControl
    Friend WithEvents SuperTabControlPanel3 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX4 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX3 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX2 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents CheckBoxX5 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX2 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents SuperTabItem3 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel7 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents CheckBoxX4 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents SuperTabItem7 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel6 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents SuperTabControlPanel4 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX7 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents CheckBoxX6 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX6 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents CheckBoxX3 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents SuperTabItem4 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX1 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX8 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents SuperTabControlPanel8 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents SuperTabItem6 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents CheckBoxX8 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ButtonX3 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CheckBoxX9 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents SuperTabControlPanel9 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents SuperTabItem8 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents TextBoxX12 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX11 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX10 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX9 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ButtonX4 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX5 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents TextBoxX13 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ButtonX7 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX8 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ComboBoxEx1 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents Line1 As DevComponents.DotNetBar.Controls.Line
    Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX15 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents CheckBoxX10 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents TextBoxX17 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX16 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX15 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX14 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX23 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxEx10 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX22 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxEx9 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX21 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxEx7 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX20 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX19 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX18 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX17 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxEx8 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxEx5 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxEx6 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxEx4 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxEx3 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxEx2 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ButtonX6 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX24 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ButtonX9 As DevComponents.DotNetBar.ButtonX
    ''' <summary>
    ''' PrintDocument raises PrintPage once for each page it prints. Because the field is
    ''' WithEvents, the page drawing can be bound with a Handles clause rather than AddHandler.
    ''' </summary>
    Friend WithEvents PrintDocument1 As Printing.PrintDocument
    Friend WithEvents CheckBoxX11 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX5 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents CheckBoxX7 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ButtonX10 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents TextBoxX18 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents CheckBoxX12 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX25 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX19 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents SuperTabControlPanel5 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents LabelX26 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX20 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents SuperTabItem5 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents LabelX27 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX21 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents CheckBoxX13 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ButtonX11 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents TextBoxX22 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ListViewEx1 As DevComponents.DotNetBar.Controls.ListViewEx
    Friend WithEvents LabelX28 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX23 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents CheckBoxX14 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents TextBoxX24 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ButtonX12 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX29 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX25 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ButtonItem3 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem4 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxX15 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX30 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX26 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ButtonItem5 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem6 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxX16 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX17 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ComboBoxEx13 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem5 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem6 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboBoxEx12 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents LabelX32 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX31 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX33 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX27 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents CheckBoxX18 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX19 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxItem1 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem2 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem3 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents LabelX34 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX28 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents CheckBoxX21 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX20 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX22 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX23 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX24 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX25 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX35 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX29 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents CheckBoxX26 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX37 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX31 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX36 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX30 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX38 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX32 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX39 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX33 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX40 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX34 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents SuperTabControlPanel10 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents SuperTabItem9 As DevComponents.DotNetBar.SuperTabItem
    ''' <summary>
    ''' Unlike most controls here, these are plain Windows Forms controls, not DotNetBar ones. Their
    ''' events and styling follow the standard ListBox and ComboBox behaviour.
    ''' </summary>
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents ComboBox2 As ComboBox
    Friend WithEvents CheckBoxX27 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents TextBoxX36 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX42 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX35 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX41 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ButtonX13 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX43 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX37 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX38 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents CheckBoxX28 As DevComponents.DotNetBar.Controls.CheckBoxX
    ''' <summary>
    ''' PrintDialog only collects printer settings from the user. Printing starts only when a
    ''' PrintDocument is given those settings and its Print method is called.
    ''' </summary>
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents LabelX44 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX39 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX40 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX45 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX47 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX42 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX46 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX41 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents CheckBoxX29 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents Button1 As Button
    Friend WithEvents SuperTabControlPanel11 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents ListBox2 As ListBox
    Friend WithEvents ComboBox4 As ComboBox
    Friend WithEvents SuperTabItem10 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents ButtonX14 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents TextBoxX43 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ButtonX17 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX16 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX15 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Button2 As Button

    'CNC
    Public partCNC As cabParts
    ''' <summary>
    ''' This Private field and the Public one below differ only by a trailing s. They are separate
    ''' variables: code outside the class can set only the Public one.
    ''' </summary>
    Private partActiveID As String
    Public partActiveIDs As String
    ''' <summary>
    ''' Every part drawPart draws is added to this list.
    ''' </summary>
    Private partsOPT As New List(Of cabParts)
    ''' <summary>
    ''' A single Dim line with several "As Double" clauses gives each name its own type. All of
    ''' these Double fields start at 0 until assigned.
    ''' </summary>
    Private partFinishedLength As Double, partFinishedWidth As Double, partFinishedThickness As Double
    Private partCuttingLength As Double, partCuttingWidth As Double
    Private edgeFrontThickness As Double, edgeBackThickness As Double, edgeLeftThickness As Double, edgeRightThickness As Double
    Private movePartX As Double, movePartY As Double
    ''' <summary>
    ''' Solid is Eyeshot's solid-body entity type. Both fields are Nothing until a solid is
    ''' assigned.
    ''' </summary>
    Private psPartTop As Solid, psPartBottom As Solid
    ''' <summary>
    ''' These Integer fields start at 0. Before any assignment, a 0 cannot be told apart from a
    ''' stored 0.
    ''' </summary>
    Private materialSelected As Integer, veneerOutsideSelected As Integer, veneerInsideSelected As Integer, surfaceOutsideSelected As Integer, surfaceInsideSelected As Integer
    Private edgeFrontSelected As Integer, edgeRightSelected As Integer, edgeBackSelected As Integer, edgeLeftSelected As Integer
    ''' <summary>
    ''' Both lists start empty. Neither is kept in step with the other by its
    ''' declaration, so any pairing of their entries depends on the code that fills them.
    ''' </summary>
    Private partEntityStart As New List(Of Integer), partEntityEnd As New List(Of Integer)
    Private partMax As Integer, partCurrent As Integer

    ''' <summary>
    ''' Boolean fields start as False until set.
    ''' </summary>
    Private checkedNoChange As Boolean
    Private checkBoxChange As Boolean

    ''' <summary>
    ''' These Public String fields can be set by whatever code creates the form. They start as
    ''' Nothing, so calling a string member on one before it is assigned throws.
    ''' </summary>
    Public tccncPath As String
    Public tccncExportPath As String
    Public hopPath As String, mprPath As String
    Public cncOutPath As String, cncOutSubPath As String, cncOutFileName As String
    Public logFileCNC As String, logFileExt As String
    Public ODBCStr As String
    Public outPathTop As String, outPathFormat As String, outPathBottom As String, outPathHDrill As String, outPathASaw As String
    ''' <summary>
    ''' A Private field keeps its value for the life of the form instance, so a True set here
    ''' remains until some code resets it.
    ''' </summary>
    Private escPressed As Boolean
    Private idMatrialText As Integer, idEdgeFrontText As Integer, idEdgeBackText As Integer, idEdgeLeftText As Integer, idEdgeRightText As Integer
    Private idTopView As Integer, idBottomView As Integer
    Private MatSetNameText As String
    Private partsInCount As Integer, frontIDUsed As String

    Private changeSizeFront As Double, changeSizeRight As Double, changeSizeLeft As Double, changeSizeBack As Double

    ''' <summary>
    ''' PrintPreviewDialog shows the pages of a PrintDocument assigned to its Document property
    ''' before they are printed.
    ''' </summary>
    Private lPP As PrintPreviewDialog

    Private layoutFileName As String, layoutExtension As String

    ''' <summary>
    ''' Because they are held as fields, an open stream outlives the method that opened it.
    ''' StreamWriter buffers its text, so written lines reach the FileStream only on Flush, Close or
    ''' Dispose.
    ''' </summary>
    Private fs As FileStream, w As StreamWriter
    ''' <summary>
    ''' Const, so the value is compiled into every place that uses it. It is three characters: a
    ''' space, a hyphen and a space.
    ''' </summary>
    Private Const trennerDescription As String = " - "
    ' True until OnLoad, so what the designer puts into the boxes is not written to the INI.
    Private formLoading As Boolean = True
    ''' <summary>
    ''' These Public Booleans can be set by code outside the form before or after it loads. They
    ''' start as False.
    ''' </summary>
    Public useRotateToX As Boolean
    Public useRotate180 As Boolean
    Private usedMaterial As String

    ''' <summary>
    ''' System.Drawing.Pen holds a GDI+ resource and implements IDisposable. A pen stored in one of
    ''' these fields stays alive until Dispose is called on it.
    ''' </summary>
    Private PenEdge As Pen
    Private PenSilho As Pen
    Private PenWire As Pen

    ''' <summary>
    ''' Two fields of the same type declared on one line. Each is Nothing until assigned.
    ''' </summary>
    Private hdlView1 As MyHiddenLinesViewPrint, hdlView2 As MyHiddenLinesViewPrint
    ''' <summary>The vector print's hidden-line view of each part, page by page.</summary>
    Private hdlViews As New List(Of MyHiddenLinesViewPrint)
    ''' <summary>
    ''' Camera is Eyeshot's viewing-camera type. A separate Camera instance can hold a view position
    ''' independently of the viewport's current camera.
    ''' </summary>
    Private secondCamera As Camera
    ''' <summary>
    ''' HiddenLinesView is Eyeshot's hidden-line projection of a viewport's scene.
    ''' </summary>
    Private hlv As HiddenLinesView
    Private printAS As Integer
    Private addIDComboTasche As Integer
    Private reDrawActive As Boolean
    Public checkVarsOnly As Boolean
    ''' <summary>
    ''' Dim at class level declares a Private field, the same as Private would.
    ''' </summary>
    Dim urlAPITicketNeu As String
End Class
