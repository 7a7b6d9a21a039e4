Imports System.IO
Imports System.IO.Path
Imports System.Runtime.InteropServices
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Graphics
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Threading
Imports RestSharp

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every Friend WithEvents field in this class works the same way: any method whose Handles
    ''' clause names the field is attached to whatever object is assigned to it, and is detached
    ''' from the previous object when the field is reassigned or set to Nothing. Replacing a control
    ''' instance at run time therefore moves its handlers with it, while creating a second instance
    ''' without storing it here gets no handlers. Friend makes each control reachable from the whole
    ''' assembly, not only from this form.
    ''' </summary>
    Friend WithEvents MetroShell1 As DevComponents.DotNetBar.Metro.MetroShell
    Friend WithEvents MetroTabPanel1 As DevComponents.DotNetBar.Metro.MetroTabPanel
    Friend WithEvents MetroTabPanel2 As DevComponents.DotNetBar.Metro.MetroTabPanel
    Friend WithEvents MetroAppButton1 As DevComponents.DotNetBar.Metro.MetroAppButton
    Friend WithEvents MetroTabItem1 As DevComponents.DotNetBar.Metro.MetroTabItem
    Friend WithEvents MetroTabItem2 As DevComponents.DotNetBar.Metro.MetroTabItem
    ''' <summary>
    ''' StyleManager1 is a DotNetBar component, not a visible control. It is held here like the
    ''' controls so it can take part in the form's component lifetime.
    ''' </summary>
    Friend WithEvents StyleManager1 As DevComponents.DotNetBar.StyleManager
    Friend WithEvents ItemPanel1 As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents LayoutGroup1 As DevComponents.DotNetBar.Layout.LayoutGroup
    Friend WithEvents LayoutControlItem1 As DevComponents.DotNetBar.Layout.LayoutControlItem
    ''' <summary>
    ''' DotNetBarManager1 is a DotNetBar component that works with the DockSite fields declared
    ''' after it. Dock sites are containers for bars, so renaming or removing one affects every bar
    ''' or DockContainerItem placed in it, not just a single control.
    ''' </summary>
    Friend WithEvents DotNetBarManager1 As DevComponents.DotNetBar.DotNetBarManager
    Friend WithEvents DockSite4 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite1 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite2 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite3 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite5 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite6 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite7 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite8 As DevComponents.DotNetBar.DockSite
    ''' <summary>
    ''' DockContainerItem fields are the items a docked bar shows as panes. Code that switches panes
    ''' can refer to these two directly instead of searching the bar's item collection.
    ''' </summary>
    Friend WithEvents DockContainerItem1 As DevComponents.DotNetBar.DockContainerItem
    Friend WithEvents DockContainerItem2 As DevComponents.DotNetBar.DockContainerItem
    ''' <summary>
    ''' ComboItem entries from DevComponents.Editors are list items, not controls. Because each one
    ''' is a field, code can select or compare against the item object itself, so its position in
    ''' the list can change without breaking such references.
    ''' </summary>
    Friend WithEvents EinMS As DevComponents.Editors.ComboItem
    Friend WithEvents ZweiMS As DevComponents.Editors.ComboItem
    Friend WithEvents DreiMS As DevComponents.Editors.ComboItem
    Friend WithEvents MetroTileItem1 As DevComponents.DotNetBar.Metro.MetroTileItem
    Friend WithEvents TextBoxX8 As DevComponents.DotNetBar.Controls.TextBoxX
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread through the message loop, so its handler
    ''' may touch controls directly. Ticks are not delivered while the UI thread is busy, and its
    ''' resolution is coarse, roughly 55 ms, so it is no tool for precise timing.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItem2 As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' GalleryContainer fields group ButtonItems into galleries. The ButtonItem fields declared
    ''' around them are separate objects, and placing one inside a container does not change which
    ''' handlers its Handles clauses attach.
    ''' </summary>
    Friend WithEvents GalleryContainer1 As DevComponents.DotNetBar.GalleryContainer
    Friend WithEvents GalleryContainer2 As DevComponents.DotNetBar.GalleryContainer
    Friend WithEvents GalleryContainer3 As DevComponents.DotNetBar.GalleryContainer
    Friend WithEvents ButtonItem10 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem11 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem12 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem13 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem18 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem19 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem20 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem21 As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' IntegerInput is a DevComponents editor whose value is an Integer. Input outside Integer
    ''' range cannot be represented, so the control itself limits what users can type.
    ''' </summary>
    Friend WithEvents IntegerInput5 As DevComponents.Editors.IntegerInput
    Friend WithEvents MetroTabPanel3 As DevComponents.DotNetBar.Metro.MetroTabPanel
    Friend WithEvents ItemPanel3 As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents ButtonItem4 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem6 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem7 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem8 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem34 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem35 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MetroTabItem3 As DevComponents.DotNetBar.Metro.MetroTabItem
    Friend WithEvents ButtonItem24 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem25 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem26 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents GalleryContainer7 As DevComponents.DotNetBar.GalleryContainer
    Friend WithEvents ButtonItem27 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem28 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem29 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem30 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents GalleryContainer8 As DevComponents.DotNetBar.GalleryContainer
    Friend WithEvents ButtonItem31 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem32 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem33 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem36 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents GalleryContainer9 As DevComponents.DotNetBar.GalleryContainer
    Friend WithEvents ButtonItem37 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem38 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem39 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem40 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents GalleryContainer10 As DevComponents.DotNetBar.GalleryContainer
    Friend WithEvents ButtonItem41 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MetroTabPanel4 As DevComponents.DotNetBar.Metro.MetroTabPanel
    Friend WithEvents ItemPanel4 As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents IntegerInput7 As DevComponents.Editors.IntegerInput
    Friend WithEvents IntegerInput6 As DevComponents.Editors.IntegerInput
    Friend WithEvents ButtonItem73 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem95 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem74 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem81 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MetroTabItem4 As DevComponents.DotNetBar.Metro.MetroTabItem
    Friend WithEvents ButtonItem5 As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents ButtonItem58 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem59 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents GalleryContainer15 As DevComponents.DotNetBar.GalleryContainer
    Friend WithEvents ButtonItem60 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem61 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem62 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem63 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents GalleryContainer16 As DevComponents.DotNetBar.GalleryContainer
    Friend WithEvents ButtonItem64 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem69 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem70 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem71 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents GalleryContainer18 As DevComponents.DotNetBar.GalleryContainer
    Friend WithEvents ButtonItem72 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem77 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem78 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem79 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents GalleryContainer20 As DevComponents.DotNetBar.GalleryContainer
    Friend WithEvents ButtonItem80 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents IntegerInput3 As DevComponents.Editors.IntegerInput
    Friend WithEvents ButtonItem66 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxX9 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ButtonItem46 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem43 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents IntegerInput4 As DevComponents.Editors.IntegerInput
    Friend WithEvents ButtonItem15 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ButtonNew As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MetroTabPanel5 As DevComponents.DotNetBar.Metro.MetroTabPanel
    Friend WithEvents MetroTabItem5 As DevComponents.DotNetBar.Metro.MetroTabItem
    Friend WithEvents ButtonImportAPP As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem67 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxX7 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ButtonItem85 As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' ComboBoxItem is the ribbon-hosted form of a combo box. The ComboItem fields declared next to
    ''' it (Dowel, Minifix, ClamexP14) are items that can be matched by object rather than by their
    ''' index in the list.
    ''' </summary>
    Friend WithEvents ComboBoxItem1 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents Dowel As DevComponents.Editors.ComboItem
    Friend WithEvents Minifix As DevComponents.Editors.ComboItem
    Friend WithEvents ClamexP14 As DevComponents.Editors.ComboItem
    Friend WithEvents ButtonItem76 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ButtonItem83 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem4 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents LabelItem3 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItem2 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ComboItem5 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem6 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem7 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents TextBoxItem5 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem6 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItem3 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents LabelItem6 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboItem12 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem13 As DevComponents.Editors.ComboItem
    Friend WithEvents TextBoxItem7 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents LabelItem5 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItem5 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents LabelItem4 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItem4 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX10 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ButtonItem3 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem9 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem17 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem16 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem14 As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' ItemPanel fields host DotNetBar items such as buttons and text boxes inside a panel, one per
    ''' tab panel or area. The items they hold are the ButtonItem, TextBoxItem and CheckBoxItem
    ''' fields declared throughout this class.
    ''' </summary>
    Friend WithEvents ItemPanel2 As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents ButtonItem45 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem87 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ComboItem14 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem15 As DevComponents.Editors.ComboItem
    Friend WithEvents TextBoxItem10 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ButtonItem88 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem94 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem13 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem14 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ButtonItem68 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem17 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem18 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem12 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem15 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem16 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem20 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ButtonItem75 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem92 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem93 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem100 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MetroTabPanel6 As DevComponents.DotNetBar.Metro.MetroTabPanel
    Friend WithEvents ItemPanel5 As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents ComboItem16 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem17 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem18 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem19 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem20 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem21 As DevComponents.Editors.ComboItem
    Friend WithEvents MetroTabItem6 As DevComponents.DotNetBar.Metro.MetroTabItem
    ''' <summary>
    ''' An ImageList holds images that ListView and TreeView items refer to by index or by key.
    ''' Reordering or removing images shifts every index-based reference, so adding at the end is
    ''' the change that keeps existing items showing the same picture.
    ''' </summary>
    Friend WithEvents ImageList2 As ImageList
    Friend WithEvents ImageList1 As ImageList
    ''' <summary>
    ''' ListView1 is a standard Windows Forms list view. Its items can use images from an ImageList
    ''' through ImageIndex or ImageKey.
    ''' </summary>
    Friend WithEvents ListView1 As ListView
    Friend WithEvents TextBoxX11 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ButtonItem106 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem49 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem50 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem52 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem53 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem82 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ComboItem22 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem23 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem24 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem25 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem26 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem27 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem28 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem29 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem30 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem31 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem32 As DevComponents.Editors.ComboItem
    ''' <summary>
    ''' An ExpandableSplitter resizes and collapses the panel next to it. The Panel and TreeView
    ''' fields declared after it are ordinary Windows Forms controls.
    ''' </summary>
    Friend WithEvents ExpandableSplitter1 As DevComponents.DotNetBar.ExpandableSplitter
    Friend WithEvents Panel1 As Panel
    Friend WithEvents TreeView1 As TreeView
    Friend WithEvents ExpandableSplitter2 As DevComponents.DotNetBar.ExpandableSplitter
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel2 As Panel
    ''' <summary>
    ''' RadialMenu fields are DevComponents radial menus; each RadialMenuItem field declared below
    ''' is one selectable segment. Because each item is WithEvents, its click handler is attached by
    ''' a Handles clause on the item itself, so moving an item to another radial menu keeps its
    ''' handler.
    ''' </summary>
    Friend WithEvents RadialMenuArea As DevComponents.DotNetBar.RadialMenu
    Friend WithEvents RadialMenuAreaWidth As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuAreaHeight As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuAreaDepth As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuAreaClear As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuPartsOffset As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuInteriorOffset As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuAreaDetails As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuHelpArea As DevComponents.DotNetBar.RadialMenuItem
    ''' <summary>
    ''' RadialMenuCornerDetails is a RadialMenu. RadialMenuCornerDetails1, declared a few lines
    ''' further down, is a separate RadialMenuItem, so the two names refer to objects of different
    ''' types and must not be mixed up.
    ''' </summary>
    Friend WithEvents RadialMenuCornerDetails As DevComponents.DotNetBar.RadialMenu
    Friend WithEvents RadialMenuHorizontal As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuVertical As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuMitre As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuRemoveVertical As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuRemoveHorizontal As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuOverlapTopLeftRight As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuCornerDetails1 As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuHelpCornerconstruction As DevComponents.DotNetBar.RadialMenuItem
    ''' <summary>
    ''' RadialMenuEndOfCabinet and the menus that follow (CabParameters, Front, Back, View,
    ''' CabParts, RoomElements) are all RadialMenu objects. The Help items declared inside each
    ''' group are ordinary RadialMenuItem fields like the others.
    ''' </summary>
    Friend WithEvents RadialMenuEndOfCabinet As DevComponents.DotNetBar.RadialMenu
    Friend WithEvents RadialMenuStraight As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuDiagonal As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuDiagonalOpen As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuRound As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuRoundOpen As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuLShape As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuCornerDiagonal As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuEndDetails As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuHelpCorner As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuCabParameters As DevComponents.DotNetBar.RadialMenu
    Friend WithEvents RadialMenuCabHeight As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuCabWidth As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuCabDepth As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuExport As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuWall As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuCabDelete As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuCabDetails As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuHelpCabinet As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuFront As DevComponents.DotNetBar.RadialMenu
    Friend WithEvents RadialMenuFrontOverlapTop As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuFrontOverlapLeft As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuFrontOverlapBottom As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuFrontOverlapRight As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuFrontHandle As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuFrontHeight As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuFrontDetails As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuHelpFront As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuBack As DevComponents.DotNetBar.RadialMenu
    Friend WithEvents RadialMenuNoBack As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuGroove As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuRebate As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuFlat As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuConnector As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuGrooveMSFlat As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuBackDetails As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuHelpBack As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuView As DevComponents.DotNetBar.RadialMenu
    Friend WithEvents RadialMenuViewWireframe As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuViewRendered As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuViewFront As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuViewIntelliTouch As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuHelpView As DevComponents.DotNetBar.RadialMenuItem
    ''' <summary>
    ''' Numbered RadialMenuItem fields such as RadialMenuItem12, RadialMenuItem13 and
    ''' RadialMenuItem6 behave exactly like the named ones; only their names differ.
    ''' </summary>
    Friend WithEvents RadialMenuItem12 As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuItem13 As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuItem6 As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuCabParts As DevComponents.DotNetBar.RadialMenu
    Friend WithEvents RadialMenuSingleMSBelow As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuSingleMSPassing As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuBottomMSOntop As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuBottomMSPassing As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuBottomThroughPlinth As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuVerticalDetails As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuHelpDividers As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuDoubleMS As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuSingleMS As DevComponents.DotNetBar.RadialMenuItem
    ''' <summary>
    ''' DataGridView1 is a standard Windows Forms grid. Cell values are Objects, so code that reads
    ''' them has to convert them, and a cell that has never been set holds Nothing or DBNull.
    ''' </summary>
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents RadialMenuView3D As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents CheckBoxX9 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem101 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem119 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem117 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem118 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem120 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem25 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ButtonItem115 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem26 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ButtonItem47 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem116 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem48 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem121 As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' RadialMenuRoom and RadialMenuItem1 are RadialMenuItem segments declared apart from the other
    ''' radial menu groups. Their declaration position says nothing about which radial menu contains
    ''' them.
    ''' </summary>
    Friend WithEvents RadialMenuRoom As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuItem1 As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents ItemPanel6 As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents ButtonItem65 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem84 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem8 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItem8 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ButtonItem51 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem1 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem3 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem2 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ButtonItem107 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem108 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem109 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem110 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem111 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem9 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents LabelItem9 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItem9 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ButtonItem113 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem54 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem55 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem56 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem57 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem21 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem23 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents LabelItem11 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItem11 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ButtonItem114 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem86 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem89 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem90 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem91 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem22 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem24 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents LabelItem10 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItem10 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ButtonItem112 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem102 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem104 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem105 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem122 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem123 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem124 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem7 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItem7 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem33 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem34 As DevComponents.Editors.ComboItem
    Friend WithEvents ButtonItem128 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem12 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboItem35 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem36 As DevComponents.Editors.ComboItem
    Friend WithEvents ButtonItem127 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem131 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem132 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem133 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem129 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ComboBoxItem12 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ButtonItem130 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ComboItem39 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem40 As DevComponents.Editors.ComboItem
    Friend WithEvents ButtonItem135 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem11 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem19 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem27 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem28 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem29 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem30 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem31 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem32 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ButtonItem138 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem141 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem144 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem150 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem125 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem126 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem151 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem152 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem153 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem154 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem96 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem97 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem155 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem156 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem157 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem99 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem158 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem159 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem160 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem161 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem162 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem163 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem164 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem165 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem166 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem167 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem168 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem169 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem170 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem171 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem172 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem173 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem33 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem34 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem35 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem36 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents RadialMenuRailTop As DevComponents.DotNetBar.RadialMenuItem
    ''' <summary>
    ''' ComboBox1 is a DevComponents ComboBoxEx, a control in its own right. ComboBox2 and
    ''' ComboBox3, declared later, are plain Windows Forms ComboBox controls with a different API.
    ''' </summary>
    Friend WithEvents ComboBox1 As DevComponents.DotNetBar.Controls.ComboBoxEx
    ''' <summary>
    ''' Slider1 is a DevComponents Slider. Its value stays within the Minimum and Maximum configured
    ''' on the control.
    ''' </summary>
    Friend WithEvents Slider1 As DevComponents.DotNetBar.Controls.Slider
    ''' <summary>
    ''' CheckBoxItem fields are ribbon-hosted check boxes. Their Checked state is held by the item,
    ''' so code reads it from the field at any time rather than having to cache it in one of the
    ''' Boolean fields declared later.
    ''' </summary>
    Friend WithEvents CheckBoxItem1 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem174 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem13 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItem13 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ComboItem41 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem42 As DevComponents.Editors.ComboItem
    Friend WithEvents ButtonItem175 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem98 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem176 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem177 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem178 As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' PrintDocument1 raises PrintPage once per page and prints another page only while the handler
    ''' sets HasMorePages to True. Any position that must carry over from one page to the next
    ''' therefore has to live in class fields rather than in locals of the handler.
    ''' </summary>
    Friend WithEvents PrintDocument1 As Printing.PrintDocument
    Friend WithEvents RadialMenuAddVertical As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuRemoveV As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents ButtonItem103 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxItem4 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem5 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem6 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem7 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem8 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem9 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents TextBoxItem37 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents CheckBoxItem2 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem3 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents TextBoxItem38 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ButtonItem134 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem136 As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' RadialMenuCabMoveXY through RadialMenuDistBottom are RadialMenuItem segments added to the
    ''' cabinet-related radial menus. Each one gets its own WithEvents handler like the earlier
    ''' items.
    ''' </summary>
    Friend WithEvents RadialMenuCabMoveXY As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuAngle As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuDistLeft As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuDistBack As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuDistBottom As DevComponents.DotNetBar.RadialMenuItem
    ''' <summary>
    ''' MetroTabPanel and MetroTabItem come in pairs: the item is the tab header and the panel is
    ''' the page it shows. Adding a page needs both plus an ItemPanel for its content, as with
    ''' MetroTabPanel7, MetroTabItem7 and ItemPanel7 here.
    ''' </summary>
    Friend WithEvents MetroTabPanel7 As DevComponents.DotNetBar.Metro.MetroTabPanel
    Friend WithEvents MetroTabItem7 As DevComponents.DotNetBar.Metro.MetroTabItem
    Friend WithEvents ItemPanel7 As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents ButtonItem137 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem39 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem40 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem41 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ButtonItem143 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem181 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem44 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem48 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem43 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem45 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ButtonItem188 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem191 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem192 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem197 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem139 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem140 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem42 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem46 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem47 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ButtonItem142 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem49 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem50 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem51 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem52 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem53 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem54 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem55 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents CheckBoxItem10 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem11 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem12 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem13 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem14 As DevComponents.DotNetBar.CheckBoxItem
    ''' <summary>
    ''' RadialMenuRoomElements is a separate RadialMenu. The seven RadialMenuItem fields that follow
    ''' cover left and bottom distance, width, height, depth, delete and help.
    ''' </summary>
    Friend WithEvents RadialMenuRoomElements As DevComponents.DotNetBar.RadialMenu
    Friend WithEvents RadialMenuRoomElementDistLeft As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuRoomElementDistBottom As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuRoomElementsWidth As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuRoomElementHeight As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuRoomElementDelete As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuRoomElementHelp As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuRoomElementDepth As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents CheckBoxItem15 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents CheckBoxItem16 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents LabelItem14 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents TextBoxItem56 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents LabelItem15 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents TextBoxItem57 As DevComponents.DotNetBar.TextBoxItem
    ''' <summary>
    ''' RadialMenuFrontDelete, RadialMenuAreaCopy and RadialMenuAreaPaste are segments of radial
    ''' menus. Their handlers work with the class-level fields areaCopyStr, areaCopyLevel and
    ''' areaCabID only if those handlers read and write them, which is decided in the handler code
    ''' and not by these declarations.
    ''' </summary>
    Friend WithEvents RadialMenuFrontDelete As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuAreaCopy As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuAreaPaste As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents CheckBoxItem17 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem179 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem180 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem182 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem58 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem59 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem60 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem61 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ButtonItem184 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem62 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem63 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents CheckBoxItem18 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem185 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem16 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItem14 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ButtonItem186 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem187 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem183 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem189 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem190 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem64 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem65 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem66 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem67 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ButtonItem193 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem68 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem69 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents CheckBoxItem19 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem194 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem17 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItem15 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ButtonItem195 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem196 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RadialMenuOverlapTop As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuOverlapTopBack As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuOverlapSide As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents CheckBoxItem20 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem21 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem22 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem23 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem24 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem25 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem198 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem199 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ComboBoxItem16 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents TextBoxItem70 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem71 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ButtonItem200 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem202 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem204 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem203 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem18 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItem6 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ButtonItem201 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxItem26 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem27 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents TextBoxItem73 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem72 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem74 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ButtonItem205 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem206 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem207 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem208 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem209 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem210 As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' ButtonX fields are standalone DevComponents buttons placed directly on panels. They differ
    ''' from ButtonItem, which lives inside bars and item panels, so the two types expose different
    ''' properties and events.
    ''' </summary>
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonItem211 As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' MetroTabPanel8, ItemPanel8 and MetroTabItem8 form one more tab page. Its ButtonItem fields
    ''' are declared between the panel and its tab item.
    ''' </summary>
    Friend WithEvents MetroTabPanel8 As DevComponents.DotNetBar.Metro.MetroTabPanel
    Friend WithEvents ItemPanel8 As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents ButtonItem212 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem213 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem218 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem215 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem216 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem217 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MetroTabItem8 As DevComponents.DotNetBar.Metro.MetroTabItem
    Friend WithEvents ButtonItem214 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem220 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem219 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem221 As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' ComboBox2, Button1, Button2 and the later Button fields are standard Windows Forms controls
    ''' rather than DotNetBar ones. They raise the usual Click and SelectedIndexChanged events.
    ''' </summary>
    Friend WithEvents ComboBox2 As ComboBox
    Friend WithEvents Button1 As Button
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Button2 As Button
    Friend WithEvents ButtonItem222 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem75 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ButtonItem223 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem224 As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' ListBox1 is a standard Windows Forms ListBox. Its Items collection holds Objects and
    ''' displays each one through ToString unless a display member is set.
    ''' </summary>
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX1 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ButtonItem225 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem226 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents ButtonItem227 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem228 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem229 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxItem28 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem230 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Button5 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents CheckBoxItem29 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem231 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ComboBoxItem17 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents TextBoxItem76 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ButtonItem232 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem233 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem234 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem235 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem236 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem237 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem77 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem78 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem79 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem80 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ButtonItem238 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxItem30 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem35 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem36 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem31 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem32 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem33 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem34 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents TextBoxItem81 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem82 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem83 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem84 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents CheckBoxItem37 As DevComponents.DotNetBar.CheckBoxItem
    ''' <summary>
    ''' RadialMenuDeleteWithMS is a RadialMenuItem declared among the ribbon items. Where a field is
    ''' declared has no effect on the menu it belongs to.
    ''' </summary>
    Friend WithEvents RadialMenuDeleteWithMS As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents TextBoxItem85 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem86 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents CheckBoxItem38 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem39 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem239 As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' ComboBoxEx fields (ComboBoxEx1 through ComboBoxEx6) are DevComponents combo box controls.
    ''' The ComboItem fields declared right after some of them are list entries that can be referred
    ''' to by object.
    ''' </summary>
    Friend WithEvents ComboBoxEx1 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ButtonItem240 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ComboBoxItem18 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ComboItem8 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem9 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem10 As DevComponents.Editors.ComboItem
    Friend WithEvents ButtonItem242 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem19 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItem19 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ButtonItem241 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem20 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItem20 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ButtonItem243 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxItem40 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem41 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem42 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem147 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem145 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem146 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem148 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem149 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem244 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxItem43 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem245 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem87 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents CheckBoxX1 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxItem44 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents TextBoxItem88 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem89 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem90 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem91 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents CheckBoxItem45 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents TextBoxItem92 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem93 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents CheckBoxItem46 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem246 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxX2 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ButtonItem22 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxItem47 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem23 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxX3 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ButtonX2 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX3 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CheckBoxItem48 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents TextBoxX5 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX4 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX3 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX2 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelItem21 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents TextBoxItem8 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents LabelItem22 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItem23 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents CheckBoxItem49 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem42 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem44 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxItem50 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents TextBoxItem94 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem95 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ButtonItem247 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxItem51 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents TextBoxItem96 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem97 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem98 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ComboBoxEx2 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem11 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem37 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem38 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem43 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem44 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem45 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem46 As DevComponents.Editors.ComboItem
    Friend WithEvents TextBoxItem99 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem100 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem101 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem102 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ButtonItem248 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ComboBoxEx3 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents CheckBoxItem52 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX6 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxItem103 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX7 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxItem104 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents CheckBoxItem53 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents TextBoxItem105 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX13 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX12 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents CheckBoxItem54 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem55 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem249 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem250 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem24 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItem21 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ButtonItem251 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem25 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItem22 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ButtonItem252 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem106 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem107 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem108 As DevComponents.DotNetBar.TextBoxItem
    ''' <summary>
    ''' Model1 is the Eyeshot Model control that renders the 3D scene. As a WithEvents field, its
    ''' mouse, selection and rendering events reach any method with a Handles clause on Model1.
    ''' </summary>
    Friend WithEvents Model1 As devDept.Eyeshot.Model
    Friend WithEvents ButtonX5 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX4 As DevComponents.DotNetBar.ButtonX
    ''' <summary>
    ''' RadialMenuAddCab through RadialMenuAreaBib are RadialMenuItem segments. Like every
    ''' WithEvents item, each click reaches only handlers that name that exact field.
    ''' </summary>
    Friend WithEvents RadialMenuAddCab As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuAddCopyCab As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuAddCabBack As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuAddCabCopyBack As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuCabAddFront As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuCabAddCopyFront As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents RadialMenuCabReplace As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuAddBibCab As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuAddCabBibBack As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuCabBibFront As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents RadialMenuAreaBib As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents ListView2 As ListView
    Friend WithEvents ButtonX6 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents TextBoxX16 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX15 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX14 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX15 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX17 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX17 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX18 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX19 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents CheckBoxItem57 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem58 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem59 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem56 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem259 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem260 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem253 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem254 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem255 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem256 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem257 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem258 As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' ProgressBarX1 is a DevComponents progress bar. Its value is meaningful only within the
    ''' Minimum and Maximum set on the control, and updates made on the UI thread show only once
    ''' that thread gets to repaint.
    ''' </summary>
    Friend WithEvents ProgressBarX1 As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents CheckBoxItem60 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem261 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem109 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem110 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem111 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem112 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents CheckBoxX4 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxItem61 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents LabelItem26 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItem23 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ButtonItem262 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem113 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem122 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem123 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem124 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem125 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem114 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem115 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem116 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem117 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem118 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem119 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem120 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem121 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents LabelItem27 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItem24 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents LabelItem28 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItem25 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents CheckBoxItem62 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem63 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ComboBoxEx4 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem47 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem48 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem49 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem50 As DevComponents.Editors.ComboItem
    Friend WithEvents CheckBoxX5 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents TextBoxItem126 As DevComponents.DotNetBar.TextBoxItem
    ''' <summary>
    ''' SwitchButtonItem1 is an on/off toggle item. Its Value is a Boolean state held by the item
    ''' itself, and SwitchButtonItem2 further down is an independent toggle.
    ''' </summary>
    Friend WithEvents SwitchButtonItem1 As DevComponents.DotNetBar.SwitchButtonItem
    Friend WithEvents ButtonItem264 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem263 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem265 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem266 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ComboBoxEx5 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ButtonItem267 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem127 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents LabelItem29 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents CheckBoxItem64 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem65 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents LabelItem30 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents CheckBoxItem66 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem67 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents LabelItem31 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents CheckBoxItem68 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem69 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents LabelItem32 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents CheckBoxItem70 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem71 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem268 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem33 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents CheckBoxItem72 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem73 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents LabelItem34 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents CheckBoxItem74 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem75 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem77 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem76 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem269 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem270 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem273 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem274 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem275 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem35 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents CheckBoxItem85 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem86 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem87 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents LabelItem36 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents CheckBoxItem88 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem89 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem276 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem37 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents CheckBoxItem90 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem91 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem92 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents LabelItem38 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents CheckBoxItem93 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem94 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem277 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem39 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents CheckBoxItem95 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem96 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents LabelItem40 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents CheckBoxItem97 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem98 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem278 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem279 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem271 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem42 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents CheckBoxItem78 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem79 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents LabelItem43 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents CheckBoxItem80 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem81 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents TextBoxItem128 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents LabelItem41 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ComboBoxItem26 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ComboBoxItem27 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ComboBoxItem28 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents LabelItem44 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents CheckBoxItem82 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem83 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem84 As DevComponents.DotNetBar.CheckBoxItem
    ''' <summary>
    ''' CheckBoxX fields are standalone DevComponents check box controls, unlike the CheckBoxItem
    ''' fields, which are hosted in bars or item panels. Both expose a Checked state.
    ''' </summary>
    Friend WithEvents CheckBoxX6 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents Button7 As Button
    Friend WithEvents Button8 As Button
    Friend WithEvents CheckBoxItem99 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxX8 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ComboBoxItem29 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents CheckBoxItem100 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem101 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem102 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem103 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem104 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents Button9 As Button
    Friend WithEvents CheckBoxX10 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents Button10 As Button
    ''' <summary>
    ''' PageSetupDialog throws ArgumentException from ShowDialog unless its Document, PageSettings
    ''' or PrinterSettings has been assigned first. PrintDialog1 and PrintDocument1 are separate
    ''' objects that only share settings once they are linked.
    ''' </summary>
    Friend WithEvents PageSetupDialog1 As PageSetupDialog
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents ButtonItem272 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem280 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonX7 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents TextBoxX20 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents CheckBoxItem105 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents TextBoxItem129 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem130 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents CheckBoxItem106 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem107 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents TextBoxItem131 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem132 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents CheckBoxItem108 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem109 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem110 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem111 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents RadialMenuMirrorCab As DevComponents.DotNetBar.RadialMenuItem
    Friend WithEvents ButtonItem281 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem282 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem283 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem284 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem285 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem133 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem134 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents CheckBoxItem112 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonX8 As DevComponents.DotNetBar.ButtonX
    ''' <summary>
    ''' DataGridView2 is a second, separate grid. Column layouts and data sources of DataGridView1
    ''' and DataGridView2 are independent of each other.
    ''' </summary>
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents CheckBoxItem113 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem286 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxX21 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ComboBoxItem30 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents TextBoxItem135 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem136 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents LabelX19 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX23 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX18 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX22 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents SwitchButtonItem2 As DevComponents.DotNetBar.SwitchButtonItem
    Friend WithEvents CheckBoxItem114 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents LabelX21 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX25 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX20 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX24 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ButtonItem287 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxItem117 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem115 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem116 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem118 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents TextBoxItem137 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem138 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem139 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ComboBoxItem31 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ComboBoxItem32 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ComboBoxItem33 As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ButtonItem288 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem289 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem290 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem140 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TextBoxItem141 As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents CheckBoxItem119 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem120 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem291 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem292 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem293 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem45 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItem46 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ButtonItem294 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem295 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem296 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem297 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem298 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem299 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem300 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem301 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem302 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem303 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem304 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem305 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem306 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem307 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem308 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem309 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem310 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem311 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem312 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem313 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxItem121 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonX9 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonItem314 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem315 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem316 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem317 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem318 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem319 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem320 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem321 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem322 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem323 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem324 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem325 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem326 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem327 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem328 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents ButtonItem329 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxItem122 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem123 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem124 As DevComponents.DotNetBar.CheckBoxItem
    ''' <summary>
    ''' ComboBox3 is a plain Windows Forms ComboBox. ComboBoxEx6 and the seven ComboItem fields
    ''' after it belong to the DevComponents editors instead.
    ''' </summary>
    Friend WithEvents ComboBox3 As ComboBox
    Friend WithEvents ButtonItem330 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ComboBoxEx6 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem51 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem52 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem53 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem54 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem55 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem56 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem57 As DevComponents.Editors.ComboItem

    ''' <summary>
    ''' Class-level Dim fields are Private. These three Doubles start at 0.0 and keep their values
    ''' between calls, so any handler that reads them before another has set them gets 0.0.
    ''' </summary>
    Dim cabLTB As Double
    Dim cabHTB As Double
    Dim cabDTB As Double

    ''' <summary>
    ''' The Backup group is a set of Private Doubles that start at 0.0. Since nothing marks whether
    ''' they have been written, a stored value of exactly 0.0 cannot be told apart from a field that
    ''' was never set.
    ''' </summary>
    Dim cabDepthBackup As Double
    Dim cabWidthBackup As Double
    Dim cabHeightBackup As Double
    Dim cabEndLeftLengthBackup As Double
    Dim cabEndRightLengthBackup As Double

    ''' <summary>
    ''' zDiffBackup and zDiffBottomBackup are Doubles holding a Z value and a bottom Z value, both
    ''' starting at 0.0.
    ''' </summary>
    Dim zDiffBackup As Double
    Dim zDiffBottomBackup As Double

    ''' <summary>
    ''' The four yDiff Doubles are independent fields that start at 0.0. Writing one of them does
    ''' not touch the others.
    ''' </summary>
    Dim yDiffBackup As Double
    Dim yDiffBackBackup As Double
    Dim yDiffTopFrontBackup As Double
    Dim yDiffTopBackBackup As Double

    ''' <summary>
    ''' Six Doubles form a min/max pair per axis: partXMin/Max, partYMin/Max and partZMin/Max. Code
    ''' that restores them should write all six together, or the saved box mixes old and new bounds.
    ''' </summary>
    Dim partXMinBackup As Double
    Dim partXMaxBackup As Double
    Dim partYMinBackup As Double
    Dim partYMaxBackup As Double
    Dim partZMinBackup As Double
    Dim partZMaxBackup As Double
    ''' <summary>
    ''' slWidth/slHeight and srWidth/srHeight are two width/height pairs of Doubles, both starting
    ''' at 0.0.
    ''' </summary>
    Dim slWidthBackup As Double
    Dim slHeightBackup As Double
    Dim srWidthBackup As Double
    Dim srHeightBackup As Double

    ''' <summary>
    ''' Eight angle-distance Doubles: four for the front pair and four for the back pair, each with
    ''' a left and right variant plus DepthLeft and Depthright forms. The differing capitalisation
    ''' of Left, right and Depthright is part of the names and has to be matched exactly when they
    ''' are used.
    ''' </summary>
    Dim cabEndLeftAngleDistDepthBackup As Double
    Dim cabEndRightAngleDistDepthBackup As Double
    Dim cabEndLeftAngleDistDepthLeftBackup As Double
    Dim cabEndrightAngleDistDepthrightBackup As Double
    Dim cabEndLeftBackAngleDistDepthBackup As Double
    Dim cabEndRightBackAngleDistDepthBackup As Double
    Dim cabEndLeftBackAngleDistDepthLeftBackup As Double
    Dim cabEndrightBackAngleDistDepthrightBackup As Double

    ''' <summary>
    ''' entType is a String that is Nothing until assigned. Calling a member such as Length or
    ''' Substring on it before then throws NullReferenceException.
    ''' </summary>
    Dim entType As String
    ''' <summary>
    ''' pdID and entSelectedFix are Long (64-bit) fields. Assigning them to an Integer overflows
    ''' once a value passes 2,147,483,647.
    ''' </summary>
    Dim pdID As Long
    Dim entSelectedFix As Long
    ''' <summary>
    ''' entSelectedPD and lastEntSelectedPD share the type partDetails, so a previous value can be
    ''' kept in lastEntSelectedPD before entSelectedPD is replaced. What that assignment carries
    ''' over depends on how partDetails is declared.
    ''' </summary>
    Dim entSelectedPD As partDetails
    Dim lastEntSelectedPD As partDetails

    ''' <summary>
    ''' A Color field starts as Color.Empty, whose alpha is 0. Drawing with it before a real color
    ''' is stored gives fully transparent output, and Color.Empty does not compare equal to
    ''' Color.Black even though both have RGB 0,0,0.
    ''' </summary>
    Dim entSelectedFixColorOri As Color

    ''' <summary>
    ''' entArrowPartFirst is Long while entArrowPartCount is Integer. An expression such as first +
    ''' count is evaluated as Long, so storing the result in an Integer needs a conversion that can
    ''' overflow.
    ''' </summary>
    Dim entArrowPartFirst As Long
    Dim entArrowPartCount As Integer

    ''' <summary>
    ''' The entCabinet group is Integers that start at 0. entCabinetNewRotate is the only Double in
    ''' the group.
    ''' </summary>
    Dim entCabinetActive As Integer
    Dim entCabinetNew As Integer
    Dim entCabinetNewStart As Integer
    Dim entCabinetNewEnd As Integer
    Dim entCabinetNewRange As Integer
    Dim entCabinetNewRotate As Double
    ''' <summary>
    ''' If a Double is stored in these Integer fields, Visual Basic converts it with
    ''' round-half-to-even. For example, 600.5 becomes 600 and 601.5 becomes 602, so half-millimetre
    ''' values can move either way.
    ''' </summary>
    Dim entCabinetNewWidth As Integer
    Dim entCabinetNewHeight As Integer
    Dim entCabinetNewDepth As Integer

    ''' <summary>
    ''' labelIDEntity, labelIDVertex1 and labelIDVertex2 are Integers that start at 0, which is also
    ''' a valid index value.
    ''' </summary>
    Dim labelIDEntity As Integer
    Dim labelIDVertex1 As Integer
    Dim labelIDVertex2 As Integer

    ''' <summary>
    ''' lastWallID and lastFrontIDEntity are Private Integers. The lastDoor and lid fields after
    ''' them are Public, so code in other classes can read and overwrite them.
    ''' </summary>
    Dim lastWallID As Integer
    Dim lastFrontIDEntity As Integer
    Public lastDoorIDStr As String
    ''' <summary>
    ''' Point3D and Vector3D from devDept.Geometry are classes, so these fields are Nothing until
    ''' assigned. Reading X, Y or Z from one that was never set throws NullReferenceException.
    ''' </summary>
    Public lastDoorAxis As Point3D
    Public lastDoorAngle As Double
    ''' <summary>
    ''' lastDrawerVector is Private, unlike the lid and Revego vectors below it, which are Public.
    ''' </summary>
    Dim lastDrawerVector As Vector3D
    Public lastLidVector As Vector3D
    Public lastLidVector2 As Vector3D
    Public lastRevegoRVector As Vector3D
    Public lastRevegoLVector As Vector3D
    ''' <summary>
    ''' lastDoorAxis2 and lastDoorAngle2 form a second axis/angle pair next to lastDoorAxis and
    ''' lastDoorAngle. The Point3D starts as Nothing and the Double starts at 0.0.
    ''' </summary>
    Public lastDoorAxis2 As Point3D
    Public lastDoorAngle2 As Double

    ''' <summary>
    ''' dragFrom and dragTo are Point3D references that are Nothing until a value is stored. Any
    ''' code that computes with both has to handle the case where only one has been set.
    ''' </summary>
    Dim dragFrom As Point3D
    Dim dragTo As Point3D


    Dim dragAngle As Double

    ''' <summary>
    ''' defaultMat is a Public String that stays Nothing until assigned.
    ''' </summary>
    Public defaultMat As String

    Public DragVal As String

    ''' <summary>
    ''' cabChange and cabActiveLast are Public Integers that start at 0, and cabChangeStr is a
    ''' Public String.
    ''' </summary>
    Public cabChange As Integer
    Public cabChangeStr As String
    Public cabActiveLast As Integer

    Public objRotateY As Double
    Public objRotateZ As Double
    Public objMoveX As Double
    Public objMoveY As Double
    Public objMoveZ As Double

    ''' <summary>
    ''' The texturPath Strings are Public and start as Nothing. Passing one to a path or file API
    ''' before it is set throws ArgumentNullException.
    ''' </summary>
    Public texturPath As String
    Public texturPathWarning As String
    Public texturPathAhorn1 As String
    Public texturPathcreme As String

    Public settingsID As Integer


    ''' <summary>
    ''' stopUndoRedo is a Public Boolean, False at start. Being Public, it can be set from outside
    ''' this form as well.
    ''' </summary>
    Public stopUndoRedo As Boolean

    ''' <summary>
    ''' writeBackupLast is a Boolean and backupTC3D an Integer; both start False or 0.
    ''' </summary>
    Public writeBackupLast As Boolean

    Public justStarting As Boolean

    ''' <summary>
    ''' Point is a structure, so epointDragOver starts at (0,0) and assigning it copies the
    ''' coordinates. Changing the copy never alters the source.
    ''' </summary>
    Dim epointDragOver As Drawing.Point

    ''' <summary>
    ''' mousePos is a Point structure, copied on every assignment. partListStrAktuell is Nothing
    ''' until a string is stored.
    ''' </summary>
    Dim mousePos As Drawing.Point

    'corpora directory export


    'corpora export export Spalten


    Private pconPath As String
    Private pconFilePath As String


    ''' <summary>
    ''' args is an array reference that stays Nothing until assigned. Reading args.Length before
    ''' then throws NullReferenceException.
    ''' </summary>
    Public args() As String


    ''' <summary>
    ''' GetAsyncKeyState is called in user32 through P/Invoke; the empty Shared body is never run.
    ''' It reads a key's live state whichever window has focus: the high bit is set while the key is
    ''' down, so as a Short the result is negative. For example, vKey 16 (Shift) returns -32768
    ''' (&amp;H8000) while Shift is held, so test for a result less than 0 rather than for a
    ''' non-zero value.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetAsyncKeyState")>
    Public Shared Function GetAsyncKeyState(vKey As Integer) As Short
    End Function

End Class
