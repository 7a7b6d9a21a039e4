/*
 * Lays out viewer, support, lighting and camera ribbon items and wires their event handlers.
 */
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevComponents.DotNetBar;
using PelvaTor.Properties;

namespace PelvaTor
{
    public partial class PelvaTor : Form
    {
        private void InitializeComponentPart3()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(PelvaTor));
            this.comboBoxViewerCameras.CanCustomize = false;
            this.comboBoxViewerCameras.ComboWidth = 60;
            this.comboBoxViewerCameras.DropDownHeight = 106;
            this.comboBoxViewerCameras.DropDownWidth = 5;
            this.comboBoxViewerCameras.ItemHeight = 29;
            this.comboBoxViewerCameras.LabelForeColor = System.Drawing.Color.Silver;
            this.comboBoxViewerCameras.Name = "comboBoxViewerCameras";
            resources.ApplyResources(this.comboBoxViewerCameras, "comboBoxViewerCameras");
            this.comboBoxViewerCameras.SelectedIndexChanged += new System.EventHandler(this.comboBoxViewerCameras_SelectedIndexChanged);
            // 
            // labelItem17
            // 
            this.labelItem17.Name = "labelItem17";
            resources.ApplyResources(this.labelItem17, "labelItem17");
            this.labelItem17.Width = 5;
            // 
            // labelItem18
            // 
            this.labelItem18.Name = "labelItem18";
            resources.ApplyResources(this.labelItem18, "labelItem18");
            this.labelItem18.Width = 5;
            // 
            // itemContainer29
            // 
            this.itemContainer29.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer29.Name = "itemContainer29";
            this.itemContainer29.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.buttonViewerCameraFront,
            this.buttonViewerCameraTop,
            this.buttonViewerCameraSide});
            this.itemContainer29.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer29.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
            // 
            // buttonViewerCameraFront
            // 
            this.buttonViewerCameraFront.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.buttonViewerCameraFront.FixedSize = new System.Drawing.Size(65, 0);
            this.buttonViewerCameraFront.Image = global::PelvaTor.Properties.Resources.frontview;
            this.buttonViewerCameraFront.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
            this.buttonViewerCameraFront.Name = "buttonViewerCameraFront";
            resources.ApplyResources(this.buttonViewerCameraFront, "buttonViewerCameraFront");
            this.buttonViewerCameraFront.SubItemsExpandWidth = 14;
            this.buttonViewerCameraFront.Click += new System.EventHandler(this.buttonCameraResetToDefault_Click);
            // 
            // buttonViewerCameraTop
            // 
            this.buttonViewerCameraTop.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.buttonViewerCameraTop.FixedSize = new System.Drawing.Size(65, 0);
            this.buttonViewerCameraTop.Image = global::PelvaTor.Properties.Resources.topview;
            this.buttonViewerCameraTop.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
            this.buttonViewerCameraTop.Name = "buttonViewerCameraTop";
            resources.ApplyResources(this.buttonViewerCameraTop, "buttonViewerCameraTop");
            this.buttonViewerCameraTop.SubItemsExpandWidth = 14;
            this.buttonViewerCameraTop.Click += new System.EventHandler(this.buttonCameraSetTopView_Click);
            // 
            // buttonViewerCameraSide
            // 
            this.buttonViewerCameraSide.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.buttonViewerCameraSide.FixedSize = new System.Drawing.Size(65, 0);
            this.buttonViewerCameraSide.Image = global::PelvaTor.Properties.Resources.sideview;
            this.buttonViewerCameraSide.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
            this.buttonViewerCameraSide.Name = "buttonViewerCameraSide";
            resources.ApplyResources(this.buttonViewerCameraSide, "buttonViewerCameraSide");
            this.buttonViewerCameraSide.SubItemsExpandWidth = 14;
            this.buttonViewerCameraSide.Click += new System.EventHandler(this.buttonCameraSetSideView_Click);
            // 
            // ribbonBarViewerScene
            // 
            this.ribbonBarViewerScene.AutoOverflowEnabled = true;
            this.ribbonBarViewerScene.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarViewerScene.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarViewerScene.ContainerControlProcessDialogKey = true;
            resources.ApplyResources(this.ribbonBarViewerScene, "ribbonBarViewerScene");
            this.ribbonBarViewerScene.DragDropSupport = true;
            this.ribbonBarViewerScene.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainer1});
            this.ribbonBarViewerScene.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
            this.ribbonBarViewerScene.Name = "ribbonBarViewerScene";
            this.ribbonBarViewerScene.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonBarViewerScene.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarViewerScene.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // itemContainer1
            // 
            this.itemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer1.ItemSpacing = 5;
            this.itemContainer1.Name = "itemContainer1";
            this.itemContainer1.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.buttonItemViewerLoad,
            this.buttonViewerShowAll,
            this.buttonItemViewerPreview});
            this.itemContainer1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer1.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
            // 
            // buttonItemViewerLoad
            // 
            this.buttonItemViewerLoad.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.buttonItemViewerLoad.Image = global::PelvaTor.Properties.Resources.document;
            this.buttonItemViewerLoad.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
            this.buttonItemViewerLoad.Name = "buttonItemViewerLoad";
            resources.ApplyResources(this.buttonItemViewerLoad, "buttonItemViewerLoad");
            this.buttonItemViewerLoad.SubItemsExpandWidth = 14;
            this.buttonItemViewerLoad.Click += new System.EventHandler(this.buttonItemLoad_Click);
            // 
            // buttonViewerShowAll
            // 
            this.buttonViewerShowAll.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.buttonViewerShowAll.Image = global::PelvaTor.Properties.Resources.refresh;
            this.buttonViewerShowAll.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
            this.buttonViewerShowAll.Name = "buttonViewerShowAll";
            resources.ApplyResources(this.buttonViewerShowAll, "buttonViewerShowAll");
            this.buttonViewerShowAll.Stretch = true;
            this.buttonViewerShowAll.SubItemsExpandWidth = 14;
            this.buttonViewerShowAll.Click += new System.EventHandler(this.buttonItemShowAll_Click);
            // 
            // buttonItemViewerPreview
            // 
            this.buttonItemViewerPreview.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.buttonItemViewerPreview.Image = global::PelvaTor.Properties.Resources.polaroids;
            this.buttonItemViewerPreview.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
            this.buttonItemViewerPreview.Name = "buttonItemViewerPreview";
            resources.ApplyResources(this.buttonItemViewerPreview, "buttonItemViewerPreview");
            this.buttonItemViewerPreview.SubItemsExpandWidth = 14;
            this.buttonItemViewerPreview.Click += new System.EventHandler(this.buttonQuickPreview_Click);
            // 
            // ribbonPanelSupport
            // 
            this.ribbonPanelSupport.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonPanelSupport.Controls.Add(this.ribbonBarSupportHardware);
            this.ribbonPanelSupport.Controls.Add(this.ribbonBarBenchmark);
            this.ribbonPanelSupport.Controls.Add(this.ribbonBarSupportLogs);
            resources.ApplyResources(this.ribbonPanelSupport, "ribbonPanelSupport");
            this.ribbonPanelSupport.Name = "ribbonPanelSupport";
            this.ribbonPanelSupport.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonPanelSupport.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonPanelSupport.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // ribbonBarSupportHardware
            // 
            this.ribbonBarSupportHardware.AutoOverflowEnabled = true;
            this.ribbonBarSupportHardware.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarSupportHardware.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarSupportHardware.ContainerControlProcessDialogKey = true;
            resources.ApplyResources(this.ribbonBarSupportHardware, "ribbonBarSupportHardware");
            this.ribbonBarSupportHardware.DragDropSupport = true;
            this.ribbonBarSupportHardware.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainerSupportHardwareV});
            this.ribbonBarSupportHardware.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
            this.ribbonBarSupportHardware.Name = "ribbonBarSupportHardware";
            this.ribbonBarSupportHardware.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonBarSupportHardware.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarSupportHardware.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // itemContainerSupportHardwareV
            // 
            this.itemContainerSupportHardwareV.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSupportHardwareV.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainerSupportHardwareV.Name = "itemContainerSupportHardwareV";
            this.itemContainerSupportHardwareV.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainerSupportHardwareH1,
            this.itemContainer12,
            this.itemContainer14,
            this.itemContainer16});
            this.itemContainerSupportHardwareV.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSupportHardwareV.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Bottom;
            // 
            // itemContainerSupportHardwareH1
            // 
            this.itemContainerSupportHardwareH1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSupportHardwareH1.Name = "itemContainerSupportHardwareH1";
            this.itemContainerSupportHardwareH1.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelHardwareCPU,
            this.labelHardwareCPUValue});
            this.itemContainerSupportHardwareH1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelHardwareCPU
            // 
            this.labelHardwareCPU.Name = "labelHardwareCPU";
            resources.ApplyResources(this.labelHardwareCPU, "labelHardwareCPU");
            this.labelHardwareCPU.Width = 75;
            // 
            // labelHardwareCPUValue
            // 
            this.labelHardwareCPUValue.Name = "labelHardwareCPUValue";
            resources.ApplyResources(this.labelHardwareCPUValue, "labelHardwareCPUValue");
            this.labelHardwareCPUValue.Width = 320;
            // 
            // itemContainer12
            // 
            this.itemContainer12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer12.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center;
            this.itemContainer12.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainer12.Name = "itemContainer12";
            this.itemContainer12.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainerSupportHardwareH2});
            this.itemContainer12.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // itemContainerSupportHardwareH2
            // 
            this.itemContainerSupportHardwareH2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSupportHardwareH2.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center;
            this.itemContainerSupportHardwareH2.Name = "itemContainerSupportHardwareH2";
            this.itemContainerSupportHardwareH2.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelHardwareGPU,
            this.labelHardwareGPUValue});
            this.itemContainerSupportHardwareH2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelHardwareGPU
            // 
            this.labelHardwareGPU.Name = "labelHardwareGPU";
            resources.ApplyResources(this.labelHardwareGPU, "labelHardwareGPU");
            this.labelHardwareGPU.Width = 75;
            // 
            // labelHardwareGPUValue
            // 
            this.labelHardwareGPUValue.Name = "labelHardwareGPUValue";
            resources.ApplyResources(this.labelHardwareGPUValue, "labelHardwareGPUValue");
            this.labelHardwareGPUValue.Width = 320;
            // 
            // itemContainer14
            // 
            this.itemContainer14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer14.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainer14.Name = "itemContainer14";
            this.itemContainer14.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainerSupportHardwareH3});
            this.itemContainer14.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // itemContainerSupportHardwareH3
            // 
            this.itemContainerSupportHardwareH3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSupportHardwareH3.Name = "itemContainerSupportHardwareH3";
            this.itemContainerSupportHardwareH3.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelHardwareHarddrive,
            this.labelHardwareHarddriveAndSize});
            this.itemContainerSupportHardwareH3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelHardwareHarddrive
            // 
            this.labelHardwareHarddrive.Name = "labelHardwareHarddrive";
            resources.ApplyResources(this.labelHardwareHarddrive, "labelHardwareHarddrive");
            this.labelHardwareHarddrive.Width = 75;
            // 
            // labelHardwareHarddriveAndSize
            // 
            this.labelHardwareHarddriveAndSize.Name = "labelHardwareHarddriveAndSize";
            resources.ApplyResources(this.labelHardwareHarddriveAndSize, "labelHardwareHarddriveAndSize");
            this.labelHardwareHarddriveAndSize.Width = 320;
            // 
            // itemContainer16
            // 
            this.itemContainer16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer16.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainer16.Name = "itemContainer16";
            this.itemContainer16.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainerSupportHardwareH4});
            this.itemContainer16.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // itemContainerSupportHardwareH4
            // 
            this.itemContainerSupportHardwareH4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSupportHardwareH4.Name = "itemContainerSupportHardwareH4";
            this.itemContainerSupportHardwareH4.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelHardwareRam,
            this.labelHardwareRamSizeAndUsage});
            this.itemContainerSupportHardwareH4.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelHardwareRam
            // 
            this.labelHardwareRam.Name = "labelHardwareRam";
            resources.ApplyResources(this.labelHardwareRam, "labelHardwareRam");
            this.labelHardwareRam.Width = 75;
            // 
            // labelHardwareRamSizeAndUsage
            // 
            this.labelHardwareRamSizeAndUsage.Name = "labelHardwareRamSizeAndUsage";
            resources.ApplyResources(this.labelHardwareRamSizeAndUsage, "labelHardwareRamSizeAndUsage");
            this.labelHardwareRamSizeAndUsage.Width = 320;
            // 
            // ribbonBarBenchmark
            // 
            this.ribbonBarBenchmark.AutoOverflowEnabled = true;
            this.ribbonBarBenchmark.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarBenchmark.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarBenchmark.ContainerControlProcessDialogKey = true;
            resources.ApplyResources(this.ribbonBarBenchmark, "ribbonBarBenchmark");
            this.ribbonBarBenchmark.DragDropSupport = true;
            this.ribbonBarBenchmark.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelItem1,
            this.itemContainer5,
            this.labelItem9,
            this.buttonRunPreviewBenchmark,
            this.buttonRunFileBenchmark,
            this.buttonBenchmarkCancel,
            this.spacer100,
            this.labelItem2,
            this.itemContainerSupportBenchmark,
            this.labelItem3,
            this.buttonBenchmarkSendResults,
            this.labelItem13,
            this.buttonShowCurrentResults});
            this.ribbonBarBenchmark.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
            this.ribbonBarBenchmark.Name = "ribbonBarBenchmark";
            this.ribbonBarBenchmark.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonBarBenchmark.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarBenchmark.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelItem1
            // 
            this.labelItem1.Name = "labelItem1";
            this.labelItem1.Width = 10;
            // 
            // itemContainer5
            // 
            this.itemContainer5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer5.ItemSpacing = 2;
            this.itemContainer5.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainer5.Name = "itemContainer5";
            this.itemContainer5.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelChooseSceneAndPreset,
            this.comboBoxSceneForPresets,
            this.itemContainer6});
            this.itemContainer5.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelChooseSceneAndPreset
            // 
            this.labelChooseSceneAndPreset.Name = "labelChooseSceneAndPreset";
            this.labelChooseSceneAndPreset.PaddingLeft = 3;
            resources.ApplyResources(this.labelChooseSceneAndPreset, "labelChooseSceneAndPreset");
            // 
            // comboBoxSceneForPresets
            // 
            this.comboBoxSceneForPresets.DropDownHeight = 106;
            this.comboBoxSceneForPresets.ItemHeight = 29;
            this.comboBoxSceneForPresets.Items.AddRange(new object[] {
            this.comboItemScenario1a,
            this.comboItemScenario1b,
            this.comboItemScenario1c,
            this.comboItemScenario2,
            this.comboItemScenario3a,
            this.comboItemScenario3b,
            this.comboItemScenario4a,
            this.comboItemScenario4b,
            this.comboItemScenario4c,
            this.comboItemScenario5,
            this.comboItemScenario6});
            this.comboBoxSceneForPresets.Name = "comboBoxSceneForPresets";
            resources.ApplyResources(this.comboBoxSceneForPresets, "comboBoxSceneForPresets");
            // 
            // comboItemScenario1a
            // 
            resources.ApplyResources(this.comboItemScenario1a, "comboItemScenario1a");
            // 
            // comboItemScenario1b
            // 
            resources.ApplyResources(this.comboItemScenario1b, "comboItemScenario1b");
            // 
            // comboItemScenario1c
            // 
            resources.ApplyResources(this.comboItemScenario1c, "comboItemScenario1c");
            // 
            // comboItemScenario2
            // 
            resources.ApplyResources(this.comboItemScenario2, "comboItemScenario2");
            // 
            // comboItemScenario3a
            // 
            resources.ApplyResources(this.comboItemScenario3a, "comboItemScenario3a");
            // 
            // comboItemScenario3b
            // 
            resources.ApplyResources(this.comboItemScenario3b, "comboItemScenario3b");
            // 
            // comboItemScenario4a
            // 
            resources.ApplyResources(this.comboItemScenario4a, "comboItemScenario4a");
            // 
            // comboItemScenario4b
            // 
            resources.ApplyResources(this.comboItemScenario4b, "comboItemScenario4b");
            // 
            // comboItemScenario4c
            // 
            resources.ApplyResources(this.comboItemScenario4c, "comboItemScenario4c");
            // 
            // comboItemScenario5
            // 
            resources.ApplyResources(this.comboItemScenario5, "comboItemScenario5");
            // 
            // comboItemScenario6
            // 
            resources.ApplyResources(this.comboItemScenario6, "comboItemScenario6");
            // 
            // itemContainer6
            // 
            this.itemContainer6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer6.ItemSpacing = 10;
            this.itemContainer6.Name = "itemContainer6";
            this.itemContainer6.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.buttonBenchmarkPreset1,
            this.buttonBenchmarkPreset2,
            this.buttonBenchmarkPreset3});
            this.itemContainer6.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // buttonBenchmarkPreset1
            // 
            this.buttonBenchmarkPreset1.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground;
            this.buttonBenchmarkPreset1.Name = "buttonBenchmarkPreset1";
            resources.ApplyResources(this.buttonBenchmarkPreset1, "buttonBenchmarkPreset1");
            this.buttonBenchmarkPreset1.Click += new System.EventHandler(this.buttonBenchmarkPreset1_Click);
            // 
            // buttonBenchmarkPreset2
            // 
            this.buttonBenchmarkPreset2.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.TextOnlyAlways;
            this.buttonBenchmarkPreset2.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground;
            this.buttonBenchmarkPreset2.Name = "buttonBenchmarkPreset2";
            resources.ApplyResources(this.buttonBenchmarkPreset2, "buttonBenchmarkPreset2");
            this.buttonBenchmarkPreset2.Click += new System.EventHandler(this.buttonBenchmarkPreset2_Click);
            // 
            // buttonBenchmarkPreset3
            // 
            this.buttonBenchmarkPreset3.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground;
            this.buttonBenchmarkPreset3.Name = "buttonBenchmarkPreset3";
            resources.ApplyResources(this.buttonBenchmarkPreset3, "buttonBenchmarkPreset3");
            this.buttonBenchmarkPreset3.Click += new System.EventHandler(this.buttonBenchmarkPreset3_Click);
            // 
            // labelItem9
            // 
            this.labelItem9.Name = "labelItem9";
            this.labelItem9.Width = 10;
            // 
            // buttonRunPreviewBenchmark
            // 
            this.buttonRunPreviewBenchmark.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.buttonRunPreviewBenchmark.Image = global::PelvaTor.Properties.Resources.stopwatch_run;
            this.buttonRunPreviewBenchmark.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
            this.buttonRunPreviewBenchmark.Name = "buttonRunPreviewBenchmark";
            resources.ApplyResources(this.buttonRunPreviewBenchmark, "buttonRunPreviewBenchmark");
            this.buttonRunPreviewBenchmark.SubItemsExpandWidth = 14;
            this.buttonRunPreviewBenchmark.Click += new System.EventHandler(this.buttonRunPreviewBenchmark_Click);
            // 
            // buttonRunFileBenchmark
            // 
            this.buttonRunFileBenchmark.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.buttonRunFileBenchmark.Image = global::PelvaTor.Properties.Resources.logs;
            this.buttonRunFileBenchmark.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
            this.buttonRunFileBenchmark.Name = "buttonRunFileBenchmark";
            resources.ApplyResources(this.buttonRunFileBenchmark, "buttonRunFileBenchmark");
            this.buttonRunFileBenchmark.SubItemsExpandWidth = 14;
            this.buttonRunFileBenchmark.Visible = false;
            this.buttonRunFileBenchmark.Click += new System.EventHandler(this.buttonRunFileBenchmark_Click);
            // 
            // buttonBenchmarkCancel
            // 
            this.buttonBenchmarkCancel.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.buttonBenchmarkCancel.Image = global::PelvaTor.Properties.Resources.stop;
            this.buttonBenchmarkCancel.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
            this.buttonBenchmarkCancel.Name = "buttonBenchmarkCancel";
            resources.ApplyResources(this.buttonBenchmarkCancel, "buttonBenchmarkCancel");
            this.buttonBenchmarkCancel.SubItemsExpandWidth = 14;
            this.buttonBenchmarkCancel.Click += new System.EventHandler(this.buttonBenchmarkCancel_Click);
            // 
            // spacer100
            // 
            this.spacer100.Name = "spacer100";
            this.spacer100.Width = 10;
            // 
            // labelItem2
            // 
            this.labelItem2.Name = "labelItem2";
            this.labelItem2.Width = 10;
            // 
            // itemContainerSupportBenchmark
            // 
            this.itemContainerSupportBenchmark.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSupportBenchmark.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainerSupportBenchmark.Name = "itemContainerSupportBenchmark";
            this.itemContainerSupportBenchmark.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelBenchmarkOverall,
            this.labelBenchmarkOverallStopwatch,
            this.labelBenchmarkLastDuration});
            this.itemContainerSupportBenchmark.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelBenchmarkOverall
            // 
            this.labelBenchmarkOverall.Name = "labelBenchmarkOverall";
            resources.ApplyResources(this.labelBenchmarkOverall, "labelBenchmarkOverall");
            // 
            // labelBenchmarkOverallStopwatch
            // 
            this.labelBenchmarkOverallStopwatch.Font = new System.Drawing.Font("Microsoft Sans Serif", 21.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.labelBenchmarkOverallStopwatch.Name = "labelBenchmarkOverallStopwatch";
            resources.ApplyResources(this.labelBenchmarkOverallStopwatch, "labelBenchmarkOverallStopwatch");
            // 
            // labelBenchmarkLastDuration
            // 
            this.labelBenchmarkLastDuration.Name = "labelBenchmarkLastDuration";
            resources.ApplyResources(this.labelBenchmarkLastDuration, "labelBenchmarkLastDuration");
            // 
            // labelItem3
            // 
            this.labelItem3.Name = "labelItem3";
            this.labelItem3.Width = 10;
            // 
            // buttonBenchmarkSendResults
            // 
            this.buttonBenchmarkSendResults.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.buttonBenchmarkSendResults.Image = global::PelvaTor.Properties.Resources.mail_server;
            this.buttonBenchmarkSendResults.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
            this.buttonBenchmarkSendResults.Name = "buttonBenchmarkSendResults";
            resources.ApplyResources(this.buttonBenchmarkSendResults, "buttonBenchmarkSendResults");
            this.buttonBenchmarkSendResults.SubItemsExpandWidth = 14;
            this.buttonBenchmarkSendResults.Click += new System.EventHandler(this.buttonBenchmarkSendResults_Click);
            // 
            // labelItem13
            // 
            this.labelItem13.Name = "labelItem13";
            this.labelItem13.Width = 10;
            // 
            // buttonShowCurrentResults
            // 
            this.buttonShowCurrentResults.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.buttonShowCurrentResults.Image = global::PelvaTor.Properties.Resources.text;
            this.buttonShowCurrentResults.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
            this.buttonShowCurrentResults.Name = "buttonShowCurrentResults";
            resources.ApplyResources(this.buttonShowCurrentResults, "buttonShowCurrentResults");
            this.buttonShowCurrentResults.SubItemsExpandWidth = 14;
            this.buttonShowCurrentResults.Click += new System.EventHandler(this.buttonShowCurrentResults_Click);
            // 
            // ribbonBarSupportLogs
            // 
            this.ribbonBarSupportLogs.AutoOverflowEnabled = true;
            this.ribbonBarSupportLogs.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarSupportLogs.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarSupportLogs.ContainerControlProcessDialogKey = true;
            resources.ApplyResources(this.ribbonBarSupportLogs, "ribbonBarSupportLogs");
            this.ribbonBarSupportLogs.DragDropSupport = true;
            this.ribbonBarSupportLogs.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.buttonItemLogs});
            this.ribbonBarSupportLogs.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
            this.ribbonBarSupportLogs.Name = "ribbonBarSupportLogs";
            this.ribbonBarSupportLogs.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonBarSupportLogs.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarSupportLogs.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // buttonItemLogs
            // 
            this.buttonItemLogs.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.buttonItemLogs.Image = global::PelvaTor.Properties.Resources.console;
            this.buttonItemLogs.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
            this.buttonItemLogs.Name = "buttonItemLogs";
            resources.ApplyResources(this.buttonItemLogs, "buttonItemLogs");
            this.buttonItemLogs.SubItemsExpandWidth = 14;
            this.buttonItemLogs.Click += new System.EventHandler(this.buttonItemShowDebugger_Click);
            // 
            // ribbonPanelLighing
            // 
            this.ribbonPanelLighing.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonPanelLighing.Controls.Add(this.ribbonBarAmbientLight);
            this.ribbonPanelLighing.Controls.Add(this.ribbonBarLightIntensity);
            this.ribbonPanelLighing.Controls.Add(this.ribbonBarLightPosition);
            this.ribbonPanelLighing.Controls.Add(this.ribbonBarLights);
            resources.ApplyResources(this.ribbonPanelLighing, "ribbonPanelLighing");
            this.ribbonPanelLighing.Name = "ribbonPanelLighing";
            this.ribbonPanelLighing.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonPanelLighing.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonPanelLighing.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // ribbonBarAmbientLight
            // 
            this.ribbonBarAmbientLight.AutoOverflowEnabled = true;
            this.ribbonBarAmbientLight.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarAmbientLight.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarAmbientLight.ContainerControlProcessDialogKey = true;
            resources.ApplyResources(this.ribbonBarAmbientLight, "ribbonBarAmbientLight");
            this.ribbonBarAmbientLight.DragDropSupport = true;
            this.ribbonBarAmbientLight.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainerLightingAmbientLight});
            this.ribbonBarAmbientLight.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
            this.ribbonBarAmbientLight.Name = "ribbonBarAmbientLight";
            this.ribbonBarAmbientLight.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonBarAmbientLight.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarAmbientLight.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // itemContainerLightingAmbientLight
            // 
            this.itemContainerLightingAmbientLight.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerLightingAmbientLight.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainerLightingAmbientLight.Name = "itemContainerLightingAmbientLight";
            this.itemContainerLightingAmbientLight.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.sliderAmbientLightIntensity});
            this.itemContainerLightingAmbientLight.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerLightingAmbientLight.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Bottom;
            // 
            // sliderAmbientLightIntensity
            // 
            this.sliderAmbientLightIntensity.LabelPosition = DevComponents.DotNetBar.eSliderLabelPosition.Bottom;
            this.sliderAmbientLightIntensity.Name = "sliderAmbientLightIntensity";
            resources.ApplyResources(this.sliderAmbientLightIntensity, "sliderAmbientLightIntensity");
            this.sliderAmbientLightIntensity.TrackMarker = false;
            this.sliderAmbientLightIntensity.Value = 0;
            this.sliderAmbientLightIntensity.ValueChanged += new System.EventHandler(this.sliderAmbientLightIntensity_ValueChanged);
            // 
            // ribbonBarLightIntensity
            // 
            this.ribbonBarLightIntensity.AutoOverflowEnabled = true;
            this.ribbonBarLightIntensity.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarLightIntensity.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarLightIntensity.ContainerControlProcessDialogKey = true;
            resources.ApplyResources(this.ribbonBarLightIntensity, "ribbonBarLightIntensity");
            this.ribbonBarLightIntensity.DragDropSupport = true;
            this.ribbonBarLightIntensity.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainerLightingIntensity});
            this.ribbonBarLightIntensity.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
            this.ribbonBarLightIntensity.Name = "ribbonBarLightIntensity";
            this.ribbonBarLightIntensity.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonBarLightIntensity.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarLightIntensity.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // itemContainerLightingIntensity
            // 
            this.itemContainerLightingIntensity.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerLightingIntensity.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainerLightingIntensity.Name = "itemContainerLightingIntensity";
            this.itemContainerLightingIntensity.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.sliderLightIntensity});
            this.itemContainerLightingIntensity.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerLightingIntensity.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Bottom;
            // 
            // sliderLightIntensity
            // 
            this.sliderLightIntensity.LabelPosition = DevComponents.DotNetBar.eSliderLabelPosition.Bottom;
            this.sliderLightIntensity.Maximum = 5000;
            this.sliderLightIntensity.Minimum = 10;
            this.sliderLightIntensity.Name = "sliderLightIntensity";
            this.sliderLightIntensity.Step = 5;
            resources.ApplyResources(this.sliderLightIntensity, "sliderLightIntensity");
            this.sliderLightIntensity.TrackMarker = false;
            this.sliderLightIntensity.Value = 0;
            this.sliderLightIntensity.ValueChanged += new System.EventHandler(this.sliderLightIntensity_ValueChanged);
            // 
            // ribbonBarLightPosition
            // 
            this.ribbonBarLightPosition.AutoOverflowEnabled = true;
            this.ribbonBarLightPosition.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarLightPosition.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarLightPosition.ContainerControlProcessDialogKey = true;
            resources.ApplyResources(this.ribbonBarLightPosition, "ribbonBarLightPosition");
            this.ribbonBarLightPosition.DragDropSupport = true;
            this.ribbonBarLightPosition.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.spacer18,
            this.itemContainer37,
            this.spacer19});
            this.ribbonBarLightPosition.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
            this.ribbonBarLightPosition.Name = "ribbonBarLightPosition";
            this.ribbonBarLightPosition.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonBarLightPosition.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarLightPosition.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // spacer18
            // 
            this.spacer18.Name = "spacer18";
            resources.ApplyResources(this.spacer18, "spacer18");
            this.spacer18.Width = 5;
            // 
            // itemContainer37
            // 
            this.itemContainer37.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer37.ItemSpacing = 5;
            this.itemContainer37.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainer37.Name = "itemContainer37";
            this.itemContainer37.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainer38,
            this.itemContainer39,
            this.itemContainer40});
            this.itemContainer37.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer37.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
            // 
            // itemContainer38
            // 
            this.itemContainer38.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer38.Name = "itemContainer38";
            this.itemContainer38.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelLightingPositionX,
            this.textBoxLightPositionX,
            this.labelLightingPositionMM1});
            this.itemContainer38.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelLightingPositionX
            // 
            this.labelLightingPositionX.Name = "labelLightingPositionX";
            resources.ApplyResources(this.labelLightingPositionX, "labelLightingPositionX");
            // 
            // textBoxLightPositionX
            // 
            this.textBoxLightPositionX.FocusHighlightEnabled = true;
            this.textBoxLightPositionX.Name = "textBoxLightPositionX";
            resources.ApplyResources(this.textBoxLightPositionX, "textBoxLightPositionX");
            this.textBoxLightPositionX.WatermarkColor = System.Drawing.SystemColors.GrayText;
            this.textBoxLightPositionX.TextChanged += new System.EventHandler(this.textBoxLightPositionX_TextChanged);
            // 
            // labelLightingPositionMM1
            // 
            this.labelLightingPositionMM1.Name = "labelLightingPositionMM1";
            resources.ApplyResources(this.labelLightingPositionMM1, "labelLightingPositionMM1");
            // 
            // itemContainer39
            // 
            this.itemContainer39.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer39.Name = "itemContainer39";
            this.itemContainer39.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelLightingPositionY,
            this.textBoxLightPositionY,
            this.labelLightingPositionMM2});
            this.itemContainer39.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelLightingPositionY
            // 
            this.labelLightingPositionY.Name = "labelLightingPositionY";
            this.labelLightingPositionY.PaddingLeft = 1;
            resources.ApplyResources(this.labelLightingPositionY, "labelLightingPositionY");
            // 
            // textBoxLightPositionY
            // 
            this.textBoxLightPositionY.FocusHighlightEnabled = true;
            this.textBoxLightPositionY.Name = "textBoxLightPositionY";
            resources.ApplyResources(this.textBoxLightPositionY, "textBoxLightPositionY");
            this.textBoxLightPositionY.WatermarkColor = System.Drawing.SystemColors.GrayText;
            this.textBoxLightPositionY.TextChanged += new System.EventHandler(this.textBoxLightPositionY_TextChanged);
            // 
            // labelLightingPositionMM2
            // 
            this.labelLightingPositionMM2.Name = "labelLightingPositionMM2";
            resources.ApplyResources(this.labelLightingPositionMM2, "labelLightingPositionMM2");
            // 
            // itemContainer40
            // 
            this.itemContainer40.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer40.Name = "itemContainer40";
            this.itemContainer40.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelLightingPositionZ,
            this.textBoxLightPositionZ,
            this.labelLightingPositionMM3});
            this.itemContainer40.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelLightingPositionZ
            // 
            this.labelLightingPositionZ.Name = "labelLightingPositionZ";
            this.labelLightingPositionZ.PaddingLeft = 1;
            resources.ApplyResources(this.labelLightingPositionZ, "labelLightingPositionZ");
            // 
            // textBoxLightPositionZ
            // 
            this.textBoxLightPositionZ.FocusHighlightEnabled = true;
            this.textBoxLightPositionZ.Name = "textBoxLightPositionZ";
            resources.ApplyResources(this.textBoxLightPositionZ, "textBoxLightPositionZ");
            this.textBoxLightPositionZ.WatermarkColor = System.Drawing.SystemColors.GrayText;
            this.textBoxLightPositionZ.TextChanged += new System.EventHandler(this.textBoxLightPositionZ_TextChanged);
            // 
            // labelLightingPositionMM3
            // 
            this.labelLightingPositionMM3.Name = "labelLightingPositionMM3";
            resources.ApplyResources(this.labelLightingPositionMM3, "labelLightingPositionMM3");
            // 
            // spacer19
            // 
            this.spacer19.Name = "spacer19";
            resources.ApplyResources(this.spacer19, "spacer19");
            this.spacer19.Width = 5;
            // 
            // ribbonBarLights
            // 
            this.ribbonBarLights.AutoOverflowEnabled = true;
            this.ribbonBarLights.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarLights.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarLights.ContainerControlProcessDialogKey = true;
            resources.ApplyResources(this.ribbonBarLights, "ribbonBarLights");
            this.ribbonBarLights.DragDropSupport = true;
            this.ribbonBarLights.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.spacer15,
            this.itemContainerLightingLights,
            this.spacer16,
            this.itemContainerLightingLights2,
            this.spacer17});
            this.ribbonBarLights.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
            this.ribbonBarLights.Name = "ribbonBarLights";
            this.ribbonBarLights.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonBarLights.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarLights.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // spacer15
            // 
            this.spacer15.Name = "spacer15";
            resources.ApplyResources(this.spacer15, "spacer15");
            this.spacer15.Width = 5;
            // 
            // itemContainerLightingLights
            // 
            this.itemContainerLightingLights.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerLightingLights.Name = "itemContainerLightingLights";
            this.itemContainerLightingLights.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainerLightingLights_1});
            this.itemContainerLightingLights.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerLightingLights.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
            // 
            // itemContainerLightingLights_1
            // 
            this.itemContainerLightingLights_1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerLightingLights_1.ItemSpacing = 3;
            this.itemContainerLightingLights_1.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainerLightingLights_1.Name = "itemContainerLightingLights_1";
            this.itemContainerLightingLights_1.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelItemLightingLightsNumber,
            this.comboBoxLights});
            this.itemContainerLightingLights_1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelItemLightingLightsNumber
            // 
            this.labelItemLightingLightsNumber.Name = "labelItemLightingLightsNumber";
            this.labelItemLightingLightsNumber.PaddingLeft = 5;
            resources.ApplyResources(this.labelItemLightingLightsNumber, "labelItemLightingLightsNumber");
            // 
            // comboBoxLights
            // 
            this.comboBoxLights.CanCustomize = false;
            this.comboBoxLights.ComboWidth = 50;
            this.comboBoxLights.DropDownHeight = 106;
            this.comboBoxLights.DropDownWidth = 50;
            this.comboBoxLights.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far;
            this.comboBoxLights.ItemHeight = 29;
            this.comboBoxLights.LabelForeColor = System.Drawing.Color.Silver;
            this.comboBoxLights.Name = "comboBoxLights";
            resources.ApplyResources(this.comboBoxLights, "comboBoxLights");
            this.comboBoxLights.SelectedIndexChanged += new System.EventHandler(this.comboBoxLights_SelectedIndexChanged);
            // 
            // spacer16
            // 
            this.spacer16.Name = "spacer16";
            resources.ApplyResources(this.spacer16, "spacer16");
            this.spacer16.Width = 5;
            // 
            // itemContainerLightingLights2
            // 
            this.itemContainerLightingLights2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerLightingLights2.ItemSpacing = 5;
            this.itemContainerLightingLights2.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainerLightingLights2.Name = "itemContainerLightingLights2";
            this.itemContainerLightingLights2.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.switchButtonLightEnabled,
            this.switchButtonLightResultsShadow,
            this.switchButtonSoftShadows});
            this.itemContainerLightingLights2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerLightingLights2.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
            // 
            // switchButtonLightEnabled
            // 
            this.switchButtonLightEnabled.Name = "switchButtonLightEnabled";
            this.switchButtonLightEnabled.OffBackColor = System.Drawing.Color.Tomato;
            resources.ApplyResources(this.switchButtonLightEnabled, "switchButtonLightEnabled");
            this.switchButtonLightEnabled.OffTextColor = System.Drawing.Color.White;
            this.switchButtonLightEnabled.OnBackColor = System.Drawing.Color.LightGreen;
            this.switchButtonLightEnabled.OnTextColor = System.Drawing.Color.Black;
            this.switchButtonLightEnabled.ValueChanged += new System.EventHandler(this.switchButtonLightEnabled_ValueChanged);
            // 
            // switchButtonLightResultsShadow
            // 
            this.switchButtonLightResultsShadow.Name = "switchButtonLightResultsShadow";
            this.switchButtonLightResultsShadow.OffBackColor = System.Drawing.Color.Tomato;
            resources.ApplyResources(this.switchButtonLightResultsShadow, "switchButtonLightResultsShadow");
            this.switchButtonLightResultsShadow.OffTextColor = System.Drawing.Color.White;
            this.switchButtonLightResultsShadow.OnBackColor = System.Drawing.Color.LightGreen;
            this.switchButtonLightResultsShadow.OnTextColor = System.Drawing.Color.Black;
            this.switchButtonLightResultsShadow.TextPadding.Right = 10;
            this.switchButtonLightResultsShadow.ValueChanged += new System.EventHandler(this.switchButtonLightResultsShadow_ValueChanged);
            // 
            // switchButtonSoftShadows
            // 
            this.switchButtonSoftShadows.Name = "switchButtonSoftShadows";
            this.switchButtonSoftShadows.OffBackColor = System.Drawing.Color.Tomato;
            resources.ApplyResources(this.switchButtonSoftShadows, "switchButtonSoftShadows");
            this.switchButtonSoftShadows.OffTextColor = System.Drawing.Color.White;
            this.switchButtonSoftShadows.OnBackColor = System.Drawing.Color.LightGreen;
            this.switchButtonSoftShadows.OnTextColor = System.Drawing.Color.Black;
            this.switchButtonSoftShadows.TextPadding.Right = 10;
            // 
            // spacer17
            // 
            this.spacer17.Name = "spacer17";
            resources.ApplyResources(this.spacer17, "spacer17");
            this.spacer17.Width = 5;
            // 
            // ribbonPanelCamera
            // 
            this.ribbonPanelCamera.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonPanelCamera.Controls.Add(this.ribbonBarFieldOfView);
            this.ribbonPanelCamera.Controls.Add(this.ribbonBarCameraTarget);
            this.ribbonPanelCamera.Controls.Add(this.ribbonBarCameraPosition);
            this.ribbonPanelCamera.Controls.Add(this.ribbonBarSwitchCamera);
            this.ribbonPanelCamera.Controls.Add(this.ribbonBarCameraModes);
            resources.ApplyResources(this.ribbonPanelCamera, "ribbonPanelCamera");
            this.ribbonPanelCamera.Name = "ribbonPanelCamera";
            this.ribbonPanelCamera.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonPanelCamera.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonPanelCamera.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // ribbonBarFieldOfView
            // 
            this.ribbonBarFieldOfView.AutoOverflowEnabled = true;
            this.ribbonBarFieldOfView.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarFieldOfView.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarFieldOfView.ContainerControlProcessDialogKey = true;
            resources.ApplyResources(this.ribbonBarFieldOfView, "ribbonBarFieldOfView");
            this.ribbonBarFieldOfView.DragDropSupport = true;
            this.ribbonBarFieldOfView.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainerCameraFOV});
            this.ribbonBarFieldOfView.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
            this.ribbonBarFieldOfView.Name = "ribbonBarFieldOfView";
            this.ribbonBarFieldOfView.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonBarFieldOfView.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarFieldOfView.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // itemContainerCameraFOV
            // 
            this.itemContainerCameraFOV.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerCameraFOV.Name = "itemContainerCameraFOV";
            this.itemContainerCameraFOV.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.sliderCameraFieldOfView});
            this.itemContainerCameraFOV.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerCameraFOV.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Bottom;
            // 
            // sliderCameraFieldOfView
            // 
            this.sliderCameraFieldOfView.LabelPosition = DevComponents.DotNetBar.eSliderLabelPosition.Bottom;
            this.sliderCameraFieldOfView.Maximum = 90;
            this.sliderCameraFieldOfView.Minimum = 1;
            this.sliderCameraFieldOfView.Name = "sliderCameraFieldOfView";
            resources.ApplyResources(this.sliderCameraFieldOfView, "sliderCameraFieldOfView");
            this.sliderCameraFieldOfView.TrackMarker = false;
            this.sliderCameraFieldOfView.Value = 0;
            this.sliderCameraFieldOfView.ValueChanged += new System.EventHandler(this.sliderCameraFieldOfView_ValueChanged);
            // 
            // ribbonBarCameraTarget
            // 
            this.ribbonBarCameraTarget.AutoOverflowEnabled = true;
            this.ribbonBarCameraTarget.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarCameraTarget.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarCameraTarget.ContainerControlProcessDialogKey = true;
            resources.ApplyResources(this.ribbonBarCameraTarget, "ribbonBarCameraTarget");
            this.ribbonBarCameraTarget.DragDropSupport = true;
            this.ribbonBarCameraTarget.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.spacer13,
            this.itemContainerCameraTarget,
            this.spacer14});
            this.ribbonBarCameraTarget.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
            this.ribbonBarCameraTarget.Name = "ribbonBarCameraTarget";
            this.ribbonBarCameraTarget.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonBarCameraTarget.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarCameraTarget.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // spacer13
            // 
            this.spacer13.Name = "spacer13";
            resources.ApplyResources(this.spacer13, "spacer13");
            this.spacer13.Width = 5;
            // 
            // itemContainerCameraTarget
            // 
            this.itemContainerCameraTarget.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerCameraTarget.ItemSpacing = 5;
            this.itemContainerCameraTarget.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainerCameraTarget.Name = "itemContainerCameraTarget";
            this.itemContainerCameraTarget.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainerCameraTarget_1,
            this.itemContainerCmaeraTarget_2,
            this.itemContainerCameraTarget_3});
            this.itemContainerCameraTarget.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerCameraTarget.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
            // 
            // itemContainerCameraTarget_1
            // 
            this.itemContainerCameraTarget_1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerCameraTarget_1.Name = "itemContainerCameraTarget_1";
            this.itemContainerCameraTarget_1.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelItemCameraTargetX,
            this.textBoxCameraTargetX,
            this.labelItemCameraTargetScaler1});
            this.itemContainerCameraTarget_1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelItemCameraTargetX
            // 
            this.labelItemCameraTargetX.Name = "labelItemCameraTargetX";
            this.labelItemCameraTargetX.PaddingTop = 5;
            resources.ApplyResources(this.labelItemCameraTargetX, "labelItemCameraTargetX");
            // 
            // textBoxCameraTargetX
            // 
            this.textBoxCameraTargetX.FocusHighlightEnabled = true;
            this.textBoxCameraTargetX.Name = "textBoxCameraTargetX";
            resources.ApplyResources(this.textBoxCameraTargetX, "textBoxCameraTargetX");
            this.textBoxCameraTargetX.WatermarkColor = System.Drawing.SystemColors.GrayText;
            this.textBoxCameraTargetX.KeyUp += new System.Windows.Forms.KeyEventHandler(this.ChangeCurrentCameraValues);
            // 
            // labelItemCameraTargetScaler1
            // 
            this.labelItemCameraTargetScaler1.Name = "labelItemCameraTargetScaler1";
            resources.ApplyResources(this.labelItemCameraTargetScaler1, "labelItemCameraTargetScaler1");
            // 
            // itemContainerCmaeraTarget_2
            // 
            this.itemContainerCmaeraTarget_2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerCmaeraTarget_2.Name = "itemContainerCmaeraTarget_2";
            this.itemContainerCmaeraTarget_2.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelItemCameraTargetY,
            this.textBoxCameraTargetY,
            this.labelItemCameraTargetScaler2});
            this.itemContainerCmaeraTarget_2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelItemCameraTargetY
            // 
            this.labelItemCameraTargetY.Name = "labelItemCameraTargetY";
            this.labelItemCameraTargetY.PaddingLeft = 1;
            resources.ApplyResources(this.labelItemCameraTargetY, "labelItemCameraTargetY");
            // 
            // textBoxCameraTargetY
            // 
            this.textBoxCameraTargetY.FocusHighlightEnabled = true;
            this.textBoxCameraTargetY.Name = "textBoxCameraTargetY";
            resources.ApplyResources(this.textBoxCameraTargetY, "textBoxCameraTargetY");
            this.textBoxCameraTargetY.WatermarkColor = System.Drawing.SystemColors.GrayText;
            this.textBoxCameraTargetY.KeyUp += new System.Windows.Forms.KeyEventHandler(this.ChangeCurrentCameraValues);
            // 
            // labelItemCameraTargetScaler2
            // 
            this.labelItemCameraTargetScaler2.Name = "labelItemCameraTargetScaler2";
            resources.ApplyResources(this.labelItemCameraTargetScaler2, "labelItemCameraTargetScaler2");
            // 
            // itemContainerCameraTarget_3
            // 
            this.itemContainerCameraTarget_3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerCameraTarget_3.Name = "itemContainerCameraTarget_3";
            this.itemContainerCameraTarget_3.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelItemCameraTargetZ,
            this.textBoxCameraTargetZ,
            this.labelItemCameraTargetScaler3});
            this.itemContainerCameraTarget_3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelItemCameraTargetZ
            // 
            this.labelItemCameraTargetZ.Name = "labelItemCameraTargetZ";
            this.labelItemCameraTargetZ.PaddingLeft = 1;
            resources.ApplyResources(this.labelItemCameraTargetZ, "labelItemCameraTargetZ");
            // 
            // textBoxCameraTargetZ
            // 
            this.textBoxCameraTargetZ.FocusHighlightEnabled = true;
            this.textBoxCameraTargetZ.Name = "textBoxCameraTargetZ";
            resources.ApplyResources(this.textBoxCameraTargetZ, "textBoxCameraTargetZ");
            this.textBoxCameraTargetZ.WatermarkColor = System.Drawing.SystemColors.GrayText;
            this.textBoxCameraTargetZ.KeyUp += new System.Windows.Forms.KeyEventHandler(this.ChangeCurrentCameraValues);
            // 
            // labelItemCameraTargetScaler3
            // 
            this.labelItemCameraTargetScaler3.Name = "labelItemCameraTargetScaler3";
            resources.ApplyResources(this.labelItemCameraTargetScaler3, "labelItemCameraTargetScaler3");
            // 
            // spacer14
            // 
            this.spacer14.Name = "spacer14";
            resources.ApplyResources(this.spacer14, "spacer14");
            this.spacer14.Width = 5;
            // 
            // ribbonBarCameraPosition
            // 
            this.ribbonBarCameraPosition.AutoOverflowEnabled = true;
            this.ribbonBarCameraPosition.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarCameraPosition.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
        }
    }
}
