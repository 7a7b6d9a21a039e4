' Plain designer part of TelteDex2017: creates the form's declared controls, sets what the code reads, lays them out
' simply (controls in a grid inside the container declared before them, items in the item host declared before them).
Partial Class TelteDex2017


    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MetroShell1 = New DevComponents.DotNetBar.Metro.MetroShell()
        Me.MetroTabPanel1 = New DevComponents.DotNetBar.Metro.MetroTabPanel()
        Me.MetroTabPanel2 = New DevComponents.DotNetBar.Metro.MetroTabPanel()
        Me.MetroAppButton1 = New DevComponents.DotNetBar.Metro.MetroAppButton()
        Me.MetroTabItem1 = New DevComponents.DotNetBar.Metro.MetroTabItem()
        Me.MetroTabItem2 = New DevComponents.DotNetBar.Metro.MetroTabItem()
        Me.StyleManager1 = New DevComponents.DotNetBar.StyleManager(Me.components)
        Me.ItemPanel1 = New DevComponents.DotNetBar.ItemPanel()
        Me.LayoutGroup1 = New DevComponents.DotNetBar.Layout.LayoutGroup()
        Me.LayoutControlItem1 = New DevComponents.DotNetBar.Layout.LayoutControlItem()
        Me.DotNetBarManager1 = New DevComponents.DotNetBar.DotNetBarManager()
        Me.DockSite4 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite1 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite2 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite3 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite5 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite6 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite7 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite8 = New DevComponents.DotNetBar.DockSite()
        Me.DockContainerItem1 = New DevComponents.DotNetBar.DockContainerItem()
        Me.DockContainerItem2 = New DevComponents.DotNetBar.DockContainerItem()
        Me.EinMS = New DevComponents.Editors.ComboItem()
        Me.ZweiMS = New DevComponents.Editors.ComboItem()
        Me.DreiMS = New DevComponents.Editors.ComboItem()
        Me.MetroTileItem1 = New DevComponents.DotNetBar.Metro.MetroTileItem()
        Me.TextBoxX8 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Timer1 = New System.Windows.Forms.Timer()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem2 = New DevComponents.DotNetBar.ButtonItem()
        Me.GalleryContainer1 = New DevComponents.DotNetBar.GalleryContainer()
        Me.GalleryContainer2 = New DevComponents.DotNetBar.GalleryContainer()
        Me.GalleryContainer3 = New DevComponents.DotNetBar.GalleryContainer()
        Me.ButtonItem10 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem11 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem12 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem13 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem18 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem19 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem20 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem21 = New DevComponents.DotNetBar.ButtonItem()
        Me.IntegerInput5 = New DevComponents.Editors.IntegerInput()
        Me.MetroTabPanel3 = New DevComponents.DotNetBar.Metro.MetroTabPanel()
        Me.ItemPanel3 = New DevComponents.DotNetBar.ItemPanel()
        Me.ButtonItem4 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem6 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem7 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem8 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem34 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem35 = New DevComponents.DotNetBar.ButtonItem()
        Me.MetroTabItem3 = New DevComponents.DotNetBar.Metro.MetroTabItem()
        Me.ButtonItem24 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem25 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem26 = New DevComponents.DotNetBar.ButtonItem()
        Me.GalleryContainer7 = New DevComponents.DotNetBar.GalleryContainer()
        Me.ButtonItem27 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem28 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem29 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem30 = New DevComponents.DotNetBar.ButtonItem()
        Me.GalleryContainer8 = New DevComponents.DotNetBar.GalleryContainer()
        Me.ButtonItem31 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem32 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem33 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem36 = New DevComponents.DotNetBar.ButtonItem()
        Me.GalleryContainer9 = New DevComponents.DotNetBar.GalleryContainer()
        Me.ButtonItem37 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem38 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem39 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem40 = New DevComponents.DotNetBar.ButtonItem()
        Me.GalleryContainer10 = New DevComponents.DotNetBar.GalleryContainer()
        Me.ButtonItem41 = New DevComponents.DotNetBar.ButtonItem()
        Me.MetroTabPanel4 = New DevComponents.DotNetBar.Metro.MetroTabPanel()
        Me.ItemPanel4 = New DevComponents.DotNetBar.ItemPanel()
        Me.IntegerInput7 = New DevComponents.Editors.IntegerInput()
        Me.IntegerInput6 = New DevComponents.Editors.IntegerInput()
        Me.ButtonItem73 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem95 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem74 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem81 = New DevComponents.DotNetBar.ButtonItem()
        Me.MetroTabItem4 = New DevComponents.DotNetBar.Metro.MetroTabItem()
        Me.ButtonItem5 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem58 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem59 = New DevComponents.DotNetBar.ButtonItem()
        Me.GalleryContainer15 = New DevComponents.DotNetBar.GalleryContainer()
        Me.ButtonItem60 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem61 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem62 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem63 = New DevComponents.DotNetBar.ButtonItem()
        Me.GalleryContainer16 = New DevComponents.DotNetBar.GalleryContainer()
        Me.ButtonItem64 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem69 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem70 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem71 = New DevComponents.DotNetBar.ButtonItem()
        Me.GalleryContainer18 = New DevComponents.DotNetBar.GalleryContainer()
        Me.ButtonItem72 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem77 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem78 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem79 = New DevComponents.DotNetBar.ButtonItem()
        Me.GalleryContainer20 = New DevComponents.DotNetBar.GalleryContainer()
        Me.ButtonItem80 = New DevComponents.DotNetBar.ButtonItem()
        Me.IntegerInput3 = New DevComponents.Editors.IntegerInput()
        Me.ButtonItem66 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxX9 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ButtonItem46 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem43 = New DevComponents.DotNetBar.ButtonItem()
        Me.IntegerInput4 = New DevComponents.Editors.IntegerInput()
        Me.ButtonItem15 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.ButtonNew = New DevComponents.DotNetBar.ButtonItem()
        Me.MetroTabPanel5 = New DevComponents.DotNetBar.Metro.MetroTabPanel()
        Me.MetroTabItem5 = New DevComponents.DotNetBar.Metro.MetroTabItem()
        Me.ButtonImportAPP = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem67 = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxX7 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ButtonItem85 = New DevComponents.DotNetBar.ButtonItem()
        Me.ComboBoxItem1 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.Dowel = New DevComponents.Editors.ComboItem()
        Me.Minifix = New DevComponents.Editors.ComboItem()
        Me.ClamexP14 = New DevComponents.Editors.ComboItem()
        Me.ButtonItem76 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
        Me.ButtonItem83 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem4 = New DevComponents.DotNetBar.TextBoxItem()
        Me.LabelItem3 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItem2 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ComboItem5 = New DevComponents.Editors.ComboItem()
        Me.ComboItem6 = New DevComponents.Editors.ComboItem()
        Me.ComboItem7 = New DevComponents.Editors.ComboItem()
        Me.ComboItem2 = New DevComponents.Editors.ComboItem()
        Me.ComboItem3 = New DevComponents.Editors.ComboItem()
        Me.ComboItem4 = New DevComponents.Editors.ComboItem()
        Me.TextBoxItem5 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem6 = New DevComponents.DotNetBar.TextBoxItem()
        Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItem3 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.LabelItem6 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboItem12 = New DevComponents.Editors.ComboItem()
        Me.ComboItem13 = New DevComponents.Editors.ComboItem()
        Me.TextBoxItem7 = New DevComponents.DotNetBar.TextBoxItem()
        Me.LabelItem5 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItem5 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.LabelItem4 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItem4 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX10 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ButtonItem3 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem9 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem17 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem16 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem14 = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemPanel2 = New DevComponents.DotNetBar.ItemPanel()
        Me.ButtonItem45 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem87 = New DevComponents.DotNetBar.ButtonItem()
        Me.ComboItem14 = New DevComponents.Editors.ComboItem()
        Me.ComboItem15 = New DevComponents.Editors.ComboItem()
        Me.TextBoxItem10 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem88 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem94 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem13 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem14 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem68 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem17 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem18 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem12 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem15 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem16 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem20 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem75 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem92 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem93 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem100 = New DevComponents.DotNetBar.ButtonItem()
        Me.MetroTabPanel6 = New DevComponents.DotNetBar.Metro.MetroTabPanel()
        Me.ItemPanel5 = New DevComponents.DotNetBar.ItemPanel()
        Me.ComboItem16 = New DevComponents.Editors.ComboItem()
        Me.ComboItem17 = New DevComponents.Editors.ComboItem()
        Me.ComboItem18 = New DevComponents.Editors.ComboItem()
        Me.ComboItem19 = New DevComponents.Editors.ComboItem()
        Me.ComboItem20 = New DevComponents.Editors.ComboItem()
        Me.ComboItem21 = New DevComponents.Editors.ComboItem()
        Me.MetroTabItem6 = New DevComponents.DotNetBar.Metro.MetroTabItem()
        Me.ImageList2 = New ImageList()
        Me.ImageList1 = New ImageList()
        Me.ListView1 = New ListView()
        Me.TextBoxX11 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.ButtonItem106 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem49 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem50 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem52 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem53 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem82 = New DevComponents.DotNetBar.ButtonItem()
        Me.ComboItem22 = New DevComponents.Editors.ComboItem()
        Me.ComboItem23 = New DevComponents.Editors.ComboItem()
        Me.ComboItem24 = New DevComponents.Editors.ComboItem()
        Me.ComboItem25 = New DevComponents.Editors.ComboItem()
        Me.ComboItem26 = New DevComponents.Editors.ComboItem()
        Me.ComboItem27 = New DevComponents.Editors.ComboItem()
        Me.ComboItem28 = New DevComponents.Editors.ComboItem()
        Me.ComboItem29 = New DevComponents.Editors.ComboItem()
        Me.ComboItem30 = New DevComponents.Editors.ComboItem()
        Me.ComboItem31 = New DevComponents.Editors.ComboItem()
        Me.ComboItem32 = New DevComponents.Editors.ComboItem()
        Me.ExpandableSplitter1 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.Panel1 = New Panel()
        Me.TreeView1 = New TreeView()
        Me.ExpandableSplitter2 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.Panel3 = New Panel()
        Me.Panel2 = New Panel()
        Me.RadialMenuArea = New DevComponents.DotNetBar.RadialMenu()
        Me.RadialMenuAreaWidth = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuAreaHeight = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuAreaDepth = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuAreaClear = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuPartsOffset = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuInteriorOffset = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuAreaDetails = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuHelpArea = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuCornerDetails = New DevComponents.DotNetBar.RadialMenu()
        Me.RadialMenuHorizontal = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuVertical = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuMitre = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuRemoveVertical = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuRemoveHorizontal = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuOverlapTopLeftRight = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuCornerDetails1 = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuHelpCornerconstruction = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuEndOfCabinet = New DevComponents.DotNetBar.RadialMenu()
        Me.RadialMenuStraight = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuDiagonal = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuDiagonalOpen = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuRound = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuRoundOpen = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuLShape = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuCornerDiagonal = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuEndDetails = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuHelpCorner = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuCabParameters = New DevComponents.DotNetBar.RadialMenu()
        Me.RadialMenuCabHeight = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuCabWidth = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuCabDepth = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuExport = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuWall = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuCabDelete = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuCabDetails = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuHelpCabinet = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuFront = New DevComponents.DotNetBar.RadialMenu()
        Me.RadialMenuFrontOverlapTop = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuFrontOverlapLeft = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuFrontOverlapBottom = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuFrontOverlapRight = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuFrontHandle = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuFrontHeight = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuFrontDetails = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuHelpFront = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuBack = New DevComponents.DotNetBar.RadialMenu()
        Me.RadialMenuNoBack = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuGroove = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuRebate = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuFlat = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuConnector = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuGrooveMSFlat = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuBackDetails = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuHelpBack = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuView = New DevComponents.DotNetBar.RadialMenu()
        Me.RadialMenuViewWireframe = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuViewRendered = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuViewFront = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuViewIntelliTouch = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuHelpView = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuItem12 = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuItem13 = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuItem6 = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuCabParts = New DevComponents.DotNetBar.RadialMenu()
        Me.RadialMenuSingleMSBelow = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuSingleMSPassing = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuBottomMSOntop = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuBottomMSPassing = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuBottomThroughPlinth = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuVerticalDetails = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuHelpDividers = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuDoubleMS = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuSingleMS = New DevComponents.DotNetBar.RadialMenuItem()
        Me.DataGridView1 = New DataGridView()
        Me.RadialMenuView3D = New DevComponents.DotNetBar.RadialMenuItem()
        Me.CheckBoxX9 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem101 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem119 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem117 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem118 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem120 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem25 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem115 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem26 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem47 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem116 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem48 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem121 = New DevComponents.DotNetBar.ButtonItem()
        Me.RadialMenuRoom = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuItem1 = New DevComponents.DotNetBar.RadialMenuItem()
        Me.ItemPanel6 = New DevComponents.DotNetBar.ItemPanel()
        Me.ButtonItem65 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem84 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem8 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItem8 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ButtonItem51 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem1 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem3 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem2 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem107 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem108 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem109 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem110 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem111 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem9 = New DevComponents.DotNetBar.TextBoxItem()
        Me.LabelItem9 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItem9 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ButtonItem113 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem54 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem55 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem56 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem57 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem21 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem23 = New DevComponents.DotNetBar.TextBoxItem()
        Me.LabelItem11 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItem11 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ButtonItem114 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem86 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem89 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem90 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem91 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem22 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem24 = New DevComponents.DotNetBar.TextBoxItem()
        Me.LabelItem10 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItem10 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ButtonItem112 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem102 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem104 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem105 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem122 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem123 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem124 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem7 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItem7 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ComboItem1 = New DevComponents.Editors.ComboItem()
        Me.ComboItem33 = New DevComponents.Editors.ComboItem()
        Me.ComboItem34 = New DevComponents.Editors.ComboItem()
        Me.ButtonItem128 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem12 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboItem35 = New DevComponents.Editors.ComboItem()
        Me.ComboItem36 = New DevComponents.Editors.ComboItem()
        Me.ButtonItem127 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem131 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem132 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem133 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem129 = New DevComponents.DotNetBar.ButtonItem()
        Me.ComboBoxItem12 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ButtonItem130 = New DevComponents.DotNetBar.ButtonItem()
        Me.ComboItem39 = New DevComponents.Editors.ComboItem()
        Me.ComboItem40 = New DevComponents.Editors.ComboItem()
        Me.ButtonItem135 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem11 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem19 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem27 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem28 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem29 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem30 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem31 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem32 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem138 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem141 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem144 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem150 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem125 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem126 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem151 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem152 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem153 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem154 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem96 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem97 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem155 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem156 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem157 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem99 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem158 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem159 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem160 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem161 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem162 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem163 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem164 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem165 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem166 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem167 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem168 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem169 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem170 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem171 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem172 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem173 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem33 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem34 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem35 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem36 = New DevComponents.DotNetBar.TextBoxItem()
        Me.RadialMenuRailTop = New DevComponents.DotNetBar.RadialMenuItem()
        Me.ComboBox1 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.Slider1 = New DevComponents.DotNetBar.Controls.Slider()
        Me.CheckBoxItem1 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem174 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem13 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItem13 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ComboItem41 = New DevComponents.Editors.ComboItem()
        Me.ComboItem42 = New DevComponents.Editors.ComboItem()
        Me.ButtonItem175 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem98 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem176 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem177 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem178 = New DevComponents.DotNetBar.ButtonItem()
        Me.PrintDocument1 = New Printing.PrintDocument()
        Me.RadialMenuAddVertical = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuRemoveV = New DevComponents.DotNetBar.RadialMenuItem()
        Me.ButtonItem103 = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxItem4 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem5 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem6 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem7 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem8 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem9 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.TextBoxItem37 = New DevComponents.DotNetBar.TextBoxItem()
        Me.CheckBoxItem2 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem3 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.TextBoxItem38 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem134 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem136 = New DevComponents.DotNetBar.ButtonItem()
        Me.RadialMenuCabMoveXY = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuAngle = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuDistLeft = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuDistBack = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuDistBottom = New DevComponents.DotNetBar.RadialMenuItem()
        Me.MetroTabPanel7 = New DevComponents.DotNetBar.Metro.MetroTabPanel()
        Me.MetroTabItem7 = New DevComponents.DotNetBar.Metro.MetroTabItem()
        Me.ItemPanel7 = New DevComponents.DotNetBar.ItemPanel()
        Me.ButtonItem137 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem39 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem40 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem41 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem143 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem181 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem44 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem48 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem43 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem45 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem188 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem191 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem192 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem197 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem139 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem140 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem42 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem46 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem47 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem142 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem49 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem50 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem51 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem52 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem53 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem54 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem55 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer()
        Me.CheckBoxItem10 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem11 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem12 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem13 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem14 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.RadialMenuRoomElements = New DevComponents.DotNetBar.RadialMenu()
        Me.RadialMenuRoomElementDistLeft = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuRoomElementDistBottom = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuRoomElementsWidth = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuRoomElementHeight = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuRoomElementDelete = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuRoomElementHelp = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuRoomElementDepth = New DevComponents.DotNetBar.RadialMenuItem()
        Me.CheckBoxItem15 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer()
        Me.CheckBoxItem16 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.LabelItem14 = New DevComponents.DotNetBar.LabelItem()
        Me.TextBoxItem56 = New DevComponents.DotNetBar.TextBoxItem()
        Me.LabelItem15 = New DevComponents.DotNetBar.LabelItem()
        Me.TextBoxItem57 = New DevComponents.DotNetBar.TextBoxItem()
        Me.RadialMenuFrontDelete = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuAreaCopy = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuAreaPaste = New DevComponents.DotNetBar.RadialMenuItem()
        Me.CheckBoxItem17 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem179 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem180 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem182 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem58 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem59 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem60 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem61 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem184 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem62 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem63 = New DevComponents.DotNetBar.TextBoxItem()
        Me.CheckBoxItem18 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem185 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem16 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItem14 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ButtonItem186 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem187 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem183 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem189 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem190 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem64 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem65 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem66 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem67 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem193 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem68 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem69 = New DevComponents.DotNetBar.TextBoxItem()
        Me.CheckBoxItem19 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem194 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem17 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItem15 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ButtonItem195 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem196 = New DevComponents.DotNetBar.ButtonItem()
        Me.RadialMenuOverlapTop = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuOverlapTopBack = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuOverlapSide = New DevComponents.DotNetBar.RadialMenuItem()
        Me.CheckBoxItem20 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem21 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem22 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem23 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem24 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem25 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem198 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem199 = New DevComponents.DotNetBar.ButtonItem()
        Me.ComboBoxItem16 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.TextBoxItem70 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem71 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem200 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem202 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem204 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem203 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem18 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItem6 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ButtonItem201 = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxItem26 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem27 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.TextBoxItem73 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem72 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem74 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem205 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem206 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem207 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem208 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem209 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem210 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonX1 = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonItem211 = New DevComponents.DotNetBar.ButtonItem()
        Me.MetroTabPanel8 = New DevComponents.DotNetBar.Metro.MetroTabPanel()
        Me.ItemPanel8 = New DevComponents.DotNetBar.ItemPanel()
        Me.ButtonItem212 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem213 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem218 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem215 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem216 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem217 = New DevComponents.DotNetBar.ButtonItem()
        Me.MetroTabItem8 = New DevComponents.DotNetBar.Metro.MetroTabItem()
        Me.ButtonItem214 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem220 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem219 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem221 = New DevComponents.DotNetBar.ButtonItem()
        Me.ComboBox2 = New ComboBox()
        Me.Button1 = New Button()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.Button2 = New Button()
        Me.ButtonItem222 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem75 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem223 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem224 = New DevComponents.DotNetBar.ButtonItem()
        Me.ListBox1 = New ListBox()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX1 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ButtonItem225 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem226 = New DevComponents.DotNetBar.ButtonItem()
        Me.Button3 = New Button()
        Me.Button4 = New Button()
        Me.ButtonItem227 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem228 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem229 = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxItem28 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem230 = New DevComponents.DotNetBar.ButtonItem()
        Me.Button5 = New Button()
        Me.Button6 = New Button()
        Me.CheckBoxItem29 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem231 = New DevComponents.DotNetBar.ButtonItem()
        Me.ComboBoxItem17 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.TextBoxItem76 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem232 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem233 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem234 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem235 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem236 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem237 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem77 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem78 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem79 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem80 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem238 = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxItem30 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem35 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem36 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem31 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem32 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem33 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem34 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.TextBoxItem81 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem82 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem83 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem84 = New DevComponents.DotNetBar.TextBoxItem()
        Me.CheckBoxItem37 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.RadialMenuDeleteWithMS = New DevComponents.DotNetBar.RadialMenuItem()
        Me.TextBoxItem85 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem86 = New DevComponents.DotNetBar.TextBoxItem()
        Me.CheckBoxItem38 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem39 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem239 = New DevComponents.DotNetBar.ButtonItem()
        Me.ComboBoxEx1 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ButtonItem240 = New DevComponents.DotNetBar.ButtonItem()
        Me.ComboBoxItem18 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ComboItem8 = New DevComponents.Editors.ComboItem()
        Me.ComboItem9 = New DevComponents.Editors.ComboItem()
        Me.ComboItem10 = New DevComponents.Editors.ComboItem()
        Me.ButtonItem242 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem19 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItem19 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ButtonItem241 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem20 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItem20 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ButtonItem243 = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxItem40 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem41 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem42 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem147 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem145 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem146 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem148 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem149 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem244 = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxItem43 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem245 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem87 = New DevComponents.DotNetBar.TextBoxItem()
        Me.CheckBoxX1 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxItem44 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.TextBoxItem88 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem89 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem90 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem91 = New DevComponents.DotNetBar.TextBoxItem()
        Me.CheckBoxItem45 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.TextBoxItem92 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem93 = New DevComponents.DotNetBar.TextBoxItem()
        Me.CheckBoxItem46 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem246 = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxX2 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ButtonItem22 = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxItem47 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem23 = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxX3 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.ButtonX2 = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonX3 = New DevComponents.DotNetBar.ButtonX()
        Me.CheckBoxItem48 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.TextBoxX5 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX4 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX3 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX2 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelItem21 = New DevComponents.DotNetBar.LabelItem()
        Me.TextBoxItem8 = New DevComponents.DotNetBar.TextBoxItem()
        Me.LabelItem22 = New DevComponents.DotNetBar.LabelItem()
        Me.LabelItem23 = New DevComponents.DotNetBar.LabelItem()
        Me.CheckBoxItem49 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem42 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem44 = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxItem50 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.TextBoxItem94 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem95 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem247 = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxItem51 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.TextBoxItem96 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem97 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem98 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ComboBoxEx2 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem11 = New DevComponents.Editors.ComboItem()
        Me.ComboItem37 = New DevComponents.Editors.ComboItem()
        Me.ComboItem38 = New DevComponents.Editors.ComboItem()
        Me.ComboItem43 = New DevComponents.Editors.ComboItem()
        Me.ComboItem44 = New DevComponents.Editors.ComboItem()
        Me.ComboItem45 = New DevComponents.Editors.ComboItem()
        Me.ComboItem46 = New DevComponents.Editors.ComboItem()
        Me.TextBoxItem99 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem100 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem101 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem102 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem248 = New DevComponents.DotNetBar.ButtonItem()
        Me.ComboBoxEx3 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.CheckBoxItem52 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX6 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxItem103 = New DevComponents.DotNetBar.TextBoxItem()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX7 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxItem104 = New DevComponents.DotNetBar.TextBoxItem()
        Me.CheckBoxItem53 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.TextBoxItem105 = New DevComponents.DotNetBar.TextBoxItem()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX13 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX12 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.CheckBoxItem54 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem55 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem249 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem250 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem24 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItem21 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ButtonItem251 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem25 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItem22 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ButtonItem252 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem106 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem107 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem108 = New DevComponents.DotNetBar.TextBoxItem()
        Me.Model1 = New devDept.Eyeshot.Model()
        Me.ButtonX5 = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonX4 = New DevComponents.DotNetBar.ButtonX()
        Me.RadialMenuAddCab = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuAddCopyCab = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuAddCabBack = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuAddCabCopyBack = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuCabAddFront = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuCabAddCopyFront = New DevComponents.DotNetBar.RadialMenuItem()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.RadialMenuCabReplace = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuAddBibCab = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuAddCabBibBack = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuCabBibFront = New DevComponents.DotNetBar.RadialMenuItem()
        Me.RadialMenuAreaBib = New DevComponents.DotNetBar.RadialMenuItem()
        Me.ListView2 = New ListView()
        Me.ButtonX6 = New DevComponents.DotNetBar.ButtonX()
        Me.TextBoxX16 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX15 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX14 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX15 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX17 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX17 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX18 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX19 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.CheckBoxItem57 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem58 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem59 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem56 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem259 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem260 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem253 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem254 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem255 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem256 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem257 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem258 = New DevComponents.DotNetBar.ButtonItem()
        Me.ProgressBarX1 = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.CheckBoxItem60 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem261 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem109 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem110 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem111 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem112 = New DevComponents.DotNetBar.TextBoxItem()
        Me.CheckBoxX4 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxItem61 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.LabelItem26 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItem23 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ButtonItem262 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem113 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem122 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem123 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem124 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem125 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem114 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem115 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem116 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem117 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem118 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem119 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem120 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem121 = New DevComponents.DotNetBar.TextBoxItem()
        Me.LabelItem27 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItem24 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.LabelItem28 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItem25 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.CheckBoxItem62 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem63 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ComboBoxEx4 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem47 = New DevComponents.Editors.ComboItem()
        Me.ComboItem48 = New DevComponents.Editors.ComboItem()
        Me.ComboItem49 = New DevComponents.Editors.ComboItem()
        Me.ComboItem50 = New DevComponents.Editors.ComboItem()
        Me.CheckBoxX5 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TextBoxItem126 = New DevComponents.DotNetBar.TextBoxItem()
        Me.SwitchButtonItem1 = New DevComponents.DotNetBar.SwitchButtonItem()
        Me.ButtonItem264 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem263 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem265 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem266 = New DevComponents.DotNetBar.ButtonItem()
        Me.ComboBoxEx5 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ButtonItem267 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem127 = New DevComponents.DotNetBar.TextBoxItem()
        Me.LabelItem29 = New DevComponents.DotNetBar.LabelItem()
        Me.CheckBoxItem64 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem65 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.LabelItem30 = New DevComponents.DotNetBar.LabelItem()
        Me.CheckBoxItem66 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem67 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.LabelItem31 = New DevComponents.DotNetBar.LabelItem()
        Me.CheckBoxItem68 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem69 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.LabelItem32 = New DevComponents.DotNetBar.LabelItem()
        Me.CheckBoxItem70 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem71 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem268 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem33 = New DevComponents.DotNetBar.LabelItem()
        Me.CheckBoxItem72 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem73 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.LabelItem34 = New DevComponents.DotNetBar.LabelItem()
        Me.CheckBoxItem74 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem75 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem77 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem76 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem269 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem270 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem273 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem274 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem275 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem35 = New DevComponents.DotNetBar.LabelItem()
        Me.CheckBoxItem85 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem86 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem87 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.LabelItem36 = New DevComponents.DotNetBar.LabelItem()
        Me.CheckBoxItem88 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem89 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem276 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem37 = New DevComponents.DotNetBar.LabelItem()
        Me.CheckBoxItem90 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem91 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem92 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.LabelItem38 = New DevComponents.DotNetBar.LabelItem()
        Me.CheckBoxItem93 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem94 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem277 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem39 = New DevComponents.DotNetBar.LabelItem()
        Me.CheckBoxItem95 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem96 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.LabelItem40 = New DevComponents.DotNetBar.LabelItem()
        Me.CheckBoxItem97 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem98 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem278 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem279 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem271 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem42 = New DevComponents.DotNetBar.LabelItem()
        Me.CheckBoxItem78 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem79 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.LabelItem43 = New DevComponents.DotNetBar.LabelItem()
        Me.CheckBoxItem80 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem81 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.TextBoxItem128 = New DevComponents.DotNetBar.TextBoxItem()
        Me.LabelItem41 = New DevComponents.DotNetBar.LabelItem()
        Me.ComboBoxItem26 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ComboBoxItem27 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ComboBoxItem28 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.LabelItem44 = New DevComponents.DotNetBar.LabelItem()
        Me.CheckBoxItem82 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem83 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem84 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxX6 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.Button7 = New Button()
        Me.Button8 = New Button()
        Me.CheckBoxItem99 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxX8 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ComboBoxItem29 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.CheckBoxItem100 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem101 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem102 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem103 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem104 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.Button9 = New Button()
        Me.CheckBoxX10 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.Button10 = New Button()
        Me.PageSetupDialog1 = New PageSetupDialog()
        Me.PrintDialog1 = New PrintDialog()
        Me.ButtonItem272 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem280 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonX7 = New DevComponents.DotNetBar.ButtonX()
        Me.TextBoxX20 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.CheckBoxItem105 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.TextBoxItem129 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem130 = New DevComponents.DotNetBar.TextBoxItem()
        Me.CheckBoxItem106 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem107 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.TextBoxItem131 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem132 = New DevComponents.DotNetBar.TextBoxItem()
        Me.CheckBoxItem108 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem109 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem110 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem111 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.RadialMenuMirrorCab = New DevComponents.DotNetBar.RadialMenuItem()
        Me.ButtonItem281 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem282 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem283 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem284 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem285 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem133 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem134 = New DevComponents.DotNetBar.TextBoxItem()
        Me.CheckBoxItem112 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonX8 = New DevComponents.DotNetBar.ButtonX()
        Me.DataGridView2 = New DataGridView()
        Me.CheckBoxItem113 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem286 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxX21 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ComboBoxItem30 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.TextBoxItem135 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem136 = New DevComponents.DotNetBar.TextBoxItem()
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX23 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX18 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX22 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.SwitchButtonItem2 = New DevComponents.DotNetBar.SwitchButtonItem()
        Me.CheckBoxItem114 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.LabelX21 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX25 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX20 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX24 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ButtonItem287 = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxItem117 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem115 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem116 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem118 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.TextBoxItem137 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem138 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem139 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ComboBoxItem31 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ComboBoxItem32 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ComboBoxItem33 = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ButtonItem288 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem289 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem290 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem140 = New DevComponents.DotNetBar.TextBoxItem()
        Me.TextBoxItem141 = New DevComponents.DotNetBar.TextBoxItem()
        Me.CheckBoxItem119 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem120 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem291 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem292 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem293 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem45 = New DevComponents.DotNetBar.LabelItem()
        Me.LabelItem46 = New DevComponents.DotNetBar.LabelItem()
        Me.ButtonItem294 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem295 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem296 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem297 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem298 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem299 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem300 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem301 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem302 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem303 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem304 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem305 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem306 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem307 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem308 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem309 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem310 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem311 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem312 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem313 = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxItem121 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonX9 = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonItem314 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem315 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem316 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem317 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem318 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem319 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem320 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem321 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem322 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem323 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem324 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem325 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem326 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem327 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem328 = New DevComponents.DotNetBar.ButtonItem()
        Me.Label1 = New Label()
        Me.Label2 = New Label()
        Me.ButtonItem329 = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxItem122 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem123 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem124 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ComboBox3 = New ComboBox()
        Me.ButtonItem330 = New DevComponents.DotNetBar.ButtonItem()
        Me.ComboBoxEx6 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem51 = New DevComponents.Editors.ComboItem()
        Me.ComboItem52 = New DevComponents.Editors.ComboItem()
        Me.ComboItem53 = New DevComponents.Editors.ComboItem()
        Me.ComboItem54 = New DevComponents.Editors.ComboItem()
        Me.ComboItem55 = New DevComponents.Editors.ComboItem()
        Me.ComboItem56 = New DevComponents.Editors.ComboItem()
        Me.ComboItem57 = New DevComponents.Editors.ComboItem()
        Me.SuspendLayout()
        Me.MetroShell1.Name = "MetroShell1"
        Me.MetroShell1.Dock = System.Windows.Forms.DockStyle.Top
        Me.MetroShell1.Height = 170
        Me.Controls.Add(Me.MetroShell1)
        Me.MetroTabPanel1.Name = "MetroTabPanel1"
        Me.MetroShell1.Controls.Add(Me.MetroTabPanel1)
        Me.MetroTabPanel2.Name = "MetroTabPanel2"
        Me.MetroShell1.Controls.Add(Me.MetroTabPanel2)
        Me.MetroAppButton1.Text = "DATEI"
        Me.MetroAppButton1.Name = "MetroAppButton1"
        Me.MetroShell1.Items.Add(Me.MetroAppButton1)
        Me.MetroTabItem1.Text = "SCHRANK"
        Me.MetroShell1.Items.Add(Me.MetroTabItem1)
        Me.MetroTabItem1.Panel = Me.MetroTabPanel1
        Me.MetroTabItem2.Text = "FRONT"
        Me.MetroShell1.Items.Add(Me.MetroTabItem2)
        Me.MetroTabItem2.Panel = Me.MetroTabPanel2
        Me.ItemPanel1.Name = "ItemPanel1"
        Me.ItemPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ItemPanel1.Height = 120
        Me.MetroTabPanel2.Controls.Add(Me.ItemPanel1)
        Me.DockSite4.Name = "DockSite4"
        Me.DockSite4.Location = New System.Drawing.Point(10, 210)
        Me.DockSite4.Size = New System.Drawing.Size(300, 200)
        Me.Controls.Add(Me.DockSite4)
        Me.DockSite1.Name = "DockSite1"
        Me.DockSite1.Location = New System.Drawing.Point(160, 210)
        Me.DockSite1.Size = New System.Drawing.Size(300, 200)
        Me.Controls.Add(Me.DockSite1)
        Me.DockSite2.Name = "DockSite2"
        Me.DockSite2.Location = New System.Drawing.Point(310, 210)
        Me.DockSite2.Size = New System.Drawing.Size(300, 200)
        Me.Controls.Add(Me.DockSite2)
        Me.DockSite3.Name = "DockSite3"
        Me.DockSite3.Location = New System.Drawing.Point(460, 210)
        Me.DockSite3.Size = New System.Drawing.Size(300, 200)
        Me.Controls.Add(Me.DockSite3)
        Me.DockSite5.Name = "DockSite5"
        Me.DockSite5.Location = New System.Drawing.Point(610, 210)
        Me.DockSite5.Size = New System.Drawing.Size(300, 200)
        Me.Controls.Add(Me.DockSite5)
        Me.DockSite6.Name = "DockSite6"
        Me.DockSite6.Location = New System.Drawing.Point(10, 240)
        Me.DockSite6.Size = New System.Drawing.Size(300, 200)
        Me.Controls.Add(Me.DockSite6)
        Me.DockSite7.Name = "DockSite7"
        Me.DockSite7.Location = New System.Drawing.Point(160, 240)
        Me.DockSite7.Size = New System.Drawing.Size(300, 200)
        Me.Controls.Add(Me.DockSite7)
        Me.DockSite8.Name = "DockSite8"
        Me.DockSite8.Location = New System.Drawing.Point(310, 240)
        Me.DockSite8.Size = New System.Drawing.Size(300, 200)
        Me.Controls.Add(Me.DockSite8)
        Me.DockContainerItem1.Name = "DockContainerItem1"
        Me.ItemPanel1.Items.Add(Me.DockContainerItem1)
        Me.DockContainerItem2.Name = "DockContainerItem2"
        Me.ItemPanel1.Items.Add(Me.DockContainerItem2)
        Me.EinMS.Text = "EinMS"
        Me.ZweiMS.Text = "ZweiMS"
        Me.DreiMS.Text = "DreiMS"
        Me.MetroTileItem1.Text = "ohne Funktion"
        Me.MetroTileItem1.Name = "MetroTileItem1"
        Me.ItemPanel1.Items.Add(Me.MetroTileItem1)
        Me.TextBoxX8.Name = "TextBoxX8"
        Me.TextBoxX8.Location = New System.Drawing.Point(10, 10)
        Me.TextBoxX8.Size = New System.Drawing.Size(140, 24)
        Me.TextBoxX8.Visible = False
        Me.DockSite8.Controls.Add(Me.TextBoxX8)
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemPanel1.Items.Add(Me.ItemContainer1)
        Me.ButtonItem2.Text = "linke Tür"
        Me.ButtonItem2.Name = "ButtonItem2"
        Me.ItemPanel1.Items.Add(Me.ButtonItem2)
        Me.GalleryContainer1.Name = "GalleryContainer1"
        Me.ItemPanel1.Items.Add(Me.GalleryContainer1)
        Me.GalleryContainer2.Name = "GalleryContainer2"
        Me.ItemPanel1.Items.Add(Me.GalleryContainer2)
        Me.GalleryContainer3.Name = "GalleryContainer3"
        Me.ItemPanel1.Items.Add(Me.GalleryContainer3)
        Me.ButtonItem10.Text = "ohne Funktion"
        Me.ButtonItem10.Name = "ButtonItem10"
        Me.ItemPanel1.Items.Add(Me.ButtonItem10)
        Me.ButtonItem11.Text = "ohne Funktion"
        Me.ButtonItem11.Name = "ButtonItem11"
        Me.ItemPanel1.Items.Add(Me.ButtonItem11)
        Me.ButtonItem12.Text = "ohne Funktion"
        Me.ButtonItem12.Name = "ButtonItem12"
        Me.ItemPanel1.Items.Add(Me.ButtonItem12)
        Me.ButtonItem13.Text = "ohne Funktion"
        Me.ButtonItem13.Name = "ButtonItem13"
        Me.ItemPanel1.Items.Add(Me.ButtonItem13)
        Me.ButtonItem18.Text = "ohne Funktion"
        Me.ButtonItem18.Name = "ButtonItem18"
        Me.ItemPanel1.Items.Add(Me.ButtonItem18)
        Me.ButtonItem19.Text = "ohne Funktion"
        Me.ButtonItem19.Name = "ButtonItem19"
        Me.ItemPanel1.Items.Add(Me.ButtonItem19)
        Me.ButtonItem20.Text = "Griff"
        Me.ButtonItem20.Name = "ButtonItem20"
        Me.ItemPanel1.Items.Add(Me.ButtonItem20)
        Me.ButtonItem21.Text = "ohne Funktion"
        Me.ButtonItem21.Name = "ButtonItem21"
        Me.ItemPanel1.Items.Add(Me.ButtonItem21)
        Me.IntegerInput5.Name = "IntegerInput5"
        Me.IntegerInput5.Location = New System.Drawing.Point(160, 10)
        Me.IntegerInput5.Size = New System.Drawing.Size(140, 24)
        Me.DockSite8.Controls.Add(Me.IntegerInput5)
        Me.MetroTabPanel3.Name = "MetroTabPanel3"
        Me.MetroShell1.Controls.Add(Me.MetroTabPanel3)
        Me.ItemPanel3.Name = "ItemPanel3"
        Me.ItemPanel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.ItemPanel3.Height = 120
        Me.MetroTabPanel3.Controls.Add(Me.ItemPanel3)
        Me.ButtonItem4.Text = "Fachboden"
        Me.ButtonItem4.Name = "ButtonItem4"
        Me.ItemPanel3.Items.Add(Me.ButtonItem4)
        Me.ButtonItem6.Text = "Lochreihe"
        Me.ButtonItem6.Name = "ButtonItem6"
        Me.ItemPanel3.Items.Add(Me.ButtonItem6)
        Me.ButtonItem7.Text = "Lochreihe durchgehend"
        Me.ButtonItem7.Name = "ButtonItem7"
        Me.ItemPanel3.Items.Add(Me.ButtonItem7)
        Me.ButtonItem8.Text = "Innenauszug"
        Me.ButtonItem8.Name = "ButtonItem8"
        Me.ItemPanel3.Items.Add(Me.ButtonItem8)
        Me.ButtonItem34.Text = "linke Tür"
        Me.ButtonItem34.Name = "ButtonItem34"
        Me.ItemPanel3.Items.Add(Me.ButtonItem34)
        Me.ButtonItem35.Text = "rechte Tür"
        Me.ButtonItem35.Name = "ButtonItem35"
        Me.ItemPanel3.Items.Add(Me.ButtonItem35)
        Me.MetroTabItem3.Text = "INNEN"
        Me.MetroShell1.Items.Add(Me.MetroTabItem3)
        Me.MetroTabItem3.Panel = Me.MetroTabPanel3
        Me.ButtonItem24.Text = "ohne Funktion"
        Me.ButtonItem24.Name = "ButtonItem24"
        Me.ItemPanel3.Items.Add(Me.ButtonItem24)
        Me.ButtonItem25.Text = "ohne Funktion"
        Me.ButtonItem25.Name = "ButtonItem25"
        Me.ItemPanel3.Items.Add(Me.ButtonItem25)
        Me.ButtonItem26.Text = "ohne Funktion"
        Me.ButtonItem26.Name = "ButtonItem26"
        Me.ItemPanel3.Items.Add(Me.ButtonItem26)
        Me.GalleryContainer7.Name = "GalleryContainer7"
        Me.ItemPanel3.Items.Add(Me.GalleryContainer7)
        Me.ButtonItem27.Text = "ohne Funktion"
        Me.ButtonItem27.Name = "ButtonItem27"
        Me.ItemPanel3.Items.Add(Me.ButtonItem27)
        Me.ButtonItem28.Text = "ohne Funktion"
        Me.ButtonItem28.Name = "ButtonItem28"
        Me.ItemPanel3.Items.Add(Me.ButtonItem28)
        Me.ButtonItem29.Text = "ohne Funktion"
        Me.ButtonItem29.Name = "ButtonItem29"
        Me.ItemPanel3.Items.Add(Me.ButtonItem29)
        Me.ButtonItem30.Text = "ohne Funktion"
        Me.ButtonItem30.Name = "ButtonItem30"
        Me.ItemPanel3.Items.Add(Me.ButtonItem30)
        Me.GalleryContainer8.Name = "GalleryContainer8"
        Me.ItemPanel3.Items.Add(Me.GalleryContainer8)
        Me.ButtonItem31.Text = "ohne Funktion"
        Me.ButtonItem31.Name = "ButtonItem31"
        Me.ItemPanel3.Items.Add(Me.ButtonItem31)
        Me.ButtonItem32.Text = "ohne Funktion"
        Me.ButtonItem32.Name = "ButtonItem32"
        Me.ItemPanel3.Items.Add(Me.ButtonItem32)
        Me.ButtonItem33.Text = "ohne Funktion"
        Me.ButtonItem33.Name = "ButtonItem33"
        Me.ItemPanel3.Items.Add(Me.ButtonItem33)
        Me.ButtonItem36.Text = "ohne Funktion"
        Me.ButtonItem36.Name = "ButtonItem36"
        Me.ItemPanel3.Items.Add(Me.ButtonItem36)
        Me.GalleryContainer9.Name = "GalleryContainer9"
        Me.ItemPanel3.Items.Add(Me.GalleryContainer9)
        Me.ButtonItem37.Text = "ohne Funktion"
        Me.ButtonItem37.Name = "ButtonItem37"
        Me.ItemPanel3.Items.Add(Me.ButtonItem37)
        Me.ButtonItem38.Text = "ohne Funktion"
        Me.ButtonItem38.Name = "ButtonItem38"
        Me.ItemPanel3.Items.Add(Me.ButtonItem38)
        Me.ButtonItem39.Text = "ohne Funktion"
        Me.ButtonItem39.Name = "ButtonItem39"
        Me.ItemPanel3.Items.Add(Me.ButtonItem39)
        Me.ButtonItem40.Text = "ohne Funktion"
        Me.ButtonItem40.Name = "ButtonItem40"
        Me.ItemPanel3.Items.Add(Me.ButtonItem40)
        Me.GalleryContainer10.Name = "GalleryContainer10"
        Me.ItemPanel3.Items.Add(Me.GalleryContainer10)
        Me.ButtonItem41.Text = "ohne Funktion"
        Me.ButtonItem41.Name = "ButtonItem41"
        Me.ItemPanel3.Items.Add(Me.ButtonItem41)
        Me.MetroTabPanel4.Name = "MetroTabPanel4"
        Me.MetroShell1.Controls.Add(Me.MetroTabPanel4)
        Me.ItemPanel4.Name = "ItemPanel4"
        Me.ItemPanel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.ItemPanel4.Height = 120
        Me.MetroTabPanel4.Controls.Add(Me.ItemPanel4)
        Me.IntegerInput7.Name = "IntegerInput7"
        Me.IntegerInput7.Location = New System.Drawing.Point(10, 10)
        Me.IntegerInput7.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel4.Controls.Add(Me.IntegerInput7)
        Me.IntegerInput6.Name = "IntegerInput6"
        Me.IntegerInput6.Location = New System.Drawing.Point(160, 10)
        Me.IntegerInput6.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel4.Controls.Add(Me.IntegerInput6)
        Me.ButtonItem73.Text = "Mittelseite"
        Me.ButtonItem73.Name = "ButtonItem73"
        Me.ItemPanel4.Items.Add(Me.ButtonItem73)
        Me.ButtonItem95.Text = "Einfach"
        Me.ButtonItem95.Name = "ButtonItem95"
        Me.ItemPanel4.Items.Add(Me.ButtonItem95)
        Me.ButtonItem74.Text = "Doppelt"
        Me.ButtonItem74.Name = "ButtonItem74"
        Me.ItemPanel4.Items.Add(Me.ButtonItem74)
        Me.ButtonItem81.Text = "Zwischenboden"
        Me.ButtonItem81.Name = "ButtonItem81"
        Me.ItemPanel4.Items.Add(Me.ButtonItem81)
        Me.MetroTabItem4.Text = "AUFTEILUNG"
        Me.MetroShell1.Items.Add(Me.MetroTabItem4)
        Me.MetroTabItem4.Panel = Me.MetroTabPanel4
        Me.ButtonItem5.Text = "ohne Funktion"
        Me.ButtonItem5.Name = "ButtonItem5"
        Me.ItemPanel4.Items.Add(Me.ButtonItem5)
        Me.ButtonItem58.Text = "ohne Funktion"
        Me.ButtonItem58.Name = "ButtonItem58"
        Me.ItemPanel4.Items.Add(Me.ButtonItem58)
        Me.ButtonItem59.Text = "ohne Funktion"
        Me.ButtonItem59.Name = "ButtonItem59"
        Me.ItemPanel4.Items.Add(Me.ButtonItem59)
        Me.GalleryContainer15.Name = "GalleryContainer15"
        Me.ItemPanel4.Items.Add(Me.GalleryContainer15)
        Me.ButtonItem60.Text = "ohne Funktion"
        Me.ButtonItem60.Name = "ButtonItem60"
        Me.ItemPanel4.Items.Add(Me.ButtonItem60)
        Me.ButtonItem61.Text = "ohne Funktion"
        Me.ButtonItem61.Name = "ButtonItem61"
        Me.ItemPanel4.Items.Add(Me.ButtonItem61)
        Me.ButtonItem62.Text = "Gerade"
        Me.ButtonItem62.Name = "ButtonItem62"
        Me.ItemPanel4.Items.Add(Me.ButtonItem62)
        Me.ButtonItem63.Text = "ohne Funktion"
        Me.ButtonItem63.Name = "ButtonItem63"
        Me.ItemPanel4.Items.Add(Me.ButtonItem63)
        Me.GalleryContainer16.Name = "GalleryContainer16"
        Me.ItemPanel4.Items.Add(Me.GalleryContainer16)
        Me.ButtonItem64.Text = "ohne Funktion"
        Me.ButtonItem64.Name = "ButtonItem64"
        Me.ItemPanel4.Items.Add(Me.ButtonItem64)
        Me.ButtonItem69.Text = "ohne Funktion"
        Me.ButtonItem69.Name = "ButtonItem69"
        Me.ItemPanel4.Items.Add(Me.ButtonItem69)
        Me.ButtonItem70.Text = "ohne Funktion"
        Me.ButtonItem70.Name = "ButtonItem70"
        Me.ItemPanel4.Items.Add(Me.ButtonItem70)
        Me.ButtonItem71.Text = "ohne Funktion"
        Me.ButtonItem71.Name = "ButtonItem71"
        Me.ItemPanel4.Items.Add(Me.ButtonItem71)
        Me.GalleryContainer18.Name = "GalleryContainer18"
        Me.ItemPanel4.Items.Add(Me.GalleryContainer18)
        Me.ButtonItem72.Text = "ohne Funktion"
        Me.ButtonItem72.Name = "ButtonItem72"
        Me.ItemPanel4.Items.Add(Me.ButtonItem72)
        Me.ButtonItem77.Text = "ohne Funktion"
        Me.ButtonItem77.Name = "ButtonItem77"
        Me.ItemPanel4.Items.Add(Me.ButtonItem77)
        Me.ButtonItem78.Text = "ohne Funktion"
        Me.ButtonItem78.Name = "ButtonItem78"
        Me.ItemPanel4.Items.Add(Me.ButtonItem78)
        Me.ButtonItem79.Text = "ohne Funktion"
        Me.ButtonItem79.Name = "ButtonItem79"
        Me.ItemPanel4.Items.Add(Me.ButtonItem79)
        Me.GalleryContainer20.Name = "GalleryContainer20"
        Me.ItemPanel4.Items.Add(Me.GalleryContainer20)
        Me.ButtonItem80.Text = "ohne Funktion"
        Me.ButtonItem80.Name = "ButtonItem80"
        Me.ItemPanel4.Items.Add(Me.ButtonItem80)
        Me.IntegerInput3.Name = "IntegerInput3"
        Me.IntegerInput3.Location = New System.Drawing.Point(10, 40)
        Me.IntegerInput3.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel4.Controls.Add(Me.IntegerInput3)
        Me.ButtonItem66.Text = "Mittelseite durch oben"
        Me.ButtonItem66.Name = "ButtonItem66"
        Me.ItemPanel4.Items.Add(Me.ButtonItem66)
        Me.TextBoxX9.Name = "TextBoxX9"
        Me.TextBoxX9.Location = New System.Drawing.Point(460, 10)
        Me.TextBoxX9.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel4.Controls.Add(Me.TextBoxX9)
        Me.ButtonItem46.Text = "Offen"
        Me.ButtonItem46.Name = "ButtonItem46"
        Me.ItemPanel4.Items.Add(Me.ButtonItem46)
        Me.ButtonItem43.Text = "Schublade"
        Me.ButtonItem43.Name = "ButtonItem43"
        Me.ItemPanel4.Items.Add(Me.ButtonItem43)
        Me.IntegerInput4.Name = "IntegerInput4"
        Me.IntegerInput4.Location = New System.Drawing.Point(610, 10)
        Me.IntegerInput4.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel4.Controls.Add(Me.IntegerInput4)
        Me.ButtonItem15.Text = "Kleiderstange"
        Me.ButtonItem15.Name = "ButtonItem15"
        Me.ItemPanel4.Items.Add(Me.ButtonItem15)
        Me.LabelX4.Text = "Wert"
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Location = New System.Drawing.Point(310, 10)
        Me.LabelX4.Size = New System.Drawing.Size(140, 24)
        Me.LabelX4.Visible = False
        Me.MetroTabPanel4.Controls.Add(Me.LabelX4)
        Me.ButtonNew.Text = "Neu"
        Me.ButtonNew.Name = "ButtonNew"
        Me.ItemPanel4.Items.Add(Me.ButtonNew)
        Me.MetroTabPanel5.Name = "MetroTabPanel5"
        Me.MetroShell1.Controls.Add(Me.MetroTabPanel5)
        Me.MetroTabItem5.Text = "FORM"
        Me.MetroShell1.Items.Add(Me.MetroTabItem5)
        Me.MetroTabItem5.Panel = Me.MetroTabPanel5
        Me.ButtonImportAPP.Text = "Import BrararioAPP"
        Me.ButtonImportAPP.Name = "ButtonImportAPP"
        Me.ItemPanel4.Items.Add(Me.ButtonImportAPP)
        Me.ButtonItem67.Text = "Blende"
        Me.ButtonItem67.Name = "ButtonItem67"
        Me.ItemPanel4.Items.Add(Me.ButtonItem67)
        Me.CheckBoxX7.Text = "Rahmen"
        Me.CheckBoxX7.Name = "CheckBoxX7"
        Me.CheckBoxX7.Location = New System.Drawing.Point(10, 116)
        Me.CheckBoxX7.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel5.Controls.Add(Me.CheckBoxX7)
        Me.ButtonItem85.Text = "Mittelseite durch unten"
        Me.ButtonItem85.Name = "ButtonItem85"
        Me.ItemPanel4.Items.Add(Me.ButtonItem85)
        Me.ComboBoxItem1.Name = "ComboBoxItem1"
        Me.ItemPanel4.Items.Add(Me.ComboBoxItem1)
        Me.Dowel.Text = "Dowel"
        Me.ComboBoxItem1.Items.Add(Me.Dowel)
        Me.Minifix.Text = "Minifix"
        Me.ComboBoxItem1.Items.Add(Me.Minifix)
        Me.ClamexP14.Text = "ClamexP14"
        Me.ComboBoxItem1.Items.Add(Me.ClamexP14)
        Me.ButtonItem76.Text = "Zweitürig"
        Me.ButtonItem76.Name = "ButtonItem76"
        Me.ItemPanel4.Items.Add(Me.ButtonItem76)
        Me.LabelItem1.Text = "Verbinder"
        Me.LabelItem1.Name = "LabelItem1"
        Me.ItemPanel4.Items.Add(Me.LabelItem1)
        Me.ButtonItem83.Text = "Lochgruppe"
        Me.ButtonItem83.Name = "ButtonItem83"
        Me.ItemPanel4.Items.Add(Me.ButtonItem83)
        Me.TextBoxItem4.Name = "TextBoxItem4"
        Me.ItemPanel4.Items.Add(Me.TextBoxItem4)
        Me.LabelItem3.Text = "Verbinder"
        Me.LabelItem3.Name = "LabelItem3"
        Me.ItemPanel4.Items.Add(Me.LabelItem3)
        Me.ComboBoxItem2.Name = "ComboBoxItem2"
        Me.ItemPanel4.Items.Add(Me.ComboBoxItem2)
        Me.ComboItem5.Text = "Dowel"
        Me.ComboBoxItem2.Items.Add(Me.ComboItem5)
        Me.ComboItem6.Text = "Minifix"
        Me.ComboBoxItem2.Items.Add(Me.ComboItem6)
        Me.ComboItem7.Text = "ClamexP14"
        Me.ComboBoxItem2.Items.Add(Me.ComboItem7)
        Me.TextBoxItem5.Name = "TextBoxItem5"
        Me.ItemPanel4.Items.Add(Me.TextBoxItem5)
        Me.TextBoxItem6.Name = "TextBoxItem6"
        Me.ItemPanel4.Items.Add(Me.TextBoxItem6)
        Me.LabelItem2.Text = "Beschlag"
        Me.LabelItem2.Name = "LabelItem2"
        Me.ItemPanel4.Items.Add(Me.LabelItem2)
        Me.ComboBoxItem3.Name = "ComboBoxItem3"
        Me.ItemPanel4.Items.Add(Me.ComboBoxItem3)
        Me.LabelItem6.Text = "Beschlag"
        Me.LabelItem6.Name = "LabelItem6"
        Me.ItemPanel4.Items.Add(Me.LabelItem6)
        Me.TextBoxItem7.Name = "TextBoxItem7"
        Me.ItemPanel4.Items.Add(Me.TextBoxItem7)
        Me.LabelItem5.Text = "Beschlag"
        Me.LabelItem5.Name = "LabelItem5"
        Me.ItemPanel4.Items.Add(Me.LabelItem5)
        Me.ComboBoxItem5.Name = "ComboBoxItem5"
        Me.ItemPanel4.Items.Add(Me.ComboBoxItem5)
        Me.LabelItem4.Text = "Beschlag"
        Me.LabelItem4.Name = "LabelItem4"
        Me.ItemPanel4.Items.Add(Me.LabelItem4)
        Me.ComboBoxItem4.Name = "ComboBoxItem4"
        Me.ItemPanel4.Items.Add(Me.ComboBoxItem4)
        Me.LabelX6.Text = "Höhe"
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Location = New System.Drawing.Point(160, 116)
        Me.LabelX6.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel5.Controls.Add(Me.LabelX6)
        Me.TextBoxX10.Name = "TextBoxX10"
        Me.TextBoxX10.Location = New System.Drawing.Point(310, 116)
        Me.TextBoxX10.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel5.Controls.Add(Me.TextBoxX10)
        Me.ButtonItem3.Text = "Export 3D"
        Me.ButtonItem3.Name = "ButtonItem3"
        Me.ItemPanel4.Items.Add(Me.ButtonItem3)
        Me.ButtonItem9.Text = "Projekt laden"
        Me.ButtonItem9.Name = "ButtonItem9"
        Me.ItemPanel4.Items.Add(Me.ButtonItem9)
        Me.ButtonItem17.Text = "Hilfe"
        Me.ButtonItem17.Name = "ButtonItem17"
        Me.ItemPanel4.Items.Add(Me.ButtonItem17)
        Me.ButtonItem16.Text = "Hilfe"
        Me.ButtonItem16.Name = "ButtonItem16"
        Me.ItemPanel4.Items.Add(Me.ButtonItem16)
        Me.ButtonItem14.Text = "Hilfe"
        Me.ButtonItem14.Name = "ButtonItem14"
        Me.ItemPanel4.Items.Add(Me.ButtonItem14)
        Me.ItemPanel2.Name = "ItemPanel2"
        Me.ItemPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.ItemPanel2.Height = 120
        Me.MetroTabPanel5.Controls.Add(Me.ItemPanel2)
        Me.ButtonItem45.Text = "Z-Versatz links"
        Me.ButtonItem45.Name = "ButtonItem45"
        Me.ItemPanel2.Items.Add(Me.ButtonItem45)
        Me.ButtonItem87.Text = "Bogen"
        Me.ButtonItem87.Name = "ButtonItem87"
        Me.ItemPanel2.Items.Add(Me.ButtonItem87)
        Me.TextBoxItem10.Name = "TextBoxItem10"
        Me.ItemPanel2.Items.Add(Me.TextBoxItem10)
        Me.ButtonItem88.Text = "Ausschnitt"
        Me.ButtonItem88.Name = "ButtonItem88"
        Me.ItemPanel2.Items.Add(Me.ButtonItem88)
        Me.ButtonItem94.Text = "Hilfe"
        Me.ButtonItem94.Name = "ButtonItem94"
        Me.ItemPanel2.Items.Add(Me.ButtonItem94)
        Me.TextBoxItem13.Name = "TextBoxItem13"
        Me.ItemPanel2.Items.Add(Me.TextBoxItem13)
        Me.TextBoxItem14.Name = "TextBoxItem14"
        Me.ItemPanel2.Items.Add(Me.TextBoxItem14)
        Me.ButtonItem68.Text = "Z-Versatz links"
        Me.ButtonItem68.Name = "ButtonItem68"
        Me.ItemPanel2.Items.Add(Me.ButtonItem68)
        Me.TextBoxItem17.Name = "TextBoxItem17"
        Me.ItemPanel2.Items.Add(Me.TextBoxItem17)
        Me.TextBoxItem18.Name = "TextBoxItem18"
        Me.ItemPanel2.Items.Add(Me.TextBoxItem18)
        Me.TextBoxItem12.Name = "TextBoxItem12"
        Me.ItemPanel2.Items.Add(Me.TextBoxItem12)
        Me.TextBoxItem15.Name = "TextBoxItem15"
        Me.ItemPanel2.Items.Add(Me.TextBoxItem15)
        Me.TextBoxItem16.Name = "TextBoxItem16"
        Me.ItemPanel2.Items.Add(Me.TextBoxItem16)
        Me.TextBoxItem20.Name = "TextBoxItem20"
        Me.ItemPanel2.Items.Add(Me.TextBoxItem20)
        Me.ButtonItem75.Text = "Import OBJ"
        Me.ButtonItem75.Name = "ButtonItem75"
        Me.ItemPanel2.Items.Add(Me.ButtonItem75)
        Me.ButtonItem92.Text = "Mittelseite durch Boden und Sockel"
        Me.ButtonItem92.Name = "ButtonItem92"
        Me.ItemPanel2.Items.Add(Me.ButtonItem92)
        Me.ButtonItem93.Text = "Korpus"
        Me.ButtonItem93.Name = "ButtonItem93"
        Me.ItemPanel2.Items.Add(Me.ButtonItem93)
        Me.ButtonItem100.Text = "Screenshot"
        Me.ButtonItem100.Name = "ButtonItem100"
        Me.ItemPanel2.Items.Add(Me.ButtonItem100)
        Me.MetroTabPanel6.Name = "MetroTabPanel6"
        Me.MetroShell1.Controls.Add(Me.MetroTabPanel6)
        Me.ItemPanel5.Name = "ItemPanel5"
        Me.ItemPanel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.ItemPanel5.Height = 120
        Me.MetroTabPanel6.Controls.Add(Me.ItemPanel5)
        Me.MetroTabItem6.Text = "MATERIAL"
        Me.MetroShell1.Items.Add(Me.MetroTabItem6)
        Me.MetroTabItem6.Panel = Me.MetroTabPanel6
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Location = New System.Drawing.Point(10, 116)
        Me.ListView1.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel6.Controls.Add(Me.ListView1)
        Me.TextBoxX11.Name = "TextBoxX11"
        Me.TextBoxX11.Location = New System.Drawing.Point(310, 116)
        Me.TextBoxX11.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel6.Controls.Add(Me.TextBoxX11)
        Me.LabelX7.Text = "Filter"
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Location = New System.Drawing.Point(160, 116)
        Me.LabelX7.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel6.Controls.Add(Me.LabelX7)
        Me.ButtonItem106.Text = "Einstellungen"
        Me.ButtonItem106.Name = "ButtonItem106"
        Me.ItemPanel5.Items.Add(Me.ButtonItem106)
        Me.ButtonItem49.Text = "Unter dem Fachboden"
        Me.ButtonItem49.Name = "ButtonItem49"
        Me.ItemPanel5.Items.Add(Me.ButtonItem49)
        Me.ButtonItem50.Text = "Kleiderlift"
        Me.ButtonItem50.Name = "ButtonItem50"
        Me.ItemPanel5.Items.Add(Me.ButtonItem50)
        Me.ButtonItem52.Text = "Einstellungen"
        Me.ButtonItem52.Name = "ButtonItem52"
        Me.ItemPanel5.Items.Add(Me.ButtonItem52)
        Me.ButtonItem53.Text = "Einstellungen"
        Me.ButtonItem53.Name = "ButtonItem53"
        Me.ItemPanel5.Items.Add(Me.ButtonItem53)
        Me.ButtonItem82.Text = "Gerade"
        Me.ButtonItem82.Name = "ButtonItem82"
        Me.ItemPanel5.Items.Add(Me.ButtonItem82)
        Me.ExpandableSplitter1.Name = "ExpandableSplitter1"
        Me.MetroTabPanel6.Controls.Add(Me.ExpandableSplitter1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Location = New System.Drawing.Point(460, 240)
        Me.Panel1.Size = New System.Drawing.Size(300, 200)
        Me.Controls.Add(Me.Panel1)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Location = New System.Drawing.Point(10, 10)
        Me.TreeView1.Size = New System.Drawing.Size(140, 24)
        Me.Panel1.Controls.Add(Me.TreeView1)
        Me.ExpandableSplitter2.Name = "ExpandableSplitter2"
        Me.Panel1.Controls.Add(Me.ExpandableSplitter2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Location = New System.Drawing.Point(610, 240)
        Me.Panel3.Size = New System.Drawing.Size(300, 200)
        Me.Controls.Add(Me.Panel3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Location = New System.Drawing.Point(10, 270)
        Me.Panel2.Size = New System.Drawing.Size(300, 200)
        Me.Controls.Add(Me.Panel2)
        Me.RadialMenuArea.Name = "RadialMenuArea"
        Me.RadialMenuArea.Location = New System.Drawing.Point(10, 10)
        Me.Panel2.Controls.Add(Me.RadialMenuArea)
        Me.RadialMenuAreaWidth.Text = "Breite"
        Me.RadialMenuArea.Items.Add(Me.RadialMenuAreaWidth)
        Me.RadialMenuAreaHeight.Text = "Höhe"
        Me.RadialMenuArea.Items.Add(Me.RadialMenuAreaHeight)
        Me.RadialMenuAreaDepth.Text = "Tiefe"
        Me.RadialMenuArea.Items.Add(Me.RadialMenuAreaDepth)
        Me.RadialMenuAreaClear.Text = "Löschen"
        Me.RadialMenuArea.Items.Add(Me.RadialMenuAreaClear)
        Me.RadialMenuPartsOffset.Text = "Rücksprung Teiler"
        Me.RadialMenuArea.Items.Add(Me.RadialMenuPartsOffset)
        Me.RadialMenuInteriorOffset.Text = "Rücksprung Inneneinrichtung"
        Me.RadialMenuArea.Items.Add(Me.RadialMenuInteriorOffset)
        Me.RadialMenuAreaDetails.Text = "Einstellungen"
        Me.RadialMenuArea.Items.Add(Me.RadialMenuAreaDetails)
        Me.RadialMenuHelpArea.Text = "Hilfe"
        Me.RadialMenuArea.Items.Add(Me.RadialMenuHelpArea)
        Me.RadialMenuCornerDetails.Name = "RadialMenuCornerDetails"
        Me.RadialMenuCornerDetails.Location = New System.Drawing.Point(160, 10)
        Me.Panel2.Controls.Add(Me.RadialMenuCornerDetails)
        Me.RadialMenuHorizontal.Text = "Boden durch"
        Me.RadialMenuCornerDetails.Items.Add(Me.RadialMenuHorizontal)
        Me.RadialMenuVertical.Text = "Seite durch"
        Me.RadialMenuCornerDetails.Items.Add(Me.RadialMenuVertical)
        Me.RadialMenuMitre.Text = "Gehrung"
        Me.RadialMenuCornerDetails.Items.Add(Me.RadialMenuMitre)
        Me.RadialMenuRemoveVertical.Text = "Seite entfernen"
        Me.RadialMenuCornerDetails.Items.Add(Me.RadialMenuRemoveVertical)
        Me.RadialMenuRemoveHorizontal.Text = "Boden entfernen"
        Me.RadialMenuCornerDetails.Items.Add(Me.RadialMenuRemoveHorizontal)
        Me.RadialMenuOverlapTopLeftRight.Text = "Überstand"
        Me.RadialMenuCornerDetails.Items.Add(Me.RadialMenuOverlapTopLeftRight)
        Me.RadialMenuCornerDetails1.Text = "Einstellungen"
        Me.RadialMenuCornerDetails.Items.Add(Me.RadialMenuCornerDetails1)
        Me.RadialMenuHelpCornerconstruction.Text = "Hilfe"
        Me.RadialMenuCornerDetails.Items.Add(Me.RadialMenuHelpCornerconstruction)
        Me.RadialMenuEndOfCabinet.Name = "RadialMenuEndOfCabinet"
        Me.RadialMenuEndOfCabinet.Location = New System.Drawing.Point(310, 10)
        Me.Panel2.Controls.Add(Me.RadialMenuEndOfCabinet)
        Me.RadialMenuStraight.Text = "Gerade"
        Me.RadialMenuEndOfCabinet.Items.Add(Me.RadialMenuStraight)
        Me.RadialMenuDiagonal.Text = "Schräg"
        Me.RadialMenuEndOfCabinet.Items.Add(Me.RadialMenuDiagonal)
        Me.RadialMenuDiagonalOpen.Text = "Schräg offen"
        Me.RadialMenuEndOfCabinet.Items.Add(Me.RadialMenuDiagonalOpen)
        Me.RadialMenuRound.Text = "Bogen"
        Me.RadialMenuEndOfCabinet.Items.Add(Me.RadialMenuRound)
        Me.RadialMenuRoundOpen.Text = "Bogen offen"
        Me.RadialMenuEndOfCabinet.Items.Add(Me.RadialMenuRoundOpen)
        Me.RadialMenuLShape.Text = "Eckschrank L-Form"
        Me.RadialMenuEndOfCabinet.Items.Add(Me.RadialMenuLShape)
        Me.RadialMenuCornerDiagonal.Text = "Eckschrank diagonal"
        Me.RadialMenuEndOfCabinet.Items.Add(Me.RadialMenuCornerDiagonal)
        Me.RadialMenuEndDetails.Text = "Einstellungen"
        Me.RadialMenuEndOfCabinet.Items.Add(Me.RadialMenuEndDetails)
        Me.RadialMenuHelpCorner.Text = "Hilfe"
        Me.RadialMenuEndOfCabinet.Items.Add(Me.RadialMenuHelpCorner)
        Me.RadialMenuCabParameters.Name = "RadialMenuCabParameters"
        Me.RadialMenuCabParameters.Location = New System.Drawing.Point(460, 10)
        Me.Panel2.Controls.Add(Me.RadialMenuCabParameters)
        Me.RadialMenuCabHeight.Text = "Höhe"
        Me.RadialMenuCabParameters.Items.Add(Me.RadialMenuCabHeight)
        Me.RadialMenuCabWidth.Text = "Breite"
        Me.RadialMenuCabParameters.Items.Add(Me.RadialMenuCabWidth)
        Me.RadialMenuCabDepth.Text = "Tiefe"
        Me.RadialMenuCabParameters.Items.Add(Me.RadialMenuCabDepth)
        Me.RadialMenuExport.Text = "Schrank auflösen"
        Me.RadialMenuCabParameters.Items.Add(Me.RadialMenuExport)
        Me.RadialMenuWall.Text = "Wall"
        Me.RadialMenuCabParameters.Items.Add(Me.RadialMenuWall)
        Me.RadialMenuCabDelete.Text = "Löschen"
        Me.RadialMenuCabParameters.Items.Add(Me.RadialMenuCabDelete)
        Me.RadialMenuCabDetails.Text = "Einstellungen"
        Me.RadialMenuCabParameters.Items.Add(Me.RadialMenuCabDetails)
        Me.RadialMenuHelpCabinet.Text = "Hilfe"
        Me.RadialMenuCabParameters.Items.Add(Me.RadialMenuHelpCabinet)
        Me.RadialMenuFront.Name = "RadialMenuFront"
        Me.RadialMenuFront.Location = New System.Drawing.Point(610, 10)
        Me.Panel2.Controls.Add(Me.RadialMenuFront)
        Me.RadialMenuFrontOverlapTop.Text = "Überstand oben"
        Me.RadialMenuFront.Items.Add(Me.RadialMenuFrontOverlapTop)
        Me.RadialMenuFrontOverlapLeft.Text = "Überstand links"
        Me.RadialMenuFront.Items.Add(Me.RadialMenuFrontOverlapLeft)
        Me.RadialMenuFrontOverlapBottom.Text = "Überstand unten"
        Me.RadialMenuFront.Items.Add(Me.RadialMenuFrontOverlapBottom)
        Me.RadialMenuFrontOverlapRight.Text = "Überstand rechts"
        Me.RadialMenuFront.Items.Add(Me.RadialMenuFrontOverlapRight)
        Me.RadialMenuFrontHandle.Text = "Griff"
        Me.RadialMenuFront.Items.Add(Me.RadialMenuFrontHandle)
        Me.RadialMenuFrontHeight.Text = "Höhe"
        Me.RadialMenuFront.Items.Add(Me.RadialMenuFrontHeight)
        Me.RadialMenuFrontDetails.Text = "Einstellungen"
        Me.RadialMenuFront.Items.Add(Me.RadialMenuFrontDetails)
        Me.RadialMenuHelpFront.Text = "Hilfe"
        Me.RadialMenuFront.Items.Add(Me.RadialMenuHelpFront)
        Me.RadialMenuBack.Name = "RadialMenuBack"
        Me.RadialMenuBack.Location = New System.Drawing.Point(10, 40)
        Me.Panel2.Controls.Add(Me.RadialMenuBack)
        Me.RadialMenuNoBack.Text = "Keine Rückwand"
        Me.RadialMenuBack.Items.Add(Me.RadialMenuNoBack)
        Me.RadialMenuGroove.Text = "Nut"
        Me.RadialMenuBack.Items.Add(Me.RadialMenuGroove)
        Me.RadialMenuRebate.Text = "Falz"
        Me.RadialMenuBack.Items.Add(Me.RadialMenuRebate)
        Me.RadialMenuFlat.Text = "Stumpf aufliegend"
        Me.RadialMenuBack.Items.Add(Me.RadialMenuFlat)
        Me.RadialMenuConnector.Text = "Verbinder"
        Me.RadialMenuBack.Items.Add(Me.RadialMenuConnector)
        Me.RadialMenuGrooveMSFlat.Text = "Nut auf Mittelseite aufschlagend"
        Me.RadialMenuBack.Items.Add(Me.RadialMenuGrooveMSFlat)
        Me.RadialMenuBackDetails.Text = "Einstellungen"
        Me.RadialMenuBack.Items.Add(Me.RadialMenuBackDetails)
        Me.RadialMenuHelpBack.Text = "Hilfe"
        Me.RadialMenuBack.Items.Add(Me.RadialMenuHelpBack)
        Me.RadialMenuView.Name = "RadialMenuView"
        Me.RadialMenuView.Location = New System.Drawing.Point(160, 40)
        Me.Panel2.Controls.Add(Me.RadialMenuView)
        Me.RadialMenuViewWireframe.Text = "Linien"
        Me.RadialMenuView.Items.Add(Me.RadialMenuViewWireframe)
        Me.RadialMenuViewRendered.Text = "Flächen"
        Me.RadialMenuView.Items.Add(Me.RadialMenuViewRendered)
        Me.RadialMenuViewFront.Text = "Front zeichnen"
        Me.RadialMenuView.Items.Add(Me.RadialMenuViewFront)
        Me.RadialMenuViewIntelliTouch.Text = "Touchflächen"
        Me.RadialMenuView.Items.Add(Me.RadialMenuViewIntelliTouch)
        Me.RadialMenuHelpView.Text = "Hilfe"
        Me.RadialMenuView.Items.Add(Me.RadialMenuHelpView)
        Me.RadialMenuItem12.Text = "ohne Funktion"
        Me.RadialMenuView.Items.Add(Me.RadialMenuItem12)
        Me.RadialMenuItem13.Text = "ohne Funktion"
        Me.RadialMenuView.Items.Add(Me.RadialMenuItem13)
        Me.RadialMenuItem6.Text = "ohne Funktion"
        Me.RadialMenuView.Items.Add(Me.RadialMenuItem6)
        Me.RadialMenuCabParts.Name = "RadialMenuCabParts"
        Me.RadialMenuCabParts.Location = New System.Drawing.Point(310, 40)
        Me.Panel2.Controls.Add(Me.RadialMenuCabParts)
        Me.RadialMenuSingleMSBelow.Text = "Boden durch"
        Me.RadialMenuCabParts.Items.Add(Me.RadialMenuSingleMSBelow)
        Me.RadialMenuSingleMSPassing.Text = "Mittelseite durch oben"
        Me.RadialMenuCabParts.Items.Add(Me.RadialMenuSingleMSPassing)
        Me.RadialMenuBottomMSOntop.Text = "Boden durch"
        Me.RadialMenuCabParts.Items.Add(Me.RadialMenuBottomMSOntop)
        Me.RadialMenuBottomMSPassing.Text = "Mittelseite durch unten"
        Me.RadialMenuCabParts.Items.Add(Me.RadialMenuBottomMSPassing)
        Me.RadialMenuBottomThroughPlinth.Text = "Mittelseite durch Boden und Sockel"
        Me.RadialMenuCabParts.Items.Add(Me.RadialMenuBottomThroughPlinth)
        Me.RadialMenuVerticalDetails.Text = "Einstellungen"
        Me.RadialMenuCabParts.Items.Add(Me.RadialMenuVerticalDetails)
        Me.RadialMenuHelpDividers.Text = "Hilfe"
        Me.RadialMenuCabParts.Items.Add(Me.RadialMenuHelpDividers)
        Me.RadialMenuDoubleMS.Text = "Doppelt"
        Me.RadialMenuCabParts.Items.Add(Me.RadialMenuDoubleMS)
        Me.RadialMenuSingleMS.Text = "Einfach"
        Me.RadialMenuCabParts.Items.Add(Me.RadialMenuSingleMS)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Location = New System.Drawing.Point(460, 40)
        Me.DataGridView1.Size = New System.Drawing.Size(140, 24)
        Me.Panel2.Controls.Add(Me.DataGridView1)
        Me.RadialMenuView3D.Text = "3D (rot/grün)"
        Me.RadialMenuCabParts.Items.Add(Me.RadialMenuView3D)
        Me.CheckBoxX9.Text = "Einschlagend"
        Me.CheckBoxX9.Name = "CheckBoxX9"
        Me.CheckBoxX9.Location = New System.Drawing.Point(610, 40)
        Me.CheckBoxX9.Size = New System.Drawing.Size(140, 24)
        Me.Panel2.Controls.Add(Me.CheckBoxX9)
        Me.ButtonItem1.Text = "Vertikal"
        Me.ButtonItem1.Name = "ButtonItem1"
        Me.ItemPanel5.Items.Add(Me.ButtonItem1)
        Me.ButtonItem101.Text = "Griff"
        Me.ButtonItem101.Name = "ButtonItem101"
        Me.ItemPanel5.Items.Add(Me.ButtonItem101)
        Me.ButtonItem119.Text = "Kein Griff"
        Me.ButtonItem119.Name = "ButtonItem119"
        Me.ItemPanel5.Items.Add(Me.ButtonItem119)
        Me.ButtonItem117.Text = "Horizontal"
        Me.ButtonItem117.Name = "ButtonItem117"
        Me.ItemPanel5.Items.Add(Me.ButtonItem117)
        Me.ButtonItem118.Text = "Knopfgriff"
        Me.ButtonItem118.Name = "ButtonItem118"
        Me.ItemPanel5.Items.Add(Me.ButtonItem118)
        Me.ButtonItem120.Text = "Profil"
        Me.ButtonItem120.Name = "ButtonItem120"
        Me.ItemPanel5.Items.Add(Me.ButtonItem120)
        Me.TextBoxItem25.Name = "TextBoxItem25"
        Me.ItemPanel5.Items.Add(Me.TextBoxItem25)
        Me.ButtonItem115.Text = "ohne Funktion"
        Me.ButtonItem115.Name = "ButtonItem115"
        Me.ItemPanel5.Items.Add(Me.ButtonItem115)
        Me.TextBoxItem26.Name = "TextBoxItem26"
        Me.ItemPanel5.Items.Add(Me.TextBoxItem26)
        Me.ButtonItem47.Text = "Projekt speichern"
        Me.ButtonItem47.Name = "ButtonItem47"
        Me.ItemPanel5.Items.Add(Me.ButtonItem47)
        Me.ButtonItem116.Text = "Rückgängig"
        Me.ButtonItem116.Name = "ButtonItem116"
        Me.ItemPanel5.Items.Add(Me.ButtonItem116)
        Me.ButtonItem48.Text = "Wiederholen"
        Me.ButtonItem48.Name = "ButtonItem48"
        Me.ItemPanel5.Items.Add(Me.ButtonItem48)
        Me.ButtonItem121.Text = "Z-Versatz rechts"
        Me.ButtonItem121.Name = "ButtonItem121"
        Me.ItemPanel5.Items.Add(Me.ButtonItem121)
        Me.RadialMenuRoom.Text = "Raum zeichnen"
        Me.RadialMenuCabParts.Items.Add(Me.RadialMenuRoom)
        Me.RadialMenuItem1.Text = "ohne Funktion"
        Me.RadialMenuCabParts.Items.Add(Me.RadialMenuItem1)
        Me.ItemPanel6.Name = "ItemPanel6"
        Me.ItemPanel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.ItemPanel6.Height = 120
        Me.Panel2.Controls.Add(Me.ItemPanel6)
        Me.ButtonItem65.Text = "Schrank"
        Me.ButtonItem65.Name = "ButtonItem65"
        Me.ItemPanel6.Items.Add(Me.ButtonItem65)
        Me.ButtonItem84.Text = "Einstellungen"
        Me.ButtonItem84.Name = "ButtonItem84"
        Me.ItemPanel6.Items.Add(Me.ButtonItem84)
        Me.LabelItem8.Text = "Verbinder"
        Me.LabelItem8.Name = "LabelItem8"
        Me.ItemPanel6.Items.Add(Me.LabelItem8)
        Me.ComboBoxItem8.Name = "ComboBoxItem8"
        Me.ItemPanel6.Items.Add(Me.ComboBoxItem8)
        Me.ButtonItem51.Text = "Einstellungen"
        Me.ButtonItem51.Name = "ButtonItem51"
        Me.ItemPanel6.Items.Add(Me.ButtonItem51)
        Me.TextBoxItem1.Name = "TextBoxItem1"
        Me.ItemPanel6.Items.Add(Me.TextBoxItem1)
        Me.TextBoxItem3.Name = "TextBoxItem3"
        Me.ItemPanel6.Items.Add(Me.TextBoxItem3)
        Me.TextBoxItem2.Name = "TextBoxItem2"
        Me.ItemPanel6.Items.Add(Me.TextBoxItem2)
        Me.ButtonItem107.Text = "Rückwand"
        Me.ButtonItem107.Name = "ButtonItem107"
        Me.ItemPanel6.Items.Add(Me.ButtonItem107)
        Me.ButtonItem108.Text = "Keine Rückwand"
        Me.ButtonItem108.Name = "ButtonItem108"
        Me.ItemPanel6.Items.Add(Me.ButtonItem108)
        Me.ButtonItem109.Text = "Nut"
        Me.ButtonItem109.Name = "ButtonItem109"
        Me.ItemPanel6.Items.Add(Me.ButtonItem109)
        Me.ButtonItem110.Text = "Falz"
        Me.ButtonItem110.Name = "ButtonItem110"
        Me.ItemPanel6.Items.Add(Me.ButtonItem110)
        Me.ButtonItem111.Text = "Verbinder"
        Me.ButtonItem111.Name = "ButtonItem111"
        Me.ItemPanel6.Items.Add(Me.ButtonItem111)
        Me.TextBoxItem9.Name = "TextBoxItem9"
        Me.ItemPanel6.Items.Add(Me.TextBoxItem9)
        Me.LabelItem9.Text = "Verbinder"
        Me.LabelItem9.Name = "LabelItem9"
        Me.ItemPanel6.Items.Add(Me.LabelItem9)
        Me.ComboBoxItem9.Name = "ComboBoxItem9"
        Me.ItemPanel6.Items.Add(Me.ComboBoxItem9)
        Me.ButtonItem113.Text = "Einstellungen"
        Me.ButtonItem113.Name = "ButtonItem113"
        Me.ItemPanel6.Items.Add(Me.ButtonItem113)
        Me.ButtonItem54.Text = "Sockel"
        Me.ButtonItem54.Name = "ButtonItem54"
        Me.ItemPanel6.Items.Add(Me.ButtonItem54)
        Me.ButtonItem55.Text = "kein Sockel"
        Me.ButtonItem55.Name = "ButtonItem55"
        Me.ItemPanel6.Items.Add(Me.ButtonItem55)
        Me.ButtonItem56.Text = "Zwischen den Seiten"
        Me.ButtonItem56.Name = "ButtonItem56"
        Me.ItemPanel6.Items.Add(Me.ButtonItem56)
        Me.ButtonItem57.Text = "Unter Korpus"
        Me.ButtonItem57.Name = "ButtonItem57"
        Me.ItemPanel6.Items.Add(Me.ButtonItem57)
        Me.TextBoxItem21.Name = "TextBoxItem21"
        Me.ItemPanel6.Items.Add(Me.TextBoxItem21)
        Me.TextBoxItem23.Name = "TextBoxItem23"
        Me.ItemPanel6.Items.Add(Me.TextBoxItem23)
        Me.LabelItem11.Text = "Verbinder"
        Me.LabelItem11.Name = "LabelItem11"
        Me.ItemPanel6.Items.Add(Me.LabelItem11)
        Me.ComboBoxItem11.Name = "ComboBoxItem11"
        Me.ItemPanel6.Items.Add(Me.ComboBoxItem11)
        Me.ButtonItem114.Text = "Einstellungen"
        Me.ButtonItem114.Name = "ButtonItem114"
        Me.ItemPanel6.Items.Add(Me.ButtonItem114)
        Me.ButtonItem86.Text = "Blende oben"
        Me.ButtonItem86.Name = "ButtonItem86"
        Me.ItemPanel6.Items.Add(Me.ButtonItem86)
        Me.ButtonItem89.Text = "keine Blende"
        Me.ButtonItem89.Name = "ButtonItem89"
        Me.ItemPanel6.Items.Add(Me.ButtonItem89)
        Me.ButtonItem90.Text = "Zwischen den Seiten"
        Me.ButtonItem90.Name = "ButtonItem90"
        Me.ItemPanel6.Items.Add(Me.ButtonItem90)
        Me.ButtonItem91.Text = "Auf Korpus"
        Me.ButtonItem91.Name = "ButtonItem91"
        Me.ItemPanel6.Items.Add(Me.ButtonItem91)
        Me.TextBoxItem22.Name = "TextBoxItem22"
        Me.ItemPanel6.Items.Add(Me.TextBoxItem22)
        Me.TextBoxItem24.Name = "TextBoxItem24"
        Me.ItemPanel6.Items.Add(Me.TextBoxItem24)
        Me.LabelItem10.Text = "Verbinder"
        Me.LabelItem10.Name = "LabelItem10"
        Me.ItemPanel6.Items.Add(Me.LabelItem10)
        Me.ComboBoxItem10.Name = "ComboBoxItem10"
        Me.ItemPanel6.Items.Add(Me.ComboBoxItem10)
        Me.ButtonItem112.Text = "Einstellungen"
        Me.ButtonItem112.Name = "ButtonItem112"
        Me.ItemPanel6.Items.Add(Me.ButtonItem112)
        Me.ButtonItem102.Text = "Hilfe"
        Me.ButtonItem102.Name = "ButtonItem102"
        Me.ItemPanel6.Items.Add(Me.ButtonItem102)
        Me.ButtonItem104.Text = "Stumpf aufliegend"
        Me.ButtonItem104.Name = "ButtonItem104"
        Me.ItemPanel6.Items.Add(Me.ButtonItem104)
        Me.ButtonItem105.Text = "Nut auf Mittelseite"
        Me.ButtonItem105.Name = "ButtonItem105"
        Me.ItemPanel6.Items.Add(Me.ButtonItem105)
        Me.ButtonItem122.Text = "Gestell"
        Me.ButtonItem122.Name = "ButtonItem122"
        Me.ItemPanel6.Items.Add(Me.ButtonItem122)
        Me.ButtonItem123.Text = "Sockelplatte"
        Me.ButtonItem123.Name = "ButtonItem123"
        Me.ItemPanel6.Items.Add(Me.ButtonItem123)
        Me.ButtonItem124.Text = "Abdeckplatte"
        Me.ButtonItem124.Name = "ButtonItem124"
        Me.ItemPanel6.Items.Add(Me.ButtonItem124)
        Me.LabelItem7.Text = "Verbinder"
        Me.LabelItem7.Name = "LabelItem7"
        Me.ItemPanel6.Items.Add(Me.LabelItem7)
        Me.ComboBoxItem7.Name = "ComboBoxItem7"
        Me.ItemPanel6.Items.Add(Me.ComboBoxItem7)
        Me.ButtonItem128.Text = "Einstellungen"
        Me.ButtonItem128.Name = "ButtonItem128"
        Me.ItemPanel6.Items.Add(Me.ButtonItem128)
        Me.LabelItem12.Text = "Beschlag"
        Me.LabelItem12.Name = "LabelItem12"
        Me.ItemPanel6.Items.Add(Me.LabelItem12)
        Me.ButtonItem127.Text = "Einstellungen"
        Me.ButtonItem127.Name = "ButtonItem127"
        Me.ItemPanel6.Items.Add(Me.ButtonItem127)
        Me.ButtonItem131.Text = "Einstellungen"
        Me.ButtonItem131.Name = "ButtonItem131"
        Me.ItemPanel6.Items.Add(Me.ButtonItem131)
        Me.ButtonItem132.Text = "Einstellungen"
        Me.ButtonItem132.Name = "ButtonItem132"
        Me.ItemPanel6.Items.Add(Me.ButtonItem132)
        Me.ButtonItem133.Text = "Einstellungen"
        Me.ButtonItem133.Name = "ButtonItem133"
        Me.ItemPanel6.Items.Add(Me.ButtonItem133)
        Me.ButtonItem129.Text = "Einstellungen"
        Me.ButtonItem129.Name = "ButtonItem129"
        Me.ItemPanel6.Items.Add(Me.ButtonItem129)
        Me.ComboBoxItem12.Name = "ComboBoxItem12"
        Me.ItemPanel6.Items.Add(Me.ComboBoxItem12)
        Me.ButtonItem130.Text = "Einstellungen"
        Me.ButtonItem130.Name = "ButtonItem130"
        Me.ItemPanel6.Items.Add(Me.ButtonItem130)
        Me.ButtonItem135.Text = "Alle Schränke"
        Me.ButtonItem135.Name = "ButtonItem135"
        Me.ItemPanel6.Items.Add(Me.ButtonItem135)
        Me.TextBoxItem11.Name = "TextBoxItem11"
        Me.ItemPanel6.Items.Add(Me.TextBoxItem11)
        Me.TextBoxItem19.Name = "TextBoxItem19"
        Me.ItemPanel6.Items.Add(Me.TextBoxItem19)
        Me.TextBoxItem27.Name = "TextBoxItem27"
        Me.ItemPanel6.Items.Add(Me.TextBoxItem27)
        Me.TextBoxItem28.Name = "TextBoxItem28"
        Me.ItemPanel6.Items.Add(Me.TextBoxItem28)
        Me.TextBoxItem29.Name = "TextBoxItem29"
        Me.ItemPanel6.Items.Add(Me.TextBoxItem29)
        Me.TextBoxItem30.Name = "TextBoxItem30"
        Me.ItemPanel6.Items.Add(Me.TextBoxItem30)
        Me.TextBoxItem31.Name = "TextBoxItem31"
        Me.ItemPanel6.Items.Add(Me.TextBoxItem31)
        Me.TextBoxItem32.Name = "TextBoxItem32"
        Me.ItemPanel6.Items.Add(Me.TextBoxItem32)
        Me.ButtonItem138.Text = "Alle Schränke"
        Me.ButtonItem138.Name = "ButtonItem138"
        Me.ItemPanel6.Items.Add(Me.ButtonItem138)
        Me.ButtonItem141.Text = "Alle Schränke"
        Me.ButtonItem141.Name = "ButtonItem141"
        Me.ItemPanel6.Items.Add(Me.ButtonItem141)
        Me.ButtonItem144.Text = "Alle Schränke"
        Me.ButtonItem144.Name = "ButtonItem144"
        Me.ItemPanel6.Items.Add(Me.ButtonItem144)
        Me.ButtonItem150.Text = "Alle Schränke"
        Me.ButtonItem150.Name = "ButtonItem150"
        Me.ItemPanel6.Items.Add(Me.ButtonItem150)
        Me.ButtonItem125.Text = "Einstellungen"
        Me.ButtonItem125.Name = "ButtonItem125"
        Me.ItemPanel6.Items.Add(Me.ButtonItem125)
        Me.ButtonItem126.Text = "Sprache"
        Me.ButtonItem126.Name = "ButtonItem126"
        Me.ItemPanel6.Items.Add(Me.ButtonItem126)
        Me.ButtonItem151.Text = "Deutsch"
        Me.ButtonItem151.Name = "ButtonItem151"
        Me.ItemPanel6.Items.Add(Me.ButtonItem151)
        Me.ButtonItem152.Text = "Englisch"
        Me.ButtonItem152.Name = "ButtonItem152"
        Me.ItemPanel6.Items.Add(Me.ButtonItem152)
        Me.ButtonItem153.Text = "Einstellungen"
        Me.ButtonItem153.Name = "ButtonItem153"
        Me.ItemPanel6.Items.Add(Me.ButtonItem153)
        Me.ButtonItem154.Text = "Einstellungen"
        Me.ButtonItem154.Name = "ButtonItem154"
        Me.ItemPanel6.Items.Add(Me.ButtonItem154)
        Me.ButtonItem96.Text = "Einstellungen"
        Me.ButtonItem96.Name = "ButtonItem96"
        Me.ItemPanel6.Items.Add(Me.ButtonItem96)
        Me.ButtonItem97.Text = "Einstellungen"
        Me.ButtonItem97.Name = "ButtonItem97"
        Me.ItemPanel6.Items.Add(Me.ButtonItem97)
        Me.ButtonItem155.Text = "Einstellungen"
        Me.ButtonItem155.Name = "ButtonItem155"
        Me.ItemPanel6.Items.Add(Me.ButtonItem155)
        Me.ButtonItem156.Text = "Kleiderstange"
        Me.ButtonItem156.Name = "ButtonItem156"
        Me.ItemPanel6.Items.Add(Me.ButtonItem156)
        Me.ButtonItem157.Text = "Schrank laden"
        Me.ButtonItem157.Name = "ButtonItem157"
        Me.ItemPanel6.Items.Add(Me.ButtonItem157)
        Me.ButtonItem99.Text = "Schrank speichern"
        Me.ButtonItem99.Name = "ButtonItem99"
        Me.ItemPanel6.Items.Add(Me.ButtonItem99)
        Me.ButtonItem158.Text = "Spanisch"
        Me.ButtonItem158.Name = "ButtonItem158"
        Me.ItemPanel6.Items.Add(Me.ButtonItem158)
        Me.ButtonItem159.Text = "Finnisch"
        Me.ButtonItem159.Name = "ButtonItem159"
        Me.ItemPanel6.Items.Add(Me.ButtonItem159)
        Me.ButtonItem160.Text = "Französisch"
        Me.ButtonItem160.Name = "ButtonItem160"
        Me.ItemPanel6.Items.Add(Me.ButtonItem160)
        Me.ButtonItem161.Text = "Italienisch"
        Me.ButtonItem161.Name = "ButtonItem161"
        Me.ItemPanel6.Items.Add(Me.ButtonItem161)
        Me.ButtonItem162.Text = "Niederländisch"
        Me.ButtonItem162.Name = "ButtonItem162"
        Me.ItemPanel6.Items.Add(Me.ButtonItem162)
        Me.ButtonItem163.Text = "Polnisch"
        Me.ButtonItem163.Name = "ButtonItem163"
        Me.ItemPanel6.Items.Add(Me.ButtonItem163)
        Me.ButtonItem164.Text = "Tschechisch"
        Me.ButtonItem164.Name = "ButtonItem164"
        Me.ItemPanel6.Items.Add(Me.ButtonItem164)
        Me.ButtonItem165.Text = "Ungarisch"
        Me.ButtonItem165.Name = "ButtonItem165"
        Me.ItemPanel6.Items.Add(Me.ButtonItem165)
        Me.ButtonItem166.Text = "Niederländisch (Belgien)"
        Me.ButtonItem166.Name = "ButtonItem166"
        Me.ItemPanel6.Items.Add(Me.ButtonItem166)
        Me.ButtonItem167.Text = "Türkisch"
        Me.ButtonItem167.Name = "ButtonItem167"
        Me.ItemPanel6.Items.Add(Me.ButtonItem167)
        Me.ButtonItem168.Text = "Lettisch"
        Me.ButtonItem168.Name = "ButtonItem168"
        Me.ItemPanel6.Items.Add(Me.ButtonItem168)
        Me.ButtonItem169.Text = "Serbisch"
        Me.ButtonItem169.Name = "ButtonItem169"
        Me.ItemPanel6.Items.Add(Me.ButtonItem169)
        Me.ButtonItem170.Text = "Slowenisch"
        Me.ButtonItem170.Name = "ButtonItem170"
        Me.ItemPanel6.Items.Add(Me.ButtonItem170)
        Me.ButtonItem171.Text = "Deutsch (Schweiz)"
        Me.ButtonItem171.Name = "ButtonItem171"
        Me.ItemPanel6.Items.Add(Me.ButtonItem171)
        Me.ButtonItem172.Text = "pCon.planner"
        Me.ButtonItem172.Name = "ButtonItem172"
        Me.ItemPanel6.Items.Add(Me.ButtonItem172)
        Me.ButtonItem173.Text = "Bulgarisch"
        Me.ButtonItem173.Name = "ButtonItem173"
        Me.ItemPanel6.Items.Add(Me.ButtonItem173)
        Me.TextBoxItem33.Name = "TextBoxItem33"
        Me.ItemPanel6.Items.Add(Me.TextBoxItem33)
        Me.TextBoxItem34.Name = "TextBoxItem34"
        Me.ItemPanel6.Items.Add(Me.TextBoxItem34)
        Me.TextBoxItem35.Name = "TextBoxItem35"
        Me.ItemPanel6.Items.Add(Me.TextBoxItem35)
        Me.TextBoxItem36.Name = "TextBoxItem36"
        Me.ItemPanel6.Items.Add(Me.TextBoxItem36)
        Me.RadialMenuRailTop.Text = "Traverse"
        Me.RadialMenuCabParts.Items.Add(Me.RadialMenuRailTop)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Location = New System.Drawing.Point(10, 70)
        Me.ComboBox1.Size = New System.Drawing.Size(140, 24)
        Me.Panel2.Controls.Add(Me.ComboBox1)
        Me.Slider1.Name = "Slider1"
        Me.Slider1.Location = New System.Drawing.Point(160, 70)
        Me.Slider1.Size = New System.Drawing.Size(140, 24)
        Me.Panel2.Controls.Add(Me.Slider1)
        Me.CheckBoxItem1.Text = "Kantenautomatik"
        Me.CheckBoxItem1.Name = "CheckBoxItem1"
        Me.ItemPanel6.Items.Add(Me.CheckBoxItem1)
        Me.ButtonItem174.Text = "Schiebetür"
        Me.ButtonItem174.Name = "ButtonItem174"
        Me.ItemPanel6.Items.Add(Me.ButtonItem174)
        Me.LabelItem13.Text = "Beschlag"
        Me.LabelItem13.Name = "LabelItem13"
        Me.ItemPanel6.Items.Add(Me.LabelItem13)
        Me.ComboBoxItem13.Name = "ComboBoxItem13"
        Me.ItemPanel6.Items.Add(Me.ComboBoxItem13)
        Me.ButtonItem175.Text = "Schiebetürbeschlag"
        Me.ButtonItem175.Name = "ButtonItem175"
        Me.ItemPanel6.Items.Add(Me.ButtonItem175)
        Me.ButtonItem98.Text = "ohne Funktion"
        Me.ButtonItem98.Name = "ButtonItem98"
        Me.ItemPanel6.Items.Add(Me.ButtonItem98)
        Me.ButtonItem176.Text = "Kopie"
        Me.ButtonItem176.Name = "ButtonItem176"
        Me.ItemPanel6.Items.Add(Me.ButtonItem176)
        Me.ButtonItem177.Text = "Import"
        Me.ButtonItem177.Name = "ButtonItem177"
        Me.ItemPanel6.Items.Add(Me.ButtonItem177)
        Me.ButtonItem178.Text = "Drucken"
        Me.ButtonItem178.Name = "ButtonItem178"
        Me.ItemPanel6.Items.Add(Me.ButtonItem178)
        Me.RadialMenuAddVertical.Text = "MittelSeite +1"
        Me.RadialMenuCabParts.Items.Add(Me.RadialMenuAddVertical)
        Me.RadialMenuRemoveV.Text = "MittelSeite -1"
        Me.RadialMenuCabParts.Items.Add(Me.RadialMenuRemoveV)
        Me.ButtonItem103.Text = "Traverse"
        Me.ButtonItem103.Name = "ButtonItem103"
        Me.ItemPanel6.Items.Add(Me.ButtonItem103)
        Me.CheckBoxItem4.Text = "Traverse vorne horizontal"
        Me.CheckBoxItem4.Name = "CheckBoxItem4"
        Me.ItemPanel6.Items.Add(Me.CheckBoxItem4)
        Me.CheckBoxItem5.Text = "Traverse vorne vertikal"
        Me.CheckBoxItem5.Name = "CheckBoxItem5"
        Me.ItemPanel6.Items.Add(Me.CheckBoxItem5)
        Me.CheckBoxItem6.Text = "Traverse vorne entfernen"
        Me.CheckBoxItem6.Name = "CheckBoxItem6"
        Me.ItemPanel6.Items.Add(Me.CheckBoxItem6)
        Me.CheckBoxItem7.Text = "Traverse hinten horizontal"
        Me.CheckBoxItem7.Name = "CheckBoxItem7"
        Me.ItemPanel6.Items.Add(Me.CheckBoxItem7)
        Me.CheckBoxItem8.Text = "Traverse hinten vertikal"
        Me.CheckBoxItem8.Name = "CheckBoxItem8"
        Me.ItemPanel6.Items.Add(Me.CheckBoxItem8)
        Me.CheckBoxItem9.Text = "Traverse hinten entfernen"
        Me.CheckBoxItem9.Name = "CheckBoxItem9"
        Me.ItemPanel6.Items.Add(Me.CheckBoxItem9)
        Me.TextBoxItem37.Name = "TextBoxItem37"
        Me.ItemPanel6.Items.Add(Me.TextBoxItem37)
        Me.CheckBoxItem2.Text = "Boden oben an Rückwand"
        Me.CheckBoxItem2.Name = "CheckBoxItem2"
        Me.ItemPanel6.Items.Add(Me.CheckBoxItem2)
        Me.CheckBoxItem3.Text = "Boden unten an Rückwand"
        Me.CheckBoxItem3.Name = "CheckBoxItem3"
        Me.ItemPanel6.Items.Add(Me.CheckBoxItem3)
        Me.TextBoxItem38.Name = "TextBoxItem38"
        Me.ItemPanel6.Items.Add(Me.TextBoxItem38)
        Me.ButtonItem134.Text = "Vorn"
        Me.ButtonItem134.Name = "ButtonItem134"
        Me.ItemPanel6.Items.Add(Me.ButtonItem134)
        Me.ButtonItem136.Text = "Hinten"
        Me.ButtonItem136.Name = "ButtonItem136"
        Me.ItemPanel6.Items.Add(Me.ButtonItem136)
        Me.RadialMenuCabMoveXY.Text = "Frei verschieben"
        Me.RadialMenuCabParts.Items.Add(Me.RadialMenuCabMoveXY)
        Me.RadialMenuAngle.Text = "Drehwinkel"
        Me.RadialMenuCabParts.Items.Add(Me.RadialMenuAngle)
        Me.RadialMenuDistLeft.Text = "Abstand links"
        Me.RadialMenuCabParts.Items.Add(Me.RadialMenuDistLeft)
        Me.RadialMenuDistBack.Text = "Abstand hinten"
        Me.RadialMenuCabParts.Items.Add(Me.RadialMenuDistBack)
        Me.RadialMenuDistBottom.Text = "Abstand unten"
        Me.RadialMenuCabParts.Items.Add(Me.RadialMenuDistBottom)
        Me.MetroTabPanel7.Name = "MetroTabPanel7"
        Me.MetroShell1.Controls.Add(Me.MetroTabPanel7)
        Me.MetroTabItem7.Text = "RAUM"
        Me.MetroShell1.Items.Add(Me.MetroTabItem7)
        Me.MetroTabItem7.Panel = Me.MetroTabPanel7
        Me.ItemPanel7.Name = "ItemPanel7"
        Me.ItemPanel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.ItemPanel7.Height = 120
        Me.MetroTabPanel7.Controls.Add(Me.ItemPanel7)
        Me.ButtonItem137.Text = "Raum"
        Me.ButtonItem137.Name = "ButtonItem137"
        Me.ItemPanel7.Items.Add(Me.ButtonItem137)
        Me.TextBoxItem39.Name = "TextBoxItem39"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem39)
        Me.TextBoxItem40.Name = "TextBoxItem40"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem40)
        Me.TextBoxItem41.Name = "TextBoxItem41"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem41)
        Me.ButtonItem143.Text = "ohne Funktion"
        Me.ButtonItem143.Name = "ButtonItem143"
        Me.ItemPanel7.Items.Add(Me.ButtonItem143)
        Me.ButtonItem181.Text = "Fenster"
        Me.ButtonItem181.Name = "ButtonItem181"
        Me.ItemPanel7.Items.Add(Me.ButtonItem181)
        Me.TextBoxItem44.Name = "TextBoxItem44"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem44)
        Me.TextBoxItem48.Name = "TextBoxItem48"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem48)
        Me.TextBoxItem43.Name = "TextBoxItem43"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem43)
        Me.TextBoxItem45.Name = "TextBoxItem45"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem45)
        Me.ButtonItem188.Text = "ohne Funktion"
        Me.ButtonItem188.Name = "ButtonItem188"
        Me.ItemPanel7.Items.Add(Me.ButtonItem188)
        Me.ButtonItem191.Text = "Mauervorsprung"
        Me.ButtonItem191.Name = "ButtonItem191"
        Me.ItemPanel7.Items.Add(Me.ButtonItem191)
        Me.ButtonItem192.Text = "Mauervorsprung"
        Me.ButtonItem192.Name = "ButtonItem192"
        Me.ItemPanel7.Items.Add(Me.ButtonItem192)
        Me.ButtonItem197.Text = "ohne Funktion"
        Me.ButtonItem197.Name = "ButtonItem197"
        Me.ItemPanel7.Items.Add(Me.ButtonItem197)
        Me.ButtonItem139.Text = "Hilfe"
        Me.ButtonItem139.Name = "ButtonItem139"
        Me.ItemPanel7.Items.Add(Me.ButtonItem139)
        Me.ButtonItem140.Text = "Tür"
        Me.ButtonItem140.Name = "ButtonItem140"
        Me.ItemPanel7.Items.Add(Me.ButtonItem140)
        Me.TextBoxItem42.Name = "TextBoxItem42"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem42)
        Me.TextBoxItem46.Name = "TextBoxItem46"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem46)
        Me.TextBoxItem47.Name = "TextBoxItem47"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem47)
        Me.ButtonItem142.Text = "ohne Funktion"
        Me.ButtonItem142.Name = "ButtonItem142"
        Me.ItemPanel7.Items.Add(Me.ButtonItem142)
        Me.TextBoxItem49.Name = "TextBoxItem49"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem49)
        Me.TextBoxItem50.Name = "TextBoxItem50"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem50)
        Me.TextBoxItem51.Name = "TextBoxItem51"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem51)
        Me.TextBoxItem52.Name = "TextBoxItem52"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem52)
        Me.TextBoxItem53.Name = "TextBoxItem53"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem53)
        Me.TextBoxItem54.Name = "TextBoxItem54"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem54)
        Me.TextBoxItem55.Name = "TextBoxItem55"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem55)
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemPanel7.Items.Add(Me.ItemContainer2)
        Me.CheckBoxItem10.Text = "Decke ausblenden"
        Me.CheckBoxItem10.Name = "CheckBoxItem10"
        Me.ItemPanel7.Items.Add(Me.CheckBoxItem10)
        Me.CheckBoxItem11.Text = "Fussboden ausblenden"
        Me.CheckBoxItem11.Name = "CheckBoxItem11"
        Me.ItemPanel7.Items.Add(Me.CheckBoxItem11)
        Me.CheckBoxItem12.Text = "Wand links ausblenden"
        Me.CheckBoxItem12.Name = "CheckBoxItem12"
        Me.ItemPanel7.Items.Add(Me.CheckBoxItem12)
        Me.CheckBoxItem13.Text = "Wand mitte ausblenden"
        Me.CheckBoxItem13.Name = "CheckBoxItem13"
        Me.ItemPanel7.Items.Add(Me.CheckBoxItem13)
        Me.CheckBoxItem14.Text = "Wand rechts ausblenden"
        Me.CheckBoxItem14.Name = "CheckBoxItem14"
        Me.ItemPanel7.Items.Add(Me.CheckBoxItem14)
        Me.RadialMenuRoomElements.Name = "RadialMenuRoomElements"
        Me.RadialMenuRoomElements.Location = New System.Drawing.Point(10, 10)
        Me.MetroTabPanel7.Controls.Add(Me.RadialMenuRoomElements)
        Me.RadialMenuRoomElementDistLeft.Text = "Abstand links"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuRoomElementDistLeft)
        Me.RadialMenuRoomElementDistBottom.Text = "Abstand unten"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuRoomElementDistBottom)
        Me.RadialMenuRoomElementsWidth.Text = "Breite"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuRoomElementsWidth)
        Me.RadialMenuRoomElementHeight.Text = "Höhe"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuRoomElementHeight)
        Me.RadialMenuRoomElementDelete.Text = "Löschen"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuRoomElementDelete)
        Me.RadialMenuRoomElementHelp.Text = "Hilfe"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuRoomElementHelp)
        Me.RadialMenuRoomElementDepth.Text = "Tiefe"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuRoomElementDepth)
        Me.CheckBoxItem15.Text = "Verblenden"
        Me.CheckBoxItem15.Name = "CheckBoxItem15"
        Me.ItemPanel7.Items.Add(Me.CheckBoxItem15)
        Me.ItemContainer3.Name = "ItemContainer3"
        Me.ItemPanel7.Items.Add(Me.ItemContainer3)
        Me.CheckBoxItem16.Text = "Automatisch aufteilen"
        Me.CheckBoxItem16.Name = "CheckBoxItem16"
        Me.ItemPanel7.Items.Add(Me.CheckBoxItem16)
        Me.LabelItem14.Text = "Max. Abstand"
        Me.LabelItem14.Name = "LabelItem14"
        Me.ItemPanel7.Items.Add(Me.LabelItem14)
        Me.TextBoxItem56.Name = "TextBoxItem56"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem56)
        Me.LabelItem15.Text = "Min. Höhe"
        Me.LabelItem15.Name = "LabelItem15"
        Me.ItemPanel7.Items.Add(Me.LabelItem15)
        Me.TextBoxItem57.Name = "TextBoxItem57"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem57)
        Me.RadialMenuFrontDelete.Text = "Löschen"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuFrontDelete)
        Me.RadialMenuAreaCopy.Text = "Kopieren"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuAreaCopy)
        Me.RadialMenuAreaPaste.Text = "Einfügen"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuAreaPaste)
        Me.CheckBoxItem17.Text = "Frontbündig"
        Me.CheckBoxItem17.Name = "CheckBoxItem17"
        Me.ItemPanel7.Items.Add(Me.CheckBoxItem17)
        Me.ButtonItem179.Text = "Blende oben"
        Me.ButtonItem179.Name = "ButtonItem179"
        Me.ItemPanel7.Items.Add(Me.ButtonItem179)
        Me.ButtonItem180.Text = "keine Blende"
        Me.ButtonItem180.Name = "ButtonItem180"
        Me.ItemPanel7.Items.Add(Me.ButtonItem180)
        Me.ButtonItem182.Text = "Sichtseite"
        Me.ButtonItem182.Name = "ButtonItem182"
        Me.ItemPanel7.Items.Add(Me.ButtonItem182)
        Me.TextBoxItem58.Name = "TextBoxItem58"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem58)
        Me.TextBoxItem59.Name = "TextBoxItem59"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem59)
        Me.TextBoxItem60.Name = "TextBoxItem60"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem60)
        Me.TextBoxItem61.Name = "TextBoxItem61"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem61)
        Me.ButtonItem184.Text = "Links"
        Me.ButtonItem184.Name = "ButtonItem184"
        Me.ItemPanel7.Items.Add(Me.ButtonItem184)
        Me.TextBoxItem62.Name = "TextBoxItem62"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem62)
        Me.TextBoxItem63.Name = "TextBoxItem63"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem63)
        Me.CheckBoxItem18.Text = "Auf Sockel"
        Me.CheckBoxItem18.Name = "CheckBoxItem18"
        Me.ItemPanel7.Items.Add(Me.CheckBoxItem18)
        Me.ButtonItem185.Text = "ohne Funktion"
        Me.ButtonItem185.Name = "ButtonItem185"
        Me.ItemPanel7.Items.Add(Me.ButtonItem185)
        Me.LabelItem16.Text = "Verbinder"
        Me.LabelItem16.Name = "LabelItem16"
        Me.ItemPanel7.Items.Add(Me.LabelItem16)
        Me.ComboBoxItem14.Name = "ComboBoxItem14"
        Me.ItemPanel7.Items.Add(Me.ComboBoxItem14)
        Me.ButtonItem186.Text = "Einstellungen"
        Me.ButtonItem186.Name = "ButtonItem186"
        Me.ItemPanel7.Items.Add(Me.ButtonItem186)
        Me.ButtonItem187.Text = "Alle Schränke"
        Me.ButtonItem187.Name = "ButtonItem187"
        Me.ItemPanel7.Items.Add(Me.ButtonItem187)
        Me.ButtonItem183.Text = "Blende oben"
        Me.ButtonItem183.Name = "ButtonItem183"
        Me.ItemPanel7.Items.Add(Me.ButtonItem183)
        Me.ButtonItem189.Text = "keine Blende"
        Me.ButtonItem189.Name = "ButtonItem189"
        Me.ItemPanel7.Items.Add(Me.ButtonItem189)
        Me.ButtonItem190.Text = "Sichtseite"
        Me.ButtonItem190.Name = "ButtonItem190"
        Me.ItemPanel7.Items.Add(Me.ButtonItem190)
        Me.TextBoxItem64.Name = "TextBoxItem64"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem64)
        Me.TextBoxItem65.Name = "TextBoxItem65"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem65)
        Me.TextBoxItem66.Name = "TextBoxItem66"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem66)
        Me.TextBoxItem67.Name = "TextBoxItem67"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem67)
        Me.ButtonItem193.Text = "Rechts"
        Me.ButtonItem193.Name = "ButtonItem193"
        Me.ItemPanel7.Items.Add(Me.ButtonItem193)
        Me.TextBoxItem68.Name = "TextBoxItem68"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem68)
        Me.TextBoxItem69.Name = "TextBoxItem69"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem69)
        Me.CheckBoxItem19.Text = "Auf Sockel"
        Me.CheckBoxItem19.Name = "CheckBoxItem19"
        Me.ItemPanel7.Items.Add(Me.CheckBoxItem19)
        Me.ButtonItem194.Text = "ohne Funktion"
        Me.ButtonItem194.Name = "ButtonItem194"
        Me.ItemPanel7.Items.Add(Me.ButtonItem194)
        Me.LabelItem17.Text = "Verbinder"
        Me.LabelItem17.Name = "LabelItem17"
        Me.ItemPanel7.Items.Add(Me.LabelItem17)
        Me.ComboBoxItem15.Name = "ComboBoxItem15"
        Me.ItemPanel7.Items.Add(Me.ComboBoxItem15)
        Me.ButtonItem195.Text = "Einstellungen"
        Me.ButtonItem195.Name = "ButtonItem195"
        Me.ItemPanel7.Items.Add(Me.ButtonItem195)
        Me.ButtonItem196.Text = "Alle Schränke"
        Me.ButtonItem196.Name = "ButtonItem196"
        Me.ItemPanel7.Items.Add(Me.ButtonItem196)
        Me.RadialMenuOverlapTop.Text = "Überstand"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuOverlapTop)
        Me.RadialMenuOverlapTopBack.Text = "Überstand hinten"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuOverlapTopBack)
        Me.RadialMenuOverlapSide.Text = "Überstand"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuOverlapSide)
        Me.CheckBoxItem20.Text = "Vorne"
        Me.CheckBoxItem20.Name = "CheckBoxItem20"
        Me.ItemPanel7.Items.Add(Me.CheckBoxItem20)
        Me.CheckBoxItem21.Text = "Hinten"
        Me.CheckBoxItem21.Name = "CheckBoxItem21"
        Me.ItemPanel7.Items.Add(Me.CheckBoxItem21)
        Me.CheckBoxItem22.Text = "Vorne"
        Me.CheckBoxItem22.Name = "CheckBoxItem22"
        Me.ItemPanel7.Items.Add(Me.CheckBoxItem22)
        Me.CheckBoxItem23.Text = "Hinten"
        Me.CheckBoxItem23.Name = "CheckBoxItem23"
        Me.ItemPanel7.Items.Add(Me.CheckBoxItem23)
        Me.CheckBoxItem24.Text = "Links"
        Me.CheckBoxItem24.Name = "CheckBoxItem24"
        Me.ItemPanel7.Items.Add(Me.CheckBoxItem24)
        Me.CheckBoxItem25.Text = "Rechts"
        Me.CheckBoxItem25.Name = "CheckBoxItem25"
        Me.ItemPanel7.Items.Add(Me.CheckBoxItem25)
        Me.ButtonItem198.Text = "Standard speichern"
        Me.ButtonItem198.Name = "ButtonItem198"
        Me.ItemPanel7.Items.Add(Me.ButtonItem198)
        Me.ButtonItem199.Text = "Rückladen"
        Me.ButtonItem199.Name = "ButtonItem199"
        Me.ItemPanel7.Items.Add(Me.ButtonItem199)
        Me.ComboBoxItem16.Name = "ComboBoxItem16"
        Me.ItemPanel7.Items.Add(Me.ComboBoxItem16)
        Me.TextBoxItem70.Name = "TextBoxItem70"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem70)
        Me.TextBoxItem71.Name = "TextBoxItem71"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem71)
        Me.ButtonItem200.Text = "Klappe"
        Me.ButtonItem200.Name = "ButtonItem200"
        Me.ItemPanel7.Items.Add(Me.ButtonItem200)
        Me.ButtonItem202.Text = "Klappe oben"
        Me.ButtonItem202.Name = "ButtonItem202"
        Me.ItemPanel7.Items.Add(Me.ButtonItem202)
        Me.ButtonItem204.Text = "Klappe unten"
        Me.ButtonItem204.Name = "ButtonItem204"
        Me.ItemPanel7.Items.Add(Me.ButtonItem204)
        Me.ButtonItem203.Text = "Faltlappe"
        Me.ButtonItem203.Name = "ButtonItem203"
        Me.ItemPanel7.Items.Add(Me.ButtonItem203)
        Me.LabelItem18.Text = "Beschlag"
        Me.LabelItem18.Name = "LabelItem18"
        Me.ItemPanel7.Items.Add(Me.LabelItem18)
        Me.ComboBoxItem6.Name = "ComboBoxItem6"
        Me.ItemPanel7.Items.Add(Me.ComboBoxItem6)
        Me.ButtonItem201.Text = "Klappenbeschlag"
        Me.ButtonItem201.Name = "ButtonItem201"
        Me.ItemPanel7.Items.Add(Me.ButtonItem201)
        Me.CheckBoxItem26.Text = "Alle Teile der Gruppe (Korpus/Front)"
        Me.CheckBoxItem26.Name = "CheckBoxItem26"
        Me.ItemPanel7.Items.Add(Me.CheckBoxItem26)
        Me.CheckBoxItem27.Text = "Alle Schränke"
        Me.CheckBoxItem27.Name = "CheckBoxItem27"
        Me.ItemPanel7.Items.Add(Me.CheckBoxItem27)
        Me.TextBoxItem73.Name = "TextBoxItem73"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem73)
        Me.TextBoxItem72.Name = "TextBoxItem72"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem72)
        Me.TextBoxItem74.Name = "TextBoxItem74"
        Me.ItemPanel7.Items.Add(Me.TextBoxItem74)
        Me.ButtonItem205.Text = "Ofen"
        Me.ButtonItem205.Name = "ButtonItem205"
        Me.ItemPanel7.Items.Add(Me.ButtonItem205)
        Me.ButtonItem206.Text = "Ofen"
        Me.ButtonItem206.Name = "ButtonItem206"
        Me.ItemPanel7.Items.Add(Me.ButtonItem206)
        Me.ButtonItem207.Text = "Mikrowelle"
        Me.ButtonItem207.Name = "ButtonItem207"
        Me.ItemPanel7.Items.Add(Me.ButtonItem207)
        Me.ButtonItem208.Text = "Spülmaschine"
        Me.ButtonItem208.Name = "ButtonItem208"
        Me.ItemPanel7.Items.Add(Me.ButtonItem208)
        Me.ButtonItem209.Text = "Kühlschrank"
        Me.ButtonItem209.Name = "ButtonItem209"
        Me.ItemPanel7.Items.Add(Me.ButtonItem209)
        Me.ButtonItem210.Text = "Lizenzen"
        Me.ButtonItem210.Name = "ButtonItem210"
        Me.ItemPanel7.Items.Add(Me.ButtonItem210)
        Me.ButtonX1.Text = "Material"
        Me.ButtonX1.Name = "ButtonX1"
        Me.ButtonX1.Location = New System.Drawing.Point(160, 10)
        Me.ButtonX1.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel7.Controls.Add(Me.ButtonX1)
        Me.ButtonItem211.Text = "ohne Funktion"
        Me.ButtonItem211.Name = "ButtonItem211"
        Me.ItemPanel7.Items.Add(Me.ButtonItem211)
        Me.MetroTabPanel8.Name = "MetroTabPanel8"
        Me.MetroShell1.Controls.Add(Me.MetroTabPanel8)
        Me.ItemPanel8.Name = "ItemPanel8"
        Me.ItemPanel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.ItemPanel8.Height = 120
        Me.MetroTabPanel8.Controls.Add(Me.ItemPanel8)
        Me.ButtonItem212.Text = "Lizenzen"
        Me.ButtonItem212.Name = "ButtonItem212"
        Me.ItemPanel8.Items.Add(Me.ButtonItem212)
        Me.ButtonItem213.Text = "Webformular"
        Me.ButtonItem213.Name = "ButtonItem213"
        Me.ItemPanel8.Items.Add(Me.ButtonItem213)
        Me.ButtonItem218.Text = "TeamViewer"
        Me.ButtonItem218.Name = "ButtonItem218"
        Me.ItemPanel8.Items.Add(Me.ButtonItem218)
        Me.ButtonItem215.Text = "Kostenlose Tutorials"
        Me.ButtonItem215.Name = "ButtonItem215"
        Me.ItemPanel8.Items.Add(Me.ButtonItem215)
        Me.ButtonItem216.Text = "www.partner.example"
        Me.ButtonItem216.Name = "ButtonItem216"
        Me.ItemPanel8.Items.Add(Me.ButtonItem216)
        Me.ButtonItem217.Text = "Impressum"
        Me.ButtonItem217.Name = "ButtonItem217"
        Me.ItemPanel8.Items.Add(Me.ButtonItem217)
        Me.MetroTabItem8.Text = "HILFE"
        Me.MetroShell1.Items.Add(Me.MetroTabItem8)
        Me.MetroTabItem8.Panel = Me.MetroTabPanel8
        Me.ButtonItem214.Text = "Installation"
        Me.ButtonItem214.Name = "ButtonItem214"
        Me.ItemPanel8.Items.Add(Me.ButtonItem214)
        Me.ButtonItem220.Text = "Bedienung"
        Me.ButtonItem220.Name = "ButtonItem220"
        Me.ItemPanel8.Items.Add(Me.ButtonItem220)
        Me.ButtonItem219.Text = "Erste Schritte"
        Me.ButtonItem219.Name = "ButtonItem219"
        Me.ItemPanel8.Items.Add(Me.ButtonItem219)
        Me.ButtonItem221.Text = "Reiter"
        Me.ButtonItem221.Name = "ButtonItem221"
        Me.ItemPanel8.Items.Add(Me.ButtonItem221)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Location = New System.Drawing.Point(10, 10)
        Me.ComboBox2.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.ComboBox2)
        Me.Button1.Text = "ohne Funktion"
        Me.Button1.Name = "Button1"
        Me.Button1.Location = New System.Drawing.Point(160, 10)
        Me.Button1.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.Button1)
        Me.LabelX1.Text = ""
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Location = New System.Drawing.Point(310, 10)
        Me.LabelX1.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.LabelX1)
        Me.Button2.Text = "ohne Funktion"
        Me.Button2.Name = "Button2"
        Me.Button2.Location = New System.Drawing.Point(460, 10)
        Me.Button2.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.Button2)
        Me.ButtonItem222.Text = "Facebook Supportgruppe"
        Me.ButtonItem222.Name = "ButtonItem222"
        Me.ItemPanel8.Items.Add(Me.ButtonItem222)
        Me.TextBoxItem75.Name = "TextBoxItem75"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem75)
        Me.ButtonItem223.Text = "Stichwort Suchen"
        Me.ButtonItem223.Name = "ButtonItem223"
        Me.ItemPanel8.Items.Add(Me.ButtonItem223)
        Me.ButtonItem224.Text = "Handbuch (pdf)"
        Me.ButtonItem224.Name = "ButtonItem224"
        Me.ItemPanel8.Items.Add(Me.ButtonItem224)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Location = New System.Drawing.Point(610, 10)
        Me.ListBox1.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.ListBox1)
        Me.LabelX2.Text = "Dicke"
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Location = New System.Drawing.Point(10, 40)
        Me.LabelX2.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.LabelX2)
        Me.TextBoxX1.Name = "TextBoxX1"
        Me.TextBoxX1.Location = New System.Drawing.Point(160, 40)
        Me.TextBoxX1.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.TextBoxX1)
        Me.ButtonItem225.Text = "Herd"
        Me.ButtonItem225.Name = "ButtonItem225"
        Me.ItemPanel8.Items.Add(Me.ButtonItem225)
        Me.ButtonItem226.Text = "Spüle"
        Me.ButtonItem226.Name = "ButtonItem226"
        Me.ItemPanel8.Items.Add(Me.ButtonItem226)
        Me.Button3.Text = "Stückliste exportieren"
        Me.Button3.Name = "Button3"
        Me.Button3.Location = New System.Drawing.Point(310, 40)
        Me.Button3.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.Button3)
        Me.Button4.Text = "Zuschnitt optimieren"
        Me.Button4.Name = "Button4"
        Me.Button4.Location = New System.Drawing.Point(460, 40)
        Me.Button4.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.Button4)
        Me.ButtonItem227.Text = "Export 2D"
        Me.ButtonItem227.Name = "ButtonItem227"
        Me.ItemPanel8.Items.Add(Me.ButtonItem227)
        Me.ButtonItem228.Text = "Front"
        Me.ButtonItem228.Name = "ButtonItem228"
        Me.ItemPanel8.Items.Add(Me.ButtonItem228)
        Me.ButtonItem229.Text = "Top"
        Me.ButtonItem229.Name = "ButtonItem229"
        Me.ItemPanel8.Items.Add(Me.ButtonItem229)
        Me.CheckBoxItem28.Text = "Sockelfüße"
        Me.CheckBoxItem28.Name = "CheckBoxItem28"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem28)
        Me.ButtonItem230.Text = "Projekt Download"
        Me.ButtonItem230.Name = "ButtonItem230"
        Me.ItemPanel8.Items.Add(Me.ButtonItem230)
        Me.Button5.Text = "CNC"
        Me.Button5.Name = "Button5"
        Me.Button5.Location = New System.Drawing.Point(610, 40)
        Me.Button5.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.Button5)
        Me.Button6.Text = "ohne Funktion"
        Me.Button6.Name = "Button6"
        Me.Button6.Location = New System.Drawing.Point(10, 70)
        Me.Button6.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.Button6)
        Me.CheckBoxItem29.Text = "Nur selektiertes Teil"
        Me.CheckBoxItem29.Name = "CheckBoxItem29"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem29)
        Me.ButtonItem231.Text = "Sockelfussbeschlag"
        Me.ButtonItem231.Name = "ButtonItem231"
        Me.ItemPanel8.Items.Add(Me.ButtonItem231)
        Me.ComboBoxItem17.Name = "ComboBoxItem17"
        Me.ItemPanel8.Items.Add(Me.ComboBoxItem17)
        Me.TextBoxItem76.Name = "TextBoxItem76"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem76)
        Me.ButtonItem232.Text = "Projekt 1"
        Me.ButtonItem232.Name = "ButtonItem232"
        Me.ItemPanel8.Items.Add(Me.ButtonItem232)
        Me.ButtonItem233.Text = "Projekt 2"
        Me.ButtonItem233.Name = "ButtonItem233"
        Me.ItemPanel8.Items.Add(Me.ButtonItem233)
        Me.ButtonItem234.Text = "Projekt 3"
        Me.ButtonItem234.Name = "ButtonItem234"
        Me.ItemPanel8.Items.Add(Me.ButtonItem234)
        Me.ButtonItem235.Text = "Projekt 4"
        Me.ButtonItem235.Name = "ButtonItem235"
        Me.ItemPanel8.Items.Add(Me.ButtonItem235)
        Me.ButtonItem236.Text = "Projekt 5"
        Me.ButtonItem236.Name = "ButtonItem236"
        Me.ItemPanel8.Items.Add(Me.ButtonItem236)
        Me.ButtonItem237.Text = "Poster"
        Me.ButtonItem237.Name = "ButtonItem237"
        Me.ItemPanel8.Items.Add(Me.ButtonItem237)
        Me.TextBoxItem77.Name = "TextBoxItem77"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem77)
        Me.TextBoxItem78.Name = "TextBoxItem78"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem78)
        Me.TextBoxItem79.Name = "TextBoxItem79"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem79)
        Me.TextBoxItem80.Name = "TextBoxItem80"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem80)
        Me.ButtonItem238.Text = "ohne Funktion"
        Me.ButtonItem238.Name = "ButtonItem238"
        Me.ItemPanel8.Items.Add(Me.ButtonItem238)
        Me.CheckBoxItem30.Text = "Materialset tauschen"
        Me.CheckBoxItem30.Name = "CheckBoxItem30"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem30)
        Me.CheckBoxItem35.Text = "Vorne"
        Me.CheckBoxItem35.Name = "CheckBoxItem35"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem35)
        Me.CheckBoxItem36.Text = "Hinten"
        Me.CheckBoxItem36.Name = "CheckBoxItem36"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem36)
        Me.CheckBoxItem31.Text = "Vorne"
        Me.CheckBoxItem31.Name = "CheckBoxItem31"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem31)
        Me.CheckBoxItem32.Text = "Hinten"
        Me.CheckBoxItem32.Name = "CheckBoxItem32"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem32)
        Me.CheckBoxItem33.Text = "Links"
        Me.CheckBoxItem33.Name = "CheckBoxItem33"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem33)
        Me.CheckBoxItem34.Text = "Rechts"
        Me.CheckBoxItem34.Name = "CheckBoxItem34"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem34)
        Me.TextBoxItem81.Name = "TextBoxItem81"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem81)
        Me.TextBoxItem82.Name = "TextBoxItem82"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem82)
        Me.TextBoxItem83.Name = "TextBoxItem83"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem83)
        Me.TextBoxItem84.Name = "TextBoxItem84"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem84)
        Me.CheckBoxItem37.Text = "Bohrungen"
        Me.CheckBoxItem37.Name = "CheckBoxItem37"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem37)
        Me.RadialMenuDeleteWithMS.Text = "Löschen"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuDeleteWithMS)
        Me.TextBoxItem85.Name = "TextBoxItem85"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem85)
        Me.TextBoxItem86.Name = "TextBoxItem86"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem86)
        Me.CheckBoxItem38.Text = "Griff links"
        Me.CheckBoxItem38.Name = "CheckBoxItem38"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem38)
        Me.CheckBoxItem39.Text = "Griff rechts"
        Me.CheckBoxItem39.Name = "CheckBoxItem39"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem39)
        Me.ButtonItem239.Text = "Dunstabzug"
        Me.ButtonItem239.Name = "ButtonItem239"
        Me.ItemPanel8.Items.Add(Me.ButtonItem239)
        Me.ComboBoxEx1.Name = "ComboBoxEx1"
        Me.ComboBoxEx1.Location = New System.Drawing.Point(160, 70)
        Me.ComboBoxEx1.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.ComboBoxEx1)
        Me.ButtonItem240.Text = "Bohrmuster"
        Me.ButtonItem240.Name = "ButtonItem240"
        Me.ItemPanel8.Items.Add(Me.ButtonItem240)
        Me.ComboBoxItem18.Name = "ComboBoxItem18"
        Me.ItemPanel8.Items.Add(Me.ComboBoxItem18)
        Me.ButtonItem242.Text = "Bohrmuster"
        Me.ButtonItem242.Name = "ButtonItem242"
        Me.ItemPanel8.Items.Add(Me.ButtonItem242)
        Me.LabelItem19.Text = "Hängeschrank"
        Me.LabelItem19.Name = "LabelItem19"
        Me.ItemPanel8.Items.Add(Me.LabelItem19)
        Me.ComboBoxItem19.Name = "ComboBoxItem19"
        Me.ItemPanel8.Items.Add(Me.ComboBoxItem19)
        Me.ButtonItem241.Text = "Bohrmuster"
        Me.ButtonItem241.Name = "ButtonItem241"
        Me.ItemPanel8.Items.Add(Me.ButtonItem241)
        Me.LabelItem20.Text = "Schloss"
        Me.LabelItem20.Name = "LabelItem20"
        Me.ItemPanel8.Items.Add(Me.LabelItem20)
        Me.ComboBoxItem20.Name = "ComboBoxItem20"
        Me.ItemPanel8.Items.Add(Me.ComboBoxItem20)
        Me.ButtonItem243.Text = "Bohrmuster"
        Me.ButtonItem243.Name = "ButtonItem243"
        Me.ItemPanel8.Items.Add(Me.ButtonItem243)
        Me.CheckBoxItem40.Text = "Schloss"
        Me.CheckBoxItem40.Name = "CheckBoxItem40"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem40)
        Me.CheckBoxItem41.Text = "Schloss links"
        Me.CheckBoxItem41.Name = "CheckBoxItem41"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem41)
        Me.CheckBoxItem42.Text = "Schloss rechts"
        Me.CheckBoxItem42.Name = "CheckBoxItem42"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem42)
        Me.ButtonItem147.Text = "Alle Schränke"
        Me.ButtonItem147.Name = "ButtonItem147"
        Me.ItemPanel8.Items.Add(Me.ButtonItem147)
        Me.ButtonItem145.Text = "ohne Funktion"
        Me.ButtonItem145.Name = "ButtonItem145"
        Me.ItemPanel8.Items.Add(Me.ButtonItem145)
        Me.ButtonItem146.Text = "Alle Schränke"
        Me.ButtonItem146.Name = "ButtonItem146"
        Me.ItemPanel8.Items.Add(Me.ButtonItem146)
        Me.ButtonItem148.Text = "Seite"
        Me.ButtonItem148.Name = "ButtonItem148"
        Me.ItemPanel8.Items.Add(Me.ButtonItem148)
        Me.ButtonItem149.Text = "Ansichten"
        Me.ButtonItem149.Name = "ButtonItem149"
        Me.ItemPanel8.Items.Add(Me.ButtonItem149)
        Me.ButtonItem244.Text = "Steckdose"
        Me.ButtonItem244.Name = "ButtonItem244"
        Me.ItemPanel8.Items.Add(Me.ButtonItem244)
        Me.CheckBoxItem43.Text = "Ausschnitt berechnen"
        Me.CheckBoxItem43.Name = "CheckBoxItem43"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem43)
        Me.ButtonItem245.Text = "Tasche"
        Me.ButtonItem245.Name = "ButtonItem245"
        Me.ItemPanel8.Items.Add(Me.ButtonItem245)
        Me.TextBoxItem87.Name = "TextBoxItem87"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem87)
        Me.CheckBoxX1.Text = "ohne Funktion"
        Me.CheckBoxX1.Name = "CheckBoxX1"
        Me.CheckBoxX1.Location = New System.Drawing.Point(310, 70)
        Me.CheckBoxX1.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.CheckBoxX1)
        Me.CheckBoxItem44.Text = "Sockelleiste"
        Me.CheckBoxItem44.Name = "CheckBoxItem44"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem44)
        Me.TextBoxItem88.Name = "TextBoxItem88"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem88)
        Me.TextBoxItem89.Name = "TextBoxItem89"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem89)
        Me.TextBoxItem90.Name = "TextBoxItem90"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem90)
        Me.TextBoxItem91.Name = "TextBoxItem91"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem91)
        Me.CheckBoxItem45.Text = "Ausschnitt berechnen"
        Me.CheckBoxItem45.Name = "CheckBoxItem45"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem45)
        Me.TextBoxItem92.Name = "TextBoxItem92"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem92)
        Me.TextBoxItem93.Name = "TextBoxItem93"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem93)
        Me.CheckBoxItem46.Text = "Automatisch auf Updates prüfen"
        Me.CheckBoxItem46.Name = "CheckBoxItem46"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem46)
        Me.ButtonItem246.Text = "ohne Funktion"
        Me.ButtonItem246.Name = "ButtonItem246"
        Me.ItemPanel8.Items.Add(Me.ButtonItem246)
        Me.CheckBoxX2.Text = "Fronten gleich breit"
        Me.CheckBoxX2.Name = "CheckBoxX2"
        Me.CheckBoxX2.Location = New System.Drawing.Point(460, 70)
        Me.CheckBoxX2.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.CheckBoxX2)
        Me.ButtonItem22.Text = "Bestellen"
        Me.ButtonItem22.Name = "ButtonItem22"
        Me.ItemPanel8.Items.Add(Me.ButtonItem22)
        Me.CheckBoxItem47.Text = "Blende an Decke"
        Me.CheckBoxItem47.Name = "CheckBoxItem47"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem47)
        Me.ButtonItem23.Text = "Versionshistorie"
        Me.ButtonItem23.Name = "ButtonItem23"
        Me.ItemPanel8.Items.Add(Me.ButtonItem23)
        Me.CheckBoxX3.Text = "Gedreht"
        Me.CheckBoxX3.Name = "CheckBoxX3"
        Me.CheckBoxX3.Location = New System.Drawing.Point(610, 70)
        Me.CheckBoxX3.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.CheckBoxX3)
        Me.LabelX3.Text = "Wählen Sie unten das gewünschte Layout aus um eine Stückliste anzuzeigen."
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Location = New System.Drawing.Point(10, 100)
        Me.LabelX3.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.LabelX3)
        Me.ButtonX2.Text = "Daten-Export<<<<<"
        Me.ButtonX2.Name = "ButtonX2"
        Me.ButtonX2.Location = New System.Drawing.Point(160, 100)
        Me.ButtonX2.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.ButtonX2)
        Me.ButtonX3.Text = "Aktualisieren"
        Me.ButtonX3.Name = "ButtonX3"
        Me.ButtonX3.Location = New System.Drawing.Point(310, 100)
        Me.ButtonX3.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.ButtonX3)
        Me.CheckBoxItem48.Text = "Blende"
        Me.CheckBoxItem48.Name = "CheckBoxItem48"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem48)
        Me.TextBoxX5.Name = "TextBoxX5"
        Me.TextBoxX5.Location = New System.Drawing.Point(460, 100)
        Me.TextBoxX5.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.TextBoxX5)
        Me.TextBoxX4.Name = "TextBoxX4"
        Me.TextBoxX4.Location = New System.Drawing.Point(610, 100)
        Me.TextBoxX4.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.TextBoxX4)
        Me.TextBoxX3.Name = "TextBoxX3"
        Me.TextBoxX3.Location = New System.Drawing.Point(10, 130)
        Me.TextBoxX3.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.TextBoxX3)
        Me.TextBoxX2.Name = "TextBoxX2"
        Me.TextBoxX2.Location = New System.Drawing.Point(160, 130)
        Me.TextBoxX2.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.TextBoxX2)
        Me.LabelItem21.Text = "Name"
        Me.LabelItem21.Name = "LabelItem21"
        Me.ItemPanel8.Items.Add(Me.LabelItem21)
        Me.TextBoxItem8.Name = "TextBoxItem8"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem8)
        Me.LabelItem22.Text = "Nächster Schrank"
        Me.LabelItem22.Name = "LabelItem22"
        Me.ItemPanel8.Items.Add(Me.LabelItem22)
        Me.LabelItem23.Text = "Aktueller Schrank"
        Me.LabelItem23.Name = "LabelItem23"
        Me.ItemPanel8.Items.Add(Me.LabelItem23)
        Me.CheckBoxItem49.Text = "Verbinder vor RW"
        Me.CheckBoxItem49.Name = "CheckBoxItem49"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem49)
        Me.ButtonItem42.Text = "Supportemail"
        Me.ButtonItem42.Name = "ButtonItem42"
        Me.ItemPanel8.Items.Add(Me.ButtonItem42)
        Me.ButtonItem44.Text = "Griffbohrung"
        Me.ButtonItem44.Name = "ButtonItem44"
        Me.ItemPanel8.Items.Add(Me.ButtonItem44)
        Me.CheckBoxItem50.Text = "Griffbohrung"
        Me.CheckBoxItem50.Name = "CheckBoxItem50"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem50)
        Me.TextBoxItem94.Name = "TextBoxItem94"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem94)
        Me.TextBoxItem95.Name = "TextBoxItem95"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem95)
        Me.ButtonItem247.Text = "Anschlagpuffer"
        Me.ButtonItem247.Name = "ButtonItem247"
        Me.ItemPanel8.Items.Add(Me.ButtonItem247)
        Me.CheckBoxItem51.Text = "Anschlagpuffer"
        Me.CheckBoxItem51.Name = "CheckBoxItem51"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem51)
        Me.TextBoxItem96.Name = "TextBoxItem96"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem96)
        Me.TextBoxItem97.Name = "TextBoxItem97"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem97)
        Me.TextBoxItem98.Name = "TextBoxItem98"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem98)
        Me.ComboBoxEx2.Name = "ComboBoxEx2"
        Me.ComboBoxEx2.Location = New System.Drawing.Point(310, 130)
        Me.ComboBoxEx2.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.ComboBoxEx2)
        Me.ComboItem11.Text = "ComboItem11"
        Me.ComboBoxEx2.Items.Add(Me.ComboItem11)
        Me.ComboItem37.Text = "ComboItem37"
        Me.ComboBoxEx2.Items.Add(Me.ComboItem37)
        Me.ComboItem38.Text = "ComboItem38"
        Me.ComboBoxEx2.Items.Add(Me.ComboItem38)
        Me.ComboItem43.Text = "ComboItem43"
        Me.ComboBoxEx2.Items.Add(Me.ComboItem43)
        Me.ComboItem44.Text = "ComboItem44"
        Me.ComboBoxEx2.Items.Add(Me.ComboItem44)
        Me.ComboItem45.Text = "ComboItem45"
        Me.ComboBoxEx2.Items.Add(Me.ComboItem45)
        Me.ComboItem46.Text = "ComboItem46"
        Me.ComboBoxEx2.Items.Add(Me.ComboItem46)
        Me.TextBoxItem99.Name = "TextBoxItem99"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem99)
        Me.TextBoxItem100.Name = "TextBoxItem100"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem100)
        Me.TextBoxItem101.Name = "TextBoxItem101"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem101)
        Me.TextBoxItem102.Name = "TextBoxItem102"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem102)
        Me.ButtonItem248.Text = "ohne Funktion"
        Me.ButtonItem248.Name = "ButtonItem248"
        Me.ItemPanel8.Items.Add(Me.ButtonItem248)
        Me.ComboBoxEx3.Name = "ComboBoxEx3"
        Me.ComboBoxEx3.Location = New System.Drawing.Point(10, 160)
        Me.ComboBoxEx3.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.ComboBoxEx3)
        Me.CheckBoxItem52.Text = "Traverse hinter Doppel"
        Me.CheckBoxItem52.Name = "CheckBoxItem52"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem52)
        Me.LabelX5.Text = "Höhe Blende oben"
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Location = New System.Drawing.Point(460, 130)
        Me.LabelX5.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.LabelX5)
        Me.TextBoxX6.Name = "TextBoxX6"
        Me.TextBoxX6.Location = New System.Drawing.Point(610, 130)
        Me.TextBoxX6.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.TextBoxX6)
        Me.TextBoxItem103.Name = "TextBoxItem103"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem103)
        Me.LabelX8.Text = "Anzahl"
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Location = New System.Drawing.Point(160, 160)
        Me.LabelX8.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.LabelX8)
        Me.TextBoxX7.Name = "TextBoxX7"
        Me.TextBoxX7.Location = New System.Drawing.Point(310, 160)
        Me.TextBoxX7.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.TextBoxX7)
        Me.TextBoxItem104.Name = "TextBoxItem104"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem104)
        Me.CheckBoxItem53.Text = "Blende"
        Me.CheckBoxItem53.Name = "CheckBoxItem53"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem53)
        Me.TextBoxItem105.Name = "TextBoxItem105"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem105)
        Me.LabelX10.Text = "Projektinfos"
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Location = New System.Drawing.Point(460, 160)
        Me.LabelX10.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.LabelX10)
        Me.TextBoxX13.Name = "TextBoxX13"
        Me.TextBoxX13.Location = New System.Drawing.Point(610, 160)
        Me.TextBoxX13.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.TextBoxX13)
        Me.LabelX9.Text = "Kunde"
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Location = New System.Drawing.Point(10, 190)
        Me.LabelX9.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.LabelX9)
        Me.TextBoxX12.Name = "TextBoxX12"
        Me.TextBoxX12.Location = New System.Drawing.Point(160, 190)
        Me.TextBoxX12.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.TextBoxX12)
        Me.CheckBoxItem54.Text = "Unter Mittelseite"
        Me.CheckBoxItem54.Name = "CheckBoxItem54"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem54)
        Me.CheckBoxItem55.Text = "Gehrung"
        Me.CheckBoxItem55.Name = "CheckBoxItem55"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem55)
        Me.ButtonItem249.Text = "CNC"
        Me.ButtonItem249.Name = "ButtonItem249"
        Me.ItemPanel8.Items.Add(Me.ButtonItem249)
        Me.ButtonItem250.Text = "kostenloses Webinar"
        Me.ButtonItem250.Name = "ButtonItem250"
        Me.ItemPanel8.Items.Add(Me.ButtonItem250)
        Me.LabelItem24.Text = "Verbinder"
        Me.LabelItem24.Name = "LabelItem24"
        Me.ItemPanel8.Items.Add(Me.LabelItem24)
        Me.ComboBoxItem21.Name = "ComboBoxItem21"
        Me.ItemPanel8.Items.Add(Me.ComboBoxItem21)
        Me.ButtonItem251.Text = "Einstellungen"
        Me.ButtonItem251.Name = "ButtonItem251"
        Me.ItemPanel8.Items.Add(Me.ButtonItem251)
        Me.LabelItem25.Text = "Verbinder"
        Me.LabelItem25.Name = "LabelItem25"
        Me.ItemPanel8.Items.Add(Me.LabelItem25)
        Me.ComboBoxItem22.Name = "ComboBoxItem22"
        Me.ItemPanel8.Items.Add(Me.ComboBoxItem22)
        Me.ButtonItem252.Text = "Einstellungen"
        Me.ButtonItem252.Name = "ButtonItem252"
        Me.ItemPanel8.Items.Add(Me.ButtonItem252)
        Me.TextBoxItem106.Name = "TextBoxItem106"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem106)
        Me.TextBoxItem107.Name = "TextBoxItem107"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem107)
        Me.TextBoxItem108.Name = "TextBoxItem108"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem108)
        Me.Model1.Name = "Model1"
        Me.Model1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Controls.Add(Me.Model1)
        Me.ButtonX5.Text = "ohne Funktion"
        Me.ButtonX5.Name = "ButtonX5"
        Me.ButtonX5.Location = New System.Drawing.Point(310, 190)
        Me.ButtonX5.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.ButtonX5)
        Me.ButtonX4.Text = "ohne Funktion"
        Me.ButtonX4.Name = "ButtonX4"
        Me.ButtonX4.Location = New System.Drawing.Point(460, 190)
        Me.ButtonX4.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.ButtonX4)
        Me.RadialMenuAddCab.Text = "Schrank hinzufügen"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuAddCab)
        Me.RadialMenuAddCopyCab.Text = "Schrank : Kopieren"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuAddCopyCab)
        Me.RadialMenuAddCabBack.Text = "Schrank hinzufügen"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuAddCabBack)
        Me.RadialMenuAddCabCopyBack.Text = "Schrank : Kopieren"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuAddCabCopyBack)
        Me.RadialMenuCabAddFront.Text = "Schrank hinzufügen"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuCabAddFront)
        Me.RadialMenuCabAddCopyFront.Text = "Schrank : Kopieren"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuCabAddCopyFront)
        Me.LabelX11.Text = ""
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.Location = New System.Drawing.Point(610, 190)
        Me.LabelX11.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.LabelX11)
        Me.RadialMenuCabReplace.Text = "Schrank ersetzen"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuCabReplace)
        Me.RadialMenuAddBibCab.Text = "Schrank : Bibliothek"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuAddBibCab)
        Me.RadialMenuAddCabBibBack.Text = "Schrank : Bibliothek"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuAddCabBibBack)
        Me.RadialMenuCabBibFront.Text = "Schrank : Bibliothek"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuCabBibFront)
        Me.RadialMenuAreaBib.Text = "Bibliothek"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuAreaBib)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Location = New System.Drawing.Point(10, 220)
        Me.ListView2.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.ListView2)
        Me.ButtonX6.Text = "Bibliothek<<<<<"
        Me.ButtonX6.Name = "ButtonX6"
        Me.ButtonX6.Location = New System.Drawing.Point(10, 250)
        Me.ButtonX6.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.ButtonX6)
        Me.TextBoxX16.Name = "TextBoxX16"
        Me.TextBoxX16.Location = New System.Drawing.Point(310, 250)
        Me.TextBoxX16.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.TextBoxX16)
        Me.TextBoxX15.Name = "TextBoxX15"
        Me.TextBoxX15.Location = New System.Drawing.Point(610, 220)
        Me.TextBoxX15.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.TextBoxX15)
        Me.TextBoxX14.Name = "TextBoxX14"
        Me.TextBoxX14.Location = New System.Drawing.Point(310, 220)
        Me.TextBoxX14.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.TextBoxX14)
        Me.LabelX14.Text = "Tiefe"
        Me.LabelX14.Name = "LabelX14"
        Me.LabelX14.Location = New System.Drawing.Point(160, 250)
        Me.LabelX14.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.LabelX14)
        Me.LabelX13.Text = "Hoehe"
        Me.LabelX13.Name = "LabelX13"
        Me.LabelX13.Location = New System.Drawing.Point(460, 220)
        Me.LabelX13.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.LabelX13)
        Me.LabelX12.Text = "Breite"
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.Location = New System.Drawing.Point(160, 220)
        Me.LabelX12.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.LabelX12)
        Me.LabelX15.Text = "Abstand links"
        Me.LabelX15.Name = "LabelX15"
        Me.LabelX15.Location = New System.Drawing.Point(460, 250)
        Me.LabelX15.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.LabelX15)
        Me.LabelX16.Text = "Abstand hinten"
        Me.LabelX16.Name = "LabelX16"
        Me.LabelX16.Location = New System.Drawing.Point(160, 280)
        Me.LabelX16.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.LabelX16)
        Me.LabelX17.Text = "Abstand unten"
        Me.LabelX17.Name = "LabelX17"
        Me.LabelX17.Location = New System.Drawing.Point(460, 280)
        Me.LabelX17.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.LabelX17)
        Me.TextBoxX17.Name = "TextBoxX17"
        Me.TextBoxX17.Location = New System.Drawing.Point(610, 250)
        Me.TextBoxX17.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.TextBoxX17)
        Me.TextBoxX18.Name = "TextBoxX18"
        Me.TextBoxX18.Location = New System.Drawing.Point(310, 280)
        Me.TextBoxX18.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.TextBoxX18)
        Me.TextBoxX19.Name = "TextBoxX19"
        Me.TextBoxX19.Location = New System.Drawing.Point(610, 280)
        Me.TextBoxX19.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.TextBoxX19)
        Me.CheckBoxItem57.Text = "DXF R12"
        Me.CheckBoxItem57.Name = "CheckBoxItem57"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem57)
        Me.CheckBoxItem58.Text = "DXF R2007"
        Me.CheckBoxItem58.Name = "CheckBoxItem58"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem58)
        Me.CheckBoxItem59.Text = "DXF R2018"
        Me.CheckBoxItem59.Name = "CheckBoxItem59"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem59)
        Me.CheckBoxItem56.Text = "Raum"
        Me.CheckBoxItem56.Name = "CheckBoxItem56"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem56)
        Me.ButtonItem259.Text = "Alle Schränke"
        Me.ButtonItem259.Name = "ButtonItem259"
        Me.ItemPanel8.Items.Add(Me.ButtonItem259)
        Me.ButtonItem260.Text = "ohne Funktion"
        Me.ButtonItem260.Name = "ButtonItem260"
        Me.ItemPanel8.Items.Add(Me.ButtonItem260)
        Me.ButtonItem253.Text = "Alle Schränke"
        Me.ButtonItem253.Name = "ButtonItem253"
        Me.ItemPanel8.Items.Add(Me.ButtonItem253)
        Me.ButtonItem254.Text = "Alle Schränke"
        Me.ButtonItem254.Name = "ButtonItem254"
        Me.ItemPanel8.Items.Add(Me.ButtonItem254)
        Me.ButtonItem255.Text = "Alle Schränke"
        Me.ButtonItem255.Name = "ButtonItem255"
        Me.ItemPanel8.Items.Add(Me.ButtonItem255)
        Me.ButtonItem256.Text = "Alle Schränke"
        Me.ButtonItem256.Name = "ButtonItem256"
        Me.ItemPanel8.Items.Add(Me.ButtonItem256)
        Me.ButtonItem257.Text = "Alle Schränke"
        Me.ButtonItem257.Name = "ButtonItem257"
        Me.ItemPanel8.Items.Add(Me.ButtonItem257)
        Me.ButtonItem258.Text = "Alle Schränke"
        Me.ButtonItem258.Name = "ButtonItem258"
        Me.ItemPanel8.Items.Add(Me.ButtonItem258)
        Me.ProgressBarX1.Name = "ProgressBarX1"
        Me.ProgressBarX1.Location = New System.Drawing.Point(10, 280)
        Me.ProgressBarX1.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.ProgressBarX1)
        Me.CheckBoxItem60.Text = "Masse ausblenden"
        Me.CheckBoxItem60.Name = "CheckBoxItem60"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem60)
        Me.ButtonItem261.Text = "Sichtrückwand"
        Me.ButtonItem261.Name = "ButtonItem261"
        Me.ItemPanel8.Items.Add(Me.ButtonItem261)
        Me.TextBoxItem109.Name = "TextBoxItem109"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem109)
        Me.TextBoxItem110.Name = "TextBoxItem110"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem110)
        Me.TextBoxItem111.Name = "TextBoxItem111"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem111)
        Me.TextBoxItem112.Name = "TextBoxItem112"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem112)
        Me.CheckBoxX4.Text = "Stückliste"
        Me.CheckBoxX4.Name = "CheckBoxX4"
        Me.CheckBoxX4.Location = New System.Drawing.Point(10, 310)
        Me.CheckBoxX4.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.CheckBoxX4)
        Me.CheckBoxItem61.Text = "Platte teilen"
        Me.CheckBoxItem61.Name = "CheckBoxItem61"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem61)
        Me.LabelItem26.Text = "Verbinder"
        Me.LabelItem26.Name = "LabelItem26"
        Me.ItemPanel8.Items.Add(Me.LabelItem26)
        Me.ComboBoxItem23.Name = "ComboBoxItem23"
        Me.ItemPanel8.Items.Add(Me.ComboBoxItem23)
        Me.ButtonItem262.Text = "ohne Funktion"
        Me.ButtonItem262.Name = "ButtonItem262"
        Me.ItemPanel8.Items.Add(Me.ButtonItem262)
        Me.TextBoxItem113.Name = "TextBoxItem113"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem113)
        Me.TextBoxItem122.Name = "TextBoxItem122"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem122)
        Me.TextBoxItem123.Name = "TextBoxItem123"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem123)
        Me.TextBoxItem124.Name = "TextBoxItem124"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem124)
        Me.TextBoxItem125.Name = "TextBoxItem125"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem125)
        Me.TextBoxItem114.Name = "TextBoxItem114"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem114)
        Me.TextBoxItem115.Name = "TextBoxItem115"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem115)
        Me.TextBoxItem116.Name = "TextBoxItem116"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem116)
        Me.TextBoxItem117.Name = "TextBoxItem117"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem117)
        Me.TextBoxItem118.Name = "TextBoxItem118"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem118)
        Me.TextBoxItem119.Name = "TextBoxItem119"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem119)
        Me.TextBoxItem120.Name = "TextBoxItem120"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem120)
        Me.TextBoxItem121.Name = "TextBoxItem121"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem121)
        Me.LabelItem27.Text = "Dachschräge"
        Me.LabelItem27.Name = "LabelItem27"
        Me.ItemPanel8.Items.Add(Me.LabelItem27)
        Me.ComboBoxItem24.Name = "ComboBoxItem24"
        Me.ItemPanel8.Items.Add(Me.ComboBoxItem24)
        Me.LabelItem28.Text = "Gehrung"
        Me.LabelItem28.Name = "LabelItem28"
        Me.ItemPanel8.Items.Add(Me.LabelItem28)
        Me.ComboBoxItem25.Name = "ComboBoxItem25"
        Me.ItemPanel8.Items.Add(Me.ComboBoxItem25)
        Me.CheckBoxItem62.Text = "Bemaßung"
        Me.CheckBoxItem62.Name = "CheckBoxItem62"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem62)
        Me.CheckBoxItem63.Text = "Raum"
        Me.CheckBoxItem63.Name = "CheckBoxItem63"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem63)
        Me.ComboBoxEx4.Name = "ComboBoxEx4"
        Me.ComboBoxEx4.Location = New System.Drawing.Point(160, 310)
        Me.ComboBoxEx4.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.ComboBoxEx4)
        Me.ComboItem47.Text = "ComboItem47"
        Me.ComboBoxEx4.Items.Add(Me.ComboItem47)
        Me.ComboItem48.Text = "ComboItem48"
        Me.ComboBoxEx4.Items.Add(Me.ComboItem48)
        Me.ComboItem49.Text = "ComboItem49"
        Me.ComboBoxEx4.Items.Add(Me.ComboItem49)
        Me.ComboItem50.Text = "ComboItem50"
        Me.ComboBoxEx4.Items.Add(Me.ComboItem50)
        Me.CheckBoxX5.Text = "Gehrung"
        Me.CheckBoxX5.Name = "CheckBoxX5"
        Me.CheckBoxX5.Location = New System.Drawing.Point(310, 310)
        Me.CheckBoxX5.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.CheckBoxX5)
        Me.TextBoxItem126.Name = "TextBoxItem126"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem126)
        Me.SwitchButtonItem1.Text = "Beschlag"
        Me.SwitchButtonItem1.Name = "SwitchButtonItem1"
        Me.ItemPanel8.Items.Add(Me.SwitchButtonItem1)
        Me.ButtonItem264.Text = "ohne Funktion"
        Me.ButtonItem264.Name = "ButtonItem264"
        Me.ItemPanel8.Items.Add(Me.ButtonItem264)
        Me.ButtonItem263.Text = "ohne Funktion"
        Me.ButtonItem263.Name = "ButtonItem263"
        Me.ItemPanel8.Items.Add(Me.ButtonItem263)
        Me.ButtonItem265.Text = "ohne Funktion"
        Me.ButtonItem265.Name = "ButtonItem265"
        Me.ItemPanel8.Items.Add(Me.ButtonItem265)
        Me.ButtonItem266.Text = "ohne Funktion"
        Me.ButtonItem266.Name = "ButtonItem266"
        Me.ItemPanel8.Items.Add(Me.ButtonItem266)
        Me.ComboBoxEx5.Name = "ComboBoxEx5"
        Me.ComboBoxEx5.Location = New System.Drawing.Point(460, 310)
        Me.ComboBoxEx5.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.ComboBoxEx5)
        Me.ButtonItem267.Text = "ohne Funktion"
        Me.ButtonItem267.Name = "ButtonItem267"
        Me.ItemPanel8.Items.Add(Me.ButtonItem267)
        Me.TextBoxItem127.Name = "TextBoxItem127"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem127)
        Me.LabelItem29.Text = "Palettentyp"
        Me.LabelItem29.Name = "LabelItem29"
        Me.ItemPanel8.Items.Add(Me.LabelItem29)
        Me.CheckBoxItem64.Text = "Typ 60x"
        Me.CheckBoxItem64.Name = "CheckBoxItem64"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem64)
        Me.CheckBoxItem65.Text = "Typ 61x"
        Me.CheckBoxItem65.Name = "CheckBoxItem65"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem65)
        Me.LabelItem30.Text = "Palettentyp"
        Me.LabelItem30.Name = "LabelItem30"
        Me.ItemPanel8.Items.Add(Me.LabelItem30)
        Me.CheckBoxItem66.Text = "Typ 6x0"
        Me.CheckBoxItem66.Name = "CheckBoxItem66"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem66)
        Me.CheckBoxItem67.Text = "Typ 6x1"
        Me.CheckBoxItem67.Name = "CheckBoxItem67"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem67)
        Me.LabelItem31.Text = "Palettentyp"
        Me.LabelItem31.Name = "LabelItem31"
        Me.ItemPanel8.Items.Add(Me.LabelItem31)
        Me.CheckBoxItem68.Text = "Typ 10x"
        Me.CheckBoxItem68.Name = "CheckBoxItem68"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem68)
        Me.CheckBoxItem69.Text = "Typ 11x"
        Me.CheckBoxItem69.Name = "CheckBoxItem69"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem69)
        Me.LabelItem32.Text = "Palettentyp"
        Me.LabelItem32.Name = "LabelItem32"
        Me.ItemPanel8.Items.Add(Me.LabelItem32)
        Me.CheckBoxItem70.Text = "Typ 1x0"
        Me.CheckBoxItem70.Name = "CheckBoxItem70"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem70)
        Me.CheckBoxItem71.Text = "Typ 1x1"
        Me.CheckBoxItem71.Name = "CheckBoxItem71"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem71)
        Me.ButtonItem268.Text = "ohne Funktion"
        Me.ButtonItem268.Name = "ButtonItem268"
        Me.ItemPanel8.Items.Add(Me.ButtonItem268)
        Me.LabelItem33.Text = "Palettentyp"
        Me.LabelItem33.Name = "LabelItem33"
        Me.ItemPanel8.Items.Add(Me.LabelItem33)
        Me.CheckBoxItem72.Text = "Typ 20x"
        Me.CheckBoxItem72.Name = "CheckBoxItem72"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem72)
        Me.CheckBoxItem73.Text = "Typ 21x"
        Me.CheckBoxItem73.Name = "CheckBoxItem73"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem73)
        Me.LabelItem34.Text = "Palettentyp"
        Me.LabelItem34.Name = "LabelItem34"
        Me.ItemPanel8.Items.Add(Me.LabelItem34)
        Me.CheckBoxItem74.Text = "Typ 2x0"
        Me.CheckBoxItem74.Name = "CheckBoxItem74"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem74)
        Me.CheckBoxItem75.Text = "Typ 2x1"
        Me.CheckBoxItem75.Name = "CheckBoxItem75"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem75)
        Me.CheckBoxItem77.Text = "Typ 22x"
        Me.CheckBoxItem77.Name = "CheckBoxItem77"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem77)
        Me.CheckBoxItem76.Text = "Typ 12x"
        Me.CheckBoxItem76.Name = "CheckBoxItem76"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem76)
        Me.ButtonItem269.Text = "ohne Funktion"
        Me.ButtonItem269.Name = "ButtonItem269"
        Me.ItemPanel8.Items.Add(Me.ButtonItem269)
        Me.ButtonItem270.Text = "ohne Funktion"
        Me.ButtonItem270.Name = "ButtonItem270"
        Me.ItemPanel8.Items.Add(Me.ButtonItem270)
        Me.ButtonItem273.Text = "ohne Funktion"
        Me.ButtonItem273.Name = "ButtonItem273"
        Me.ItemPanel8.Items.Add(Me.ButtonItem273)
        Me.ButtonItem274.Text = "ohne Funktion"
        Me.ButtonItem274.Name = "ButtonItem274"
        Me.ItemPanel8.Items.Add(Me.ButtonItem274)
        Me.ButtonItem275.Text = "ohne Funktion"
        Me.ButtonItem275.Name = "ButtonItem275"
        Me.ItemPanel8.Items.Add(Me.ButtonItem275)
        Me.LabelItem35.Text = ""
        Me.LabelItem35.Name = "LabelItem35"
        Me.ItemPanel8.Items.Add(Me.LabelItem35)
        Me.CheckBoxItem85.Text = "ohne Funktion"
        Me.CheckBoxItem85.Name = "CheckBoxItem85"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem85)
        Me.CheckBoxItem86.Text = "ohne Funktion"
        Me.CheckBoxItem86.Name = "CheckBoxItem86"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem86)
        Me.CheckBoxItem87.Text = "ohne Funktion"
        Me.CheckBoxItem87.Name = "CheckBoxItem87"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem87)
        Me.LabelItem36.Text = ""
        Me.LabelItem36.Name = "LabelItem36"
        Me.ItemPanel8.Items.Add(Me.LabelItem36)
        Me.CheckBoxItem88.Text = "ohne Funktion"
        Me.CheckBoxItem88.Name = "CheckBoxItem88"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem88)
        Me.CheckBoxItem89.Text = "ohne Funktion"
        Me.CheckBoxItem89.Name = "CheckBoxItem89"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem89)
        Me.ButtonItem276.Text = "ohne Funktion"
        Me.ButtonItem276.Name = "ButtonItem276"
        Me.ItemPanel8.Items.Add(Me.ButtonItem276)
        Me.LabelItem37.Text = ""
        Me.LabelItem37.Name = "LabelItem37"
        Me.ItemPanel8.Items.Add(Me.LabelItem37)
        Me.CheckBoxItem90.Text = "ohne Funktion"
        Me.CheckBoxItem90.Name = "CheckBoxItem90"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem90)
        Me.CheckBoxItem91.Text = "ohne Funktion"
        Me.CheckBoxItem91.Name = "CheckBoxItem91"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem91)
        Me.CheckBoxItem92.Text = "ohne Funktion"
        Me.CheckBoxItem92.Name = "CheckBoxItem92"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem92)
        Me.LabelItem38.Text = ""
        Me.LabelItem38.Name = "LabelItem38"
        Me.ItemPanel8.Items.Add(Me.LabelItem38)
        Me.CheckBoxItem93.Text = "ohne Funktion"
        Me.CheckBoxItem93.Name = "CheckBoxItem93"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem93)
        Me.CheckBoxItem94.Text = "ohne Funktion"
        Me.CheckBoxItem94.Name = "CheckBoxItem94"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem94)
        Me.ButtonItem277.Text = "ohne Funktion"
        Me.ButtonItem277.Name = "ButtonItem277"
        Me.ItemPanel8.Items.Add(Me.ButtonItem277)
        Me.LabelItem39.Text = ""
        Me.LabelItem39.Name = "LabelItem39"
        Me.ItemPanel8.Items.Add(Me.LabelItem39)
        Me.CheckBoxItem95.Text = "ohne Funktion"
        Me.CheckBoxItem95.Name = "CheckBoxItem95"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem95)
        Me.CheckBoxItem96.Text = "ohne Funktion"
        Me.CheckBoxItem96.Name = "CheckBoxItem96"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem96)
        Me.LabelItem40.Text = ""
        Me.LabelItem40.Name = "LabelItem40"
        Me.ItemPanel8.Items.Add(Me.LabelItem40)
        Me.CheckBoxItem97.Text = "ohne Funktion"
        Me.CheckBoxItem97.Name = "CheckBoxItem97"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem97)
        Me.CheckBoxItem98.Text = "ohne Funktion"
        Me.CheckBoxItem98.Name = "CheckBoxItem98"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem98)
        Me.ButtonItem278.Text = "ohne Funktion"
        Me.ButtonItem278.Name = "ButtonItem278"
        Me.ItemPanel8.Items.Add(Me.ButtonItem278)
        Me.ButtonItem279.Text = "ohne Funktion"
        Me.ButtonItem279.Name = "ButtonItem279"
        Me.ItemPanel8.Items.Add(Me.ButtonItem279)
        Me.ButtonItem271.Text = "ohne Funktion"
        Me.ButtonItem271.Name = "ButtonItem271"
        Me.ItemPanel8.Items.Add(Me.ButtonItem271)
        Me.LabelItem42.Text = "Palettentyp"
        Me.LabelItem42.Name = "LabelItem42"
        Me.ItemPanel8.Items.Add(Me.LabelItem42)
        Me.CheckBoxItem78.Text = "Typ 10xx"
        Me.CheckBoxItem78.Name = "CheckBoxItem78"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem78)
        Me.CheckBoxItem79.Text = "Typ 11xx"
        Me.CheckBoxItem79.Name = "CheckBoxItem79"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem79)
        Me.LabelItem43.Text = "Palettentyp"
        Me.LabelItem43.Name = "LabelItem43"
        Me.ItemPanel8.Items.Add(Me.LabelItem43)
        Me.CheckBoxItem80.Text = "Typ 1x0x"
        Me.CheckBoxItem80.Name = "CheckBoxItem80"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem80)
        Me.CheckBoxItem81.Text = "Typ 1x1x"
        Me.CheckBoxItem81.Name = "CheckBoxItem81"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem81)
        Me.TextBoxItem128.Name = "TextBoxItem128"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem128)
        Me.LabelItem41.Text = "Abstand"
        Me.LabelItem41.Name = "LabelItem41"
        Me.ItemPanel8.Items.Add(Me.LabelItem41)
        Me.ComboBoxItem26.Name = "ComboBoxItem26"
        Me.ItemPanel8.Items.Add(Me.ComboBoxItem26)
        Me.ComboBoxItem27.Name = "ComboBoxItem27"
        Me.ItemPanel8.Items.Add(Me.ComboBoxItem27)
        Me.ComboBoxItem28.Name = "ComboBoxItem28"
        Me.ItemPanel8.Items.Add(Me.ComboBoxItem28)
        Me.LabelItem44.Text = "Palettentyp"
        Me.LabelItem44.Name = "LabelItem44"
        Me.ItemPanel8.Items.Add(Me.LabelItem44)
        Me.CheckBoxItem82.Text = "Typ 1xx0/2"
        Me.CheckBoxItem82.Name = "CheckBoxItem82"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem82)
        Me.CheckBoxItem83.Text = "Typ 1xx1/3"
        Me.CheckBoxItem83.Name = "CheckBoxItem83"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem83)
        Me.CheckBoxItem84.Text = "Typ 1xx2/3"
        Me.CheckBoxItem84.Name = "CheckBoxItem84"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem84)
        Me.CheckBoxX6.Text = "Materialvariablen"
        Me.CheckBoxX6.Name = "CheckBoxX6"
        Me.CheckBoxX6.Location = New System.Drawing.Point(610, 310)
        Me.CheckBoxX6.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.CheckBoxX6)
        Me.Button7.Text = "ohne Funktion"
        Me.Button7.Name = "Button7"
        Me.Button7.Location = New System.Drawing.Point(10, 340)
        Me.Button7.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.Button7)
        Me.Button8.Text = "ohne Funktion"
        Me.Button8.Name = "Button8"
        Me.Button8.Location = New System.Drawing.Point(160, 340)
        Me.Button8.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.Button8)
        Me.CheckBoxItem99.Text = "Palette quer"
        Me.CheckBoxItem99.Name = "CheckBoxItem99"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem99)
        Me.CheckBoxX8.Text = "Horizontal zuerst"
        Me.CheckBoxX8.Name = "CheckBoxX8"
        Me.CheckBoxX8.Location = New System.Drawing.Point(310, 340)
        Me.CheckBoxX8.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.CheckBoxX8)
        Me.ComboBoxItem29.Name = "ComboBoxItem29"
        Me.ItemPanel8.Items.Add(Me.ComboBoxItem29)
        Me.CheckBoxItem100.Text = "Hinten"
        Me.CheckBoxItem100.Name = "CheckBoxItem100"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem100)
        Me.CheckBoxItem101.Text = "Hinten"
        Me.CheckBoxItem101.Name = "CheckBoxItem101"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem101)
        Me.CheckBoxItem102.Text = "Typ 12xx"
        Me.CheckBoxItem102.Name = "CheckBoxItem102"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem102)
        Me.CheckBoxItem103.Text = "Rutschbrett"
        Me.CheckBoxItem103.Name = "CheckBoxItem103"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem103)
        Me.CheckBoxItem104.Text = "Boden verdoppelt"
        Me.CheckBoxItem104.Name = "CheckBoxItem104"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem104)
        Me.Button9.Text = "ohne Funktion"
        Me.Button9.Name = "Button9"
        Me.Button9.Location = New System.Drawing.Point(460, 340)
        Me.Button9.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.Button9)
        Me.CheckBoxX10.Text = "Frei verschieben"
        Me.CheckBoxX10.Name = "CheckBoxX10"
        Me.CheckBoxX10.Location = New System.Drawing.Point(610, 340)
        Me.CheckBoxX10.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.CheckBoxX10)
        Me.Button10.Text = "Drucken"
        Me.Button10.Name = "Button10"
        Me.Button10.Location = New System.Drawing.Point(10, 370)
        Me.Button10.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.Button10)
        Me.ButtonItem272.Text = "Update Suche"
        Me.ButtonItem272.Name = "ButtonItem272"
        Me.ItemPanel8.Items.Add(Me.ButtonItem272)
        Me.ButtonItem280.Text = "Update Download"
        Me.ButtonItem280.Name = "ButtonItem280"
        Me.ItemPanel8.Items.Add(Me.ButtonItem280)
        Me.ButtonX7.Text = "Stichwort Suchen"
        Me.ButtonX7.Name = "ButtonX7"
        Me.ButtonX7.Location = New System.Drawing.Point(160, 370)
        Me.ButtonX7.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.ButtonX7)
        Me.TextBoxX20.Name = "TextBoxX20"
        Me.TextBoxX20.Location = New System.Drawing.Point(310, 370)
        Me.TextBoxX20.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.TextBoxX20)
        Me.CheckBoxItem105.Text = "Spiegel"
        Me.CheckBoxItem105.Name = "CheckBoxItem105"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem105)
        Me.TextBoxItem129.Name = "TextBoxItem129"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem129)
        Me.TextBoxItem130.Name = "TextBoxItem130"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem130)
        Me.CheckBoxItem106.Text = "Tür links spiegeln"
        Me.CheckBoxItem106.Name = "CheckBoxItem106"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem106)
        Me.CheckBoxItem107.Text = "Tür rechts spiegeln"
        Me.CheckBoxItem107.Name = "CheckBoxItem107"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem107)
        Me.TextBoxItem131.Name = "TextBoxItem131"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem131)
        Me.TextBoxItem132.Name = "TextBoxItem132"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem132)
        Me.CheckBoxItem108.Text = "Front-IDs anzeigen"
        Me.CheckBoxItem108.Name = "CheckBoxItem108"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem108)
        Me.CheckBoxItem109.Text = "An Lochreihe ausrichten"
        Me.CheckBoxItem109.Name = "CheckBoxItem109"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem109)
        Me.CheckBoxItem110.Text = "ohne Funktion"
        Me.CheckBoxItem110.Name = "CheckBoxItem110"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem110)
        Me.CheckBoxItem111.Text = "Durchgangsverbinder"
        Me.CheckBoxItem111.Name = "CheckBoxItem111"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem111)
        Me.RadialMenuMirrorCab.Text = "Korpus spiegeln"
        Me.RadialMenuRoomElements.Items.Add(Me.RadialMenuMirrorCab)
        Me.ButtonItem281.Text = "ohne Funktion"
        Me.ButtonItem281.Name = "ButtonItem281"
        Me.ItemPanel8.Items.Add(Me.ButtonItem281)
        Me.ButtonItem282.Text = "ohne Funktion"
        Me.ButtonItem282.Name = "ButtonItem282"
        Me.ItemPanel8.Items.Add(Me.ButtonItem282)
        Me.ButtonItem283.Text = "ohne Funktion"
        Me.ButtonItem283.Name = "ButtonItem283"
        Me.ItemPanel8.Items.Add(Me.ButtonItem283)
        Me.ButtonItem284.Text = "ohne Funktion"
        Me.ButtonItem284.Name = "ButtonItem284"
        Me.ItemPanel8.Items.Add(Me.ButtonItem284)
        Me.ButtonItem285.Text = "Projekt Download mit Link"
        Me.ButtonItem285.Name = "ButtonItem285"
        Me.ItemPanel8.Items.Add(Me.ButtonItem285)
        Me.TextBoxItem133.Name = "TextBoxItem133"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem133)
        Me.TextBoxItem134.Name = "TextBoxItem134"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem134)
        Me.CheckBoxItem112.Text = "Falttür"
        Me.CheckBoxItem112.Name = "CheckBoxItem112"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem112)
        Me.ButtonX8.Text = "Schrankinhalt<<<<<"
        Me.ButtonX8.Name = "ButtonX8"
        Me.ButtonX8.Location = New System.Drawing.Point(460, 370)
        Me.ButtonX8.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.ButtonX8)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Location = New System.Drawing.Point(610, 370)
        Me.DataGridView2.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.DataGridView2)
        Me.CheckBoxItem113.Text = "Blende unten"
        Me.CheckBoxItem113.Name = "CheckBoxItem113"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem113)
        Me.ButtonItem286.Text = "Lochreihe sync"
        Me.ButtonItem286.Name = "ButtonItem286"
        Me.ItemPanel8.Items.Add(Me.ButtonItem286)
        Me.TextBoxX21.Name = "TextBoxX21"
        Me.TextBoxX21.Location = New System.Drawing.Point(10, 400)
        Me.TextBoxX21.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.TextBoxX21)
        Me.ComboBoxItem30.Name = "ComboBoxItem30"
        Me.ItemPanel8.Items.Add(Me.ComboBoxItem30)
        Me.TextBoxItem135.Name = "TextBoxItem135"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem135)
        Me.TextBoxItem136.Name = "TextBoxItem136"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem136)
        Me.LabelX19.Text = "Auftrag"
        Me.LabelX19.Name = "LabelX19"
        Me.LabelX19.Location = New System.Drawing.Point(160, 400)
        Me.LabelX19.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.LabelX19)
        Me.TextBoxX23.Name = "TextBoxX23"
        Me.TextBoxX23.Location = New System.Drawing.Point(310, 400)
        Me.TextBoxX23.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.TextBoxX23)
        Me.LabelX18.Text = "Kommission"
        Me.LabelX18.Name = "LabelX18"
        Me.LabelX18.Location = New System.Drawing.Point(460, 400)
        Me.LabelX18.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.LabelX18)
        Me.TextBoxX22.Name = "TextBoxX22"
        Me.TextBoxX22.Location = New System.Drawing.Point(610, 400)
        Me.TextBoxX22.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.TextBoxX22)
        Me.SwitchButtonItem2.Text = "ohne Funktion"
        Me.SwitchButtonItem2.Name = "SwitchButtonItem2"
        Me.ItemPanel8.Items.Add(Me.SwitchButtonItem2)
        Me.CheckBoxItem114.Text = "Boden entfernen"
        Me.CheckBoxItem114.Name = "CheckBoxItem114"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem114)
        Me.LabelX21.Text = "Anzahl Mittelseiten"
        Me.LabelX21.Name = "LabelX21"
        Me.LabelX21.Location = New System.Drawing.Point(10, 430)
        Me.LabelX21.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.LabelX21)
        Me.TextBoxX25.Name = "TextBoxX25"
        Me.TextBoxX25.Location = New System.Drawing.Point(160, 430)
        Me.TextBoxX25.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.TextBoxX25)
        Me.LabelX20.Text = "Anzahl Zwischenböden"
        Me.LabelX20.Name = "LabelX20"
        Me.LabelX20.Location = New System.Drawing.Point(310, 430)
        Me.LabelX20.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.LabelX20)
        Me.TextBoxX24.Name = "TextBoxX24"
        Me.TextBoxX24.Location = New System.Drawing.Point(460, 430)
        Me.TextBoxX24.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.TextBoxX24)
        Me.ButtonItem287.Text = "ohne Funktion"
        Me.ButtonItem287.Name = "ButtonItem287"
        Me.ItemPanel8.Items.Add(Me.ButtonItem287)
        Me.CheckBoxItem117.Text = "Oben"
        Me.CheckBoxItem117.Name = "CheckBoxItem117"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem117)
        Me.CheckBoxItem115.Text = "Links"
        Me.CheckBoxItem115.Name = "CheckBoxItem115"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem115)
        Me.CheckBoxItem116.Text = "Rechts"
        Me.CheckBoxItem116.Name = "CheckBoxItem116"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem116)
        Me.CheckBoxItem118.Text = "Unten"
        Me.CheckBoxItem118.Name = "CheckBoxItem118"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem118)
        Me.TextBoxItem137.Name = "TextBoxItem137"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem137)
        Me.TextBoxItem138.Name = "TextBoxItem138"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem138)
        Me.TextBoxItem139.Name = "TextBoxItem139"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem139)
        Me.ComboBoxItem31.Name = "ComboBoxItem31"
        Me.ItemPanel8.Items.Add(Me.ComboBoxItem31)
        Me.ComboBoxItem32.Name = "ComboBoxItem32"
        Me.ItemPanel8.Items.Add(Me.ComboBoxItem32)
        Me.ComboBoxItem33.Name = "ComboBoxItem33"
        Me.ItemPanel8.Items.Add(Me.ComboBoxItem33)
        Me.ButtonItem288.Text = "2D-Plan"
        Me.ButtonItem288.Name = "ButtonItem288"
        Me.ItemPanel8.Items.Add(Me.ButtonItem288)
        Me.ButtonItem289.Text = "ohne Funktion"
        Me.ButtonItem289.Name = "ButtonItem289"
        Me.ItemPanel8.Items.Add(Me.ButtonItem289)
        Me.ButtonItem290.Text = "ohne Funktion"
        Me.ButtonItem290.Name = "ButtonItem290"
        Me.ItemPanel8.Items.Add(Me.ButtonItem290)
        Me.TextBoxItem140.Name = "TextBoxItem140"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem140)
        Me.TextBoxItem141.Name = "TextBoxItem141"
        Me.ItemPanel8.Items.Add(Me.TextBoxItem141)
        Me.CheckBoxItem119.Text = "Sockelfüße"
        Me.CheckBoxItem119.Name = "CheckBoxItem119"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem119)
        Me.CheckBoxItem120.Text = "Sockelfüße"
        Me.CheckBoxItem120.Name = "CheckBoxItem120"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem120)
        Me.ButtonItem291.Text = "ohne Funktion"
        Me.ButtonItem291.Name = "ButtonItem291"
        Me.ItemPanel8.Items.Add(Me.ButtonItem291)
        Me.ButtonItem292.Text = "Start CAD"
        Me.ButtonItem292.Name = "ButtonItem292"
        Me.ItemPanel8.Items.Add(Me.ButtonItem292)
        Me.ButtonItem293.Text = "ohne Funktion"
        Me.ButtonItem293.Name = "ButtonItem293"
        Me.ItemPanel8.Items.Add(Me.ButtonItem293)
        Me.LabelItem45.Text = "Traverse"
        Me.LabelItem45.Name = "LabelItem45"
        Me.ItemPanel8.Items.Add(Me.LabelItem45)
        Me.LabelItem46.Text = "Sockelfüße"
        Me.LabelItem46.Name = "LabelItem46"
        Me.ItemPanel8.Items.Add(Me.LabelItem46)
        Me.ButtonItem294.Text = "Handbuch A"
        Me.ButtonItem294.Name = "ButtonItem294"
        Me.ItemPanel8.Items.Add(Me.ButtonItem294)
        Me.ButtonItem295.Text = "Handbuch B"
        Me.ButtonItem295.Name = "ButtonItem295"
        Me.ItemPanel8.Items.Add(Me.ButtonItem295)
        Me.ButtonItem296.Text = "Handbuch C"
        Me.ButtonItem296.Name = "ButtonItem296"
        Me.ItemPanel8.Items.Add(Me.ButtonItem296)
        Me.ButtonItem297.Text = "Handbuch D"
        Me.ButtonItem297.Name = "ButtonItem297"
        Me.ItemPanel8.Items.Add(Me.ButtonItem297)
        Me.ButtonItem298.Text = "Handbuch E"
        Me.ButtonItem298.Name = "ButtonItem298"
        Me.ItemPanel8.Items.Add(Me.ButtonItem298)
        Me.ButtonItem299.Text = "Handbuch F"
        Me.ButtonItem299.Name = "ButtonItem299"
        Me.ItemPanel8.Items.Add(Me.ButtonItem299)
        Me.ButtonItem300.Text = "Handbuch G"
        Me.ButtonItem300.Name = "ButtonItem300"
        Me.ItemPanel8.Items.Add(Me.ButtonItem300)
        Me.ButtonItem301.Text = "Handbuch H"
        Me.ButtonItem301.Name = "ButtonItem301"
        Me.ItemPanel8.Items.Add(Me.ButtonItem301)
        Me.ButtonItem302.Text = "Handbuch I"
        Me.ButtonItem302.Name = "ButtonItem302"
        Me.ItemPanel8.Items.Add(Me.ButtonItem302)
        Me.ButtonItem303.Text = "Handbuch J"
        Me.ButtonItem303.Name = "ButtonItem303"
        Me.ItemPanel8.Items.Add(Me.ButtonItem303)
        Me.ButtonItem304.Text = "Handbuch K"
        Me.ButtonItem304.Name = "ButtonItem304"
        Me.ItemPanel8.Items.Add(Me.ButtonItem304)
        Me.ButtonItem305.Text = "Handbuch L"
        Me.ButtonItem305.Name = "ButtonItem305"
        Me.ItemPanel8.Items.Add(Me.ButtonItem305)
        Me.ButtonItem306.Text = "Handbuch M"
        Me.ButtonItem306.Name = "ButtonItem306"
        Me.ItemPanel8.Items.Add(Me.ButtonItem306)
        Me.ButtonItem307.Text = "Handbuch N"
        Me.ButtonItem307.Name = "ButtonItem307"
        Me.ItemPanel8.Items.Add(Me.ButtonItem307)
        Me.ButtonItem308.Text = "Handbuch O"
        Me.ButtonItem308.Name = "ButtonItem308"
        Me.ItemPanel8.Items.Add(Me.ButtonItem308)
        Me.ButtonItem309.Text = "Handbuch P"
        Me.ButtonItem309.Name = "ButtonItem309"
        Me.ItemPanel8.Items.Add(Me.ButtonItem309)
        Me.ButtonItem310.Text = "Handbuch Q"
        Me.ButtonItem310.Name = "ButtonItem310"
        Me.ItemPanel8.Items.Add(Me.ButtonItem310)
        Me.ButtonItem311.Text = "Handbuch R"
        Me.ButtonItem311.Name = "ButtonItem311"
        Me.ItemPanel8.Items.Add(Me.ButtonItem311)
        Me.ButtonItem312.Text = "Handbuch S"
        Me.ButtonItem312.Name = "ButtonItem312"
        Me.ItemPanel8.Items.Add(Me.ButtonItem312)
        Me.ButtonItem313.Text = "Handbuch T"
        Me.ButtonItem313.Name = "ButtonItem313"
        Me.ItemPanel8.Items.Add(Me.ButtonItem313)
        Me.CheckBoxItem121.Text = "Durchgehend"
        Me.CheckBoxItem121.Name = "CheckBoxItem121"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem121)
        Me.ButtonX9.Text = "ohne Funktion"
        Me.ButtonX9.Name = "ButtonX9"
        Me.ButtonX9.Location = New System.Drawing.Point(610, 430)
        Me.ButtonX9.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.ButtonX9)
        Me.ButtonItem314.Text = "Tutorial F"
        Me.ButtonItem314.Name = "ButtonItem314"
        Me.ItemPanel8.Items.Add(Me.ButtonItem314)
        Me.ButtonItem315.Text = "Tutorial G"
        Me.ButtonItem315.Name = "ButtonItem315"
        Me.ItemPanel8.Items.Add(Me.ButtonItem315)
        Me.ButtonItem316.Text = "Tutorial H"
        Me.ButtonItem316.Name = "ButtonItem316"
        Me.ItemPanel8.Items.Add(Me.ButtonItem316)
        Me.ButtonItem317.Text = "Tutorial I"
        Me.ButtonItem317.Name = "ButtonItem317"
        Me.ItemPanel8.Items.Add(Me.ButtonItem317)
        Me.ButtonItem318.Text = "Tutorial J"
        Me.ButtonItem318.Name = "ButtonItem318"
        Me.ItemPanel8.Items.Add(Me.ButtonItem318)
        Me.ButtonItem319.Text = "Tutorial K"
        Me.ButtonItem319.Name = "ButtonItem319"
        Me.ItemPanel8.Items.Add(Me.ButtonItem319)
        Me.ButtonItem320.Text = "Tutorial L"
        Me.ButtonItem320.Name = "ButtonItem320"
        Me.ItemPanel8.Items.Add(Me.ButtonItem320)
        Me.ButtonItem321.Text = "Tutorial M"
        Me.ButtonItem321.Name = "ButtonItem321"
        Me.ItemPanel8.Items.Add(Me.ButtonItem321)
        Me.ButtonItem322.Text = "Tutorial N"
        Me.ButtonItem322.Name = "ButtonItem322"
        Me.ItemPanel8.Items.Add(Me.ButtonItem322)
        Me.ButtonItem323.Text = "Tutorial O"
        Me.ButtonItem323.Name = "ButtonItem323"
        Me.ItemPanel8.Items.Add(Me.ButtonItem323)
        Me.ButtonItem324.Text = "Tutorial P"
        Me.ButtonItem324.Name = "ButtonItem324"
        Me.ItemPanel8.Items.Add(Me.ButtonItem324)
        Me.ButtonItem325.Text = "Tutorial Q"
        Me.ButtonItem325.Name = "ButtonItem325"
        Me.ItemPanel8.Items.Add(Me.ButtonItem325)
        Me.ButtonItem326.Text = "Tutorial R"
        Me.ButtonItem326.Name = "ButtonItem326"
        Me.ItemPanel8.Items.Add(Me.ButtonItem326)
        Me.ButtonItem327.Text = "Tutorial S"
        Me.ButtonItem327.Name = "ButtonItem327"
        Me.ItemPanel8.Items.Add(Me.ButtonItem327)
        Me.ButtonItem328.Text = "Tutorial T"
        Me.ButtonItem328.Name = "ButtonItem328"
        Me.ItemPanel8.Items.Add(Me.ButtonItem328)
        Me.Label1.Text = "Hilfe"
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(10, 460)
        Me.Label1.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.Label1)
        Me.Label2.Text = "Bibliothek"
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(160, 460)
        Me.Label2.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.Label2)
        Me.ButtonItem329.Text = "ohne Funktion"
        Me.ButtonItem329.Name = "ButtonItem329"
        Me.ItemPanel8.Items.Add(Me.ButtonItem329)
        Me.CheckBoxItem122.Text = "Auswerferschublade"
        Me.CheckBoxItem122.Name = "CheckBoxItem122"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem122)
        Me.CheckBoxItem123.Text = "Abstand Arbeitsplatte"
        Me.CheckBoxItem123.Name = "CheckBoxItem123"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem123)
        Me.CheckBoxItem124.Text = "Rahmen Arbeitsplatte"
        Me.CheckBoxItem124.Name = "CheckBoxItem124"
        Me.ItemPanel8.Items.Add(Me.CheckBoxItem124)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Location = New System.Drawing.Point(310, 460)
        Me.ComboBox3.Size = New System.Drawing.Size(140, 24)
        Me.MetroTabPanel8.Controls.Add(Me.ComboBox3)
        Me.ButtonItem330.Text = "KI Rendering"
        Me.ButtonItem330.Name = "ButtonItem330"
        Me.ItemPanel8.Items.Add(Me.ButtonItem330)
        Me.ComboBoxEx6.Name = "ComboBoxEx6"
        Me.ComboBoxEx6.Location = New System.Drawing.Point(460, 460)
        Me.ComboBoxEx6.Size = New System.Drawing.Size(140, 24)
        Me.ComboBoxEx6.Visible = False
        Me.MetroTabPanel8.Controls.Add(Me.ComboBoxEx6)
        Me.ComboBoxItem8.Items.AddRange(New Object() {"Dowel", "Minifix", "ClamexP14"})
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Name = "TelteDex2017"
        Me.Text = "TelteDex 20XX"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
