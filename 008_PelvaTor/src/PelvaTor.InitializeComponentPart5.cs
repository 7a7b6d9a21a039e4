namespace PelvaTor
{
	public partial class PelvaTor : System.Windows.Forms.Form
	{
		private void InitializeComponentPart5()
		{
			var resources = new System.ComponentModel.ComponentResourceManager(typeof(PelvaTor));
			textBoxInteriorPositionX.Name = "textBoxInteriorPositionX";
			resources.ApplyResources(textBoxInteriorPositionX, "textBoxInteriorPositionX");
			textBoxInteriorPositionX.WatermarkColor = System.Drawing.SystemColors.GrayText;
			textBoxInteriorPositionX.TextChanged += new System.EventHandler(this.textBoxInteriorPosX_TextChanged);
			labelInteriorPositionMM1.Name = "labelInteriorPositionMM1";
			resources.ApplyResources(labelInteriorPositionMM1, "labelInteriorPositionMM1");
			itemContainer50.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			itemContainer50.Name = "itemContainer50";
			itemContainer50.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
			labelInteriorPositionY,
			textBoxInteriorPositionY,
			labelInteriorPositionMM2});
			itemContainer50.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			labelInteriorPositionY.Name = "labelInteriorPositionY";
			labelInteriorPositionY.PaddingLeft = 1;
			resources.ApplyResources(labelInteriorPositionY, "labelInteriorPositionY");
			textBoxInteriorPositionY.FocusHighlightEnabled = true;
			textBoxInteriorPositionY.Name = "textBoxInteriorPositionY";
			resources.ApplyResources(textBoxInteriorPositionY, "textBoxInteriorPositionY");
			textBoxInteriorPositionY.WatermarkColor = System.Drawing.SystemColors.GrayText;
			textBoxInteriorPositionY.TextChanged += new System.EventHandler(this.textBoxInteriorPosY_TextChanged);
			labelInteriorPositionMM2.Name = "labelInteriorPositionMM2";
			resources.ApplyResources(labelInteriorPositionMM2, "labelInteriorPositionMM2");
			itemContainer51.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			itemContainer51.Name = "itemContainer51";
			itemContainer51.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
			labelInteriorPositionZ,
			textBoxInteriorPositionZ,
			labelInteriorPositionMM3});
			itemContainer51.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			labelInteriorPositionZ.Name = "labelInteriorPositionZ";
			labelInteriorPositionZ.PaddingLeft = 1;
			resources.ApplyResources(labelInteriorPositionZ, "labelInteriorPositionZ");
			textBoxInteriorPositionZ.FocusHighlightEnabled = true;
			textBoxInteriorPositionZ.Name = "textBoxInteriorPositionZ";
			resources.ApplyResources(textBoxInteriorPositionZ, "textBoxInteriorPositionZ");
			textBoxInteriorPositionZ.WatermarkColor = System.Drawing.SystemColors.GrayText;
			textBoxInteriorPositionZ.TextChanged += new System.EventHandler(this.textBoxInteriorPosZ_TextChanged);
			labelInteriorPositionMM3.Name = "labelInteriorPositionMM3";
			resources.ApplyResources(labelInteriorPositionMM3, "labelInteriorPositionMM3");
			// 
			// labelItem39
			// 
			labelItem39.Name = "labelItem39";
			labelItem39.Width = 5;
			// 
			// ribbonBarInteriorContent
			// 
			this.ribbonBarInteriorContent.AutoOverflowEnabled = true;
			this.ribbonBarInteriorContent.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.ribbonBarInteriorContent.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.ribbonBarInteriorContent.ContainerControlProcessDialogKey = true;
			resources.ApplyResources(this.ribbonBarInteriorContent, "ribbonBarInteriorContent");
			this.ribbonBarInteriorContent.DragDropSupport = true;
			this.ribbonBarInteriorContent.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
			labelItem33,
			itemContainer41,
			labelItem35,
			buttonAddInterior,
			labelItem48,
			buttonRemoveInterior,
			labelItem65});
			this.ribbonBarInteriorContent.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
			this.ribbonBarInteriorContent.Name = "ribbonBarInteriorContent";
			this.ribbonBarInteriorContent.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.ribbonBarInteriorContent.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.ribbonBarInteriorContent.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			// 
			// labelItem33
			// 
			labelItem33.Name = "labelItem33";
			labelItem33.Width = 5;
			// 
			// itemContainer41
			// 
			itemContainer41.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			itemContainer41.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center;
			itemContainer41.ItemSpacing = 5;
			itemContainer41.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
			itemContainer41.Name = "itemContainer41";
			itemContainer41.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
			itemContainer42,
			itemContainer43});
			itemContainer41.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			itemContainer41.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
			// 
			// itemContainer42
			// 
			itemContainer42.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			itemContainer42.ItemSpacing = 3;
			itemContainer42.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
			itemContainer42.Name = "itemContainer42";
			itemContainer42.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
			labelSelectInterior,
			comboBoxSelectInterior});
			itemContainer42.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			// 
			// labelSelectInterior
			// 
			labelSelectInterior.Name = "labelSelectInterior";
			labelSelectInterior.PaddingLeft = 4;
			resources.ApplyResources(labelSelectInterior, "labelSelectInterior");
			comboBoxSelectInterior.ComboWidth = 180;
			comboBoxSelectInterior.DropDownHeight = 106;
			comboBoxSelectInterior.ItemHeight = 29;
			comboBoxSelectInterior.Name = "comboBoxSelectInterior";
			resources.ApplyResources(comboBoxSelectInterior, "comboBoxSelectInterior");
			comboBoxSelectInterior.SelectedIndexChanged += new System.EventHandler(this.comboBoxInterior_SelectedIndexChanged);
			// 
			// itemContainer43
			// 
			itemContainer43.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			itemContainer43.Name = "itemContainer43";
			itemContainer43.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
			switchButtonInteriorVisibility});
			itemContainer43.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			// 
			// switchButtonInteriorVisibility
			// 
			switchButtonInteriorVisibility.Name = "switchButtonInteriorVisibility";
			switchButtonInteriorVisibility.OffBackColor = System.Drawing.Color.Tomato;
			resources.ApplyResources(switchButtonInteriorVisibility, "switchButtonInteriorVisibility");
			switchButtonInteriorVisibility.OffTextColor = System.Drawing.Color.White;
			switchButtonInteriorVisibility.OnBackColor = System.Drawing.Color.LightGreen;
			switchButtonInteriorVisibility.OnTextColor = System.Drawing.Color.Black;
			switchButtonInteriorVisibility.TextPadding.Left = 5;
			switchButtonInteriorVisibility.Value = true;
			switchButtonInteriorVisibility.ValueChanged += new System.EventHandler(this.switchInteriorVisibility_ValueChanged);
			// 
			// labelItem35
			// 
			labelItem35.Name = "labelItem35";
			labelItem35.Width = 5;
			// 
			// buttonAddInterior
			// 
			buttonAddInterior.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
			buttonAddInterior.Image = global::PelvaTor.Properties.Resources.add;
			buttonAddInterior.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			buttonAddInterior.Name = "buttonAddInterior";
			resources.ApplyResources(this.buttonAddInterior, "buttonAddInterior");
			buttonAddInterior.SubItemsExpandWidth = 1;
			this.buttonAddInterior.Click += new System.EventHandler(this.buttonAddInterior_Click);
			// 
			// labelItem48
			// 
			labelItem48.Name = "labelItem48";
			labelItem48.Width = 5;
			// 
			// buttonRemoveInterior
			// 
			buttonRemoveInterior.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
			buttonRemoveInterior.Image = global::PelvaTor.Properties.Resources.remove;
			buttonRemoveInterior.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			buttonRemoveInterior.Name = "buttonRemoveInterior";
			resources.ApplyResources(this.buttonRemoveInterior, "buttonRemoveInterior");
			buttonRemoveInterior.SubItemsExpandWidth = 1;
			this.buttonRemoveInterior.Click += new System.EventHandler(this.buttonRemoveInterior_Click);
			// 
			// labelItem65
			// 
			labelItem65.Name = "labelItem65";
			labelItem65.Width = 5;
			// 
			// ribbonTabItemScene
			// 
			ribbonTabItemScene.ColorTable = DevComponents.DotNetBar.eRibbonTabColor.Red;
			ribbonTabItemScene.Name = "ribbonTabItemScene";
			ribbonTabItemScene.Panel = this.ribbonPanelScene;
			resources.ApplyResources(ribbonTabItemScene, "ribbonTabItemScene");
			// 
			// ribbonTabInterior
			// 
			this.ribbonTabInterior.Checked = true;
			this.ribbonTabInterior.Name = "ribbonTabInterior";
			this.ribbonTabInterior.Panel = this.ribbonPanel3;
			resources.ApplyResources(this.ribbonTabInterior, "ribbonTabInterior");
			// 
			// ribbonTabItemTexture
			// 
			ribbonTabItemTexture.Name = "ribbonTabItemTexture";
			ribbonTabItemTexture.Panel = this.ribbonPanelTexture;
			resources.ApplyResources(ribbonTabItemTexture, "ribbonTabItemTexture");
			// 
			// ribbonTabItemCamera
			// 
			ribbonTabItemCamera.Name = "ribbonTabItemCamera";
			ribbonTabItemCamera.Panel = this.ribbonPanelCamera;
			resources.ApplyResources(ribbonTabItemCamera, "ribbonTabItemCamera");
			// 
			// ribbonTabItemLighting
			// 
			ribbonTabItemLighting.Name = "ribbonTabItemLighting";
			ribbonTabItemLighting.Panel = this.ribbonPanelLighing;
			resources.ApplyResources(ribbonTabItemLighting, "ribbonTabItemLighting");
			// 
			// ribbonTabItemOutput
			// 
			ribbonTabItemOutput.Name = "ribbonTabItemOutput";
			ribbonTabItemOutput.Panel = this.ribbonPanelOutput;
			resources.ApplyResources(ribbonTabItemOutput, "ribbonTabItemOutput");
			// 
			// ribbonTabItemSupport
			// 
			ribbonTabItemSupport.ColorTable = DevComponents.DotNetBar.eRibbonTabColor.Green;
			ribbonTabItemSupport.Name = "ribbonTabItemSupport";
			ribbonTabItemSupport.Panel = this.ribbonPanelSupport;
			resources.ApplyResources(ribbonTabItemSupport, "ribbonTabItemSupport");
			ribbonTabItemSupport.Visible = false;
			// 
			// ribbonTabItemViewer
			// 
			ribbonTabItemViewer.Name = "ribbonTabItemViewer";
			ribbonTabItemViewer.Panel = this.ribbonPanelViewer;
			resources.ApplyResources(ribbonTabItemViewer, "ribbonTabItemViewer");
			this.ribbonTabItemViewer.Click += new System.EventHandler(this.buttonItemShowAll_Click);
			// 
			// buttonSettings
			// 
			buttonSettings.Image = global::PelvaTor.Properties.Resources.settings;
			buttonSettings.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far;
			buttonSettings.Name = "buttonSettings";
			resources.ApplyResources(buttonSettings, "buttonSettings");
			this.buttonSettings.Click += new System.EventHandler(this.buttonSettings_Click);
			// 
			// buttonQuickPreview
			// 
			buttonQuickPreview.Image = global::PelvaTor.Properties.Resources.preview_small;
			buttonQuickPreview.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far;
			buttonQuickPreview.Name = "buttonQuickPreview";
			resources.ApplyResources(buttonQuickPreview, "buttonQuickPreview");
			this.buttonQuickPreview.Click += new System.EventHandler(this.buttonQuickPreview_Click);
			// 
			// buttonItemCreateReport
			// 
			buttonItemCreateReport.Image = global::PelvaTor.Properties.Resources.crashreport;
			buttonItemCreateReport.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far;
			buttonItemCreateReport.Name = "buttonItemCreateReport";
			buttonItemCreateReport.SymbolColor = System.Drawing.Color.DimGray;
			resources.ApplyResources(this.buttonItemCreateReport, "buttonItemCreateReport");
			this.buttonItemCreateReport.Click += new System.EventHandler(this.buttonItemHelp_Click);
			// 
			// buttonExpandAllTabs
			// 
			buttonExpandAllTabs.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far;
			buttonExpandAllTabs.Name = "buttonExpandAllTabs";
			buttonExpandAllTabs.Symbol = "\uF150";
			buttonExpandAllTabs.SymbolColor = System.Drawing.Color.DimGray;
			buttonExpandAllTabs.SymbolSize = 12F;
			resources.ApplyResources(buttonExpandAllTabs, "buttonExpandAllTabs");
			buttonExpandAllTabs.Visible = false;
			buttonExpandAllTabs.Click += new System.EventHandler(this.buttonExpandAllTabs_Click);
			// 
			// buttonShowHelpAndInfo
			// 
			buttonShowHelpAndInfo.Image = global::PelvaTor.Properties.Resources.information;
			buttonShowHelpAndInfo.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far;
			buttonShowHelpAndInfo.Name = "buttonShowHelpAndInfo";
			resources.ApplyResources(buttonShowHelpAndInfo, "buttonShowHelpAndInfo");
			this.buttonShowHelpAndInfo.Click += new System.EventHandler(this.buttonShowHelpAndInfo_Click);
			// 
			// comboItemStereoscopicResolutionHigh
			// 
			resources.ApplyResources(this.comboItemStereoscopicResolutionHigh, "comboItemStereoscopicResolutionHigh");
			// 
			// comboItemStereoscopicResolutionMedium
			// 
			resources.ApplyResources(this.comboItemStereoscopicResolutionMedium, "comboItemStereoscopicResolutionMedium");
			// 
			// comboItemStereoscopicResolutionLow
			// 
			resources.ApplyResources(this.comboItemStereoscopicResolutionLow, "comboItemStereoscopicResolutionLow");
			// 
			// comboItemStereoscopicResolutionMinimal
			// 
			resources.ApplyResources(this.comboItemStereoscopicResolutionMinimal, "comboItemStereoscopicResolutionMinimal");
			// 
			// comboItemStereoscopicResolutionHighCardboard
			// 
			resources.ApplyResources(this.comboItemStereoscopicResolutionHighCardboard, "comboItemStereoscopicResolutionHighCardboard");
			// 
			// comboItemStereoscopicResolutionMediumCardboard
			// 
			resources.ApplyResources(this.comboItemStereoscopicResolutionMediumCardboard, "comboItemStereoscopicResolutionMediumCardboard");
			// 
			// comboItemStereoscopicResolutionLowCardboard
			// 
			resources.ApplyResources(this.comboItemStereoscopicResolutionLowCardboard, "comboItemStereoscopicResolutionLowCardboard");
			// 
			// comboItemStereoscopicResolutionMinimalCardboard
			// 
			resources.ApplyResources(this.comboItemStereoscopicResolutionMinimalCardboard, "comboItemStereoscopicResolutionMinimalCardboard");
			// 
			// comboItem3
			// 
			comboItem3.FontName = "Segoe UI";
			comboItem3.FontSize = 24F;
			resources.ApplyResources(comboItem3, "comboItem3");
			comboItem3.TextAlignment = System.Drawing.StringAlignment.Center;
			comboItem3.TextLineAlignment = System.Drawing.StringAlignment.Center;
			// 
			// styleManager
			// 
			styleManager.ManagerColorTint = System.Drawing.Color.Black;
			styleManager.ManagerStyle = DevComponents.DotNetBar.eStyle.Metro;
			styleManager.MetroColorParameters = new DevComponents.DotNetBar.Metro.ColorTables.MetroColorGeneratorParameters(System.Drawing.Color.DarkGray, System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(87)))), ((int)(((byte)(182))))));
			// 
			// comboItem1
			// 
			comboItem1.FontSize = 48F;
			resources.ApplyResources(comboItem1, "comboItem1");
			// 
			// panelMessagingArea
			// 
			resources.ApplyResources(panelMessagingArea, "panelMessagingArea");
			panelMessagingArea.BackColor = System.Drawing.Color.Orange;
			panelMessagingArea.Controls.Add(this.labelFooterMessage);
			panelMessagingArea.Name = "panelMessagingArea";
			// 
			// labelFooterMessage
			// 
			resources.ApplyResources(this.labelFooterMessage, "labelFooterMessage");
			this.labelFooterMessage.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.labelFooterMessage.Name = "labelFooterMessage";
			this.labelFooterMessage.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro;
			this.labelFooterMessage.TextAlignment = System.Drawing.StringAlignment.Center;
			// 
			// timerUpdateCurrentCameraValue
			// 
			this.timerUpdateCurrentCameraValue.Enabled = true;
			this.timerUpdateCurrentCameraValue.Tick += new System.EventHandler(this.timerUpdateCurrentCameraValue_Tick);
			// 
			// timerUpdateRayTracingProgress
			// 
			this.timerUpdateRayTracingProgress.Tick += new System.EventHandler(this.timerUpdateRayTracingProgress_Tick);
			// 
			// backgroundWorkerRenderAllCameras
			// 
			this.backgroundWorkerRenderAllCameras.DoWork += new System.ComponentModel.DoWorkEventHandler(this.backgroundWorkerRenderAllCameras_DoWork);
			// 
			// timerFileObserver
			// 
			this.timerFileObserver.Tick += new System.EventHandler(this.TimerFileObserver_Tick);
			// 
			// timerSilentUIProgress
			// 
			this.timerSilentUIProgress.Tick += new System.EventHandler(this.timerSilentUIProgress_Tick);
			// 
			// backgroundWorkerSilentUI
			// 
			this.backgroundWorkerSilentUI.DoWork += new System.ComponentModel.DoWorkEventHandler(this.backgroundWorkerSilentUI_DoWork);
			this.backgroundWorkerSilentUI.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.backgroundWorkerSilentUI_RunWorkerCompleted);
			// 
			// timerFooterProgressUpdate
			// 
			this.timerFooterProgressUpdate.Enabled = true;
			this.timerFooterProgressUpdate.Interval = 250;
			this.timerFooterProgressUpdate.Tick += new System.EventHandler(this.timerFooterProgressUpdate_Tick);
			// 
			// comboBoxItem1
			// 
			this.comboBoxItem1.CanCustomize = false;
			this.comboBoxItem1.ComboWidth = 190;
			this.comboBoxItem1.DropDownHeight = 125;
			this.comboBoxItem1.ItemHeight = 19;
			this.comboBoxItem1.Items.AddRange(new object[] {
			this.comboItem2,
			this.comboItem4,
			this.comboItem5,
			this.comboItem6,
			this.comboItem7,
			this.comboItem8,
			this.comboItem9,
			this.comboItem10,
			this.comboItem11});
			this.comboBoxItem1.Name = "comboBoxItem1";
			resources.ApplyResources(this.comboBoxItem1, "comboBoxItem1");
			// 
			// comboItem2
			// 
			resources.ApplyResources(this.comboItem2, "comboItem2");
			// 
			// comboItem4
			// 
			resources.ApplyResources(this.comboItem4, "comboItem4");
			// 
			// comboItem5
			// 
			resources.ApplyResources(this.comboItem5, "comboItem5");
			// 
			// comboItem6
			// 
			resources.ApplyResources(this.comboItem6, "comboItem6");
			// 
			// comboItem7
			// 
			resources.ApplyResources(this.comboItem7, "comboItem7");
			// 
			// comboItem8
			// 
			resources.ApplyResources(this.comboItem8, "comboItem8");
			// 
			// comboItem9
			// 
			resources.ApplyResources(this.comboItem9, "comboItem9");
			// 
			// comboItem10
			// 
			resources.ApplyResources(this.comboItem10, "comboItem10");
			// 
			// comboItem11
			// 
			resources.ApplyResources(this.comboItem11, "comboItem11");
			// 
			// comboBoxItem2
			// 
			this.comboBoxItem2.CanCustomize = false;
			this.comboBoxItem2.ComboWidth = 190;
			this.comboBoxItem2.DropDownHeight = 125;
			this.comboBoxItem2.ItemHeight = 19;
			this.comboBoxItem2.Items.AddRange(new object[] {
			this.comboItem12,
			this.comboItem13,
			this.comboItem14,
			this.comboItem15,
			this.comboItem16,
			this.comboItem17,
			this.comboItem18,
			this.comboItem19,
			this.comboItem20});
			this.comboBoxItem2.Name = "comboBoxItem2";
			resources.ApplyResources(this.comboBoxItem2, "comboBoxItem2");
			// 
			// comboItem12
			// 
			resources.ApplyResources(this.comboItem12, "comboItem12");
			// 
			// comboItem13
			// 
			resources.ApplyResources(this.comboItem13, "comboItem13");
			// 
			// comboItem14
			// 
			resources.ApplyResources(this.comboItem14, "comboItem14");
			// 
			// comboItem15
			// 
			resources.ApplyResources(this.comboItem15, "comboItem15");
			// 
			// comboItem16
			// 
			resources.ApplyResources(this.comboItem16, "comboItem16");
			// 
			// comboItem17
			// 
			resources.ApplyResources(this.comboItem17, "comboItem17");
			// 
			// comboItem18
			// 
			resources.ApplyResources(this.comboItem18, "comboItem18");
			// 
			// comboItem19
			// 
			resources.ApplyResources(this.comboItem19, "comboItem19");
			// 
			// comboItem20
			// 
			resources.ApplyResources(this.comboItem20, "comboItem20");
			// 
			// comboBoxItem3
			// 
			this.comboBoxItem3.CanCustomize = false;
			this.comboBoxItem3.ComboWidth = 190;
			this.comboBoxItem3.DropDownHeight = 125;
			this.comboBoxItem3.ItemHeight = 19;
			this.comboBoxItem3.Items.AddRange(new object[] {
			this.comboItem21,
			this.comboItem22,
			this.comboItem23,
			this.comboItem24,
			this.comboItem25,
			this.comboItem26,
			this.comboItem27,
			this.comboItem28,
			this.comboItem29});
			this.comboBoxItem3.Name = "comboBoxItem3";
			resources.ApplyResources(this.comboBoxItem3, "comboBoxItem3");
			// 
			// comboItem21
			// 
			resources.ApplyResources(this.comboItem21, "comboItem21");
			// 
			// comboItem22
			// 
			resources.ApplyResources(this.comboItem22, "comboItem22");
			// 
			// comboItem23
			// 
			resources.ApplyResources(this.comboItem23, "comboItem23");
			// 
			// comboItem24
			// 
			resources.ApplyResources(this.comboItem24, "comboItem24");
			// 
			// comboItem25
			// 
			resources.ApplyResources(this.comboItem25, "comboItem25");
			// 
			// comboItem26
			// 
			resources.ApplyResources(this.comboItem26, "comboItem26");
			// 
			// comboItem27
			// 
			resources.ApplyResources(this.comboItem27, "comboItem27");
			// 
			// comboItem28
			// 
			resources.ApplyResources(this.comboItem28, "comboItem28");
			// 
			// comboItem29
			// 
			resources.ApplyResources(this.comboItem29, "comboItem29");
			// 
			// labelItem61
			// 
			this.labelItem61.BackColor = System.Drawing.Color.Transparent;
			this.labelItem61.Image = global::PelvaTor.Properties.Resources.settings;
			this.labelItem61.Name = "labelItem61";
			resources.ApplyResources(this.labelItem61, "labelItem61");
			// 
			// timerUpdateOpenGLControl
			// 
			this.timerUpdateOpenGLControl.Interval = 250;
			this.timerUpdateOpenGLControl.Tick += new System.EventHandler(this.timerUpdateOpenGLControl_Tick);
			// 
			// timerBenchmark
			// 
			this.timerBenchmark.Interval = 500;
			this.timerBenchmark.Tick += new System.EventHandler(this.timerBenchmark_Tick);
			// 
			// backgroundWorkerStereoscopicLR
			// 
			this.backgroundWorkerStereoscopicLR.DoWork += new System.ComponentModel.DoWorkEventHandler(this.backgroundWorkerStereoscopicLR_DoWork);
			// 
			// backgroundWorkerCardboard
			// 
			this.backgroundWorkerCardboard.DoWork += new System.ComponentModel.DoWorkEventHandler(this.backgroundWorkerCardboard_DoWork);
			// 
			// labelItem12
			// 
			labelItem12.Name = "labelItem12";
			labelItem12.PaddingLeft = 3;
			labelItem12.PaddingTop = 5;
			resources.ApplyResources(labelItem12, "labelItem12");
			// 
			// labelItem14
			// 
			labelItem14.Height = 10;
			labelItem14.Name = "labelItem14";
			labelItem14.PaddingLeft = 3;
			// 
			// textBoxItem1
			// 
			this.textBoxItem1.FocusHighlightEnabled = true;
			this.textBoxItem1.Name = "textBoxItem1";
			resources.ApplyResources(this.textBoxItem1, "textBoxItem1");
			this.textBoxItem1.TextBoxWidth = 45;
			this.textBoxItem1.WatermarkColor = System.Drawing.SystemColors.GrayText;
			// 
			// itemContainer24
			// 
			this.itemContainer24.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.itemContainer24.Name = "itemContainer24";
			this.itemContainer24.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
			labelItem16});
			this.itemContainer24.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			// 
			// labelItem16
			// 
			this.labelItem16.Name = "labelItem16";
			this.labelItem16.PaddingLeft = 5;
			this.labelItem16.PaddingRight = 6;
			resources.ApplyResources(this.labelItem16, "labelItem16");
			// 
			// itemContainer44
			// 
			this.itemContainer44.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.itemContainer44.Name = "itemContainer44";
			this.itemContainer44.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.itemContainer44.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
			// 
			// labelSceneElementVisible
			// 
			labelSceneElementVisible.Name = "labelSceneElementVisible";
			labelSceneElementVisible.PaddingRight = 5;
			resources.ApplyResources(labelSceneElementVisible, "labelSceneElementVisible");
			labelSceneElementVisible.TextAlignment = System.Drawing.StringAlignment.Far;
			labelSceneElementVisible.Width = 110;
			// 
			// textBoxItem2
			// 
			this.textBoxItem2.FocusHighlightEnabled = true;
			this.textBoxItem2.Name = "textBoxItem2";
			resources.ApplyResources(this.textBoxItem2, "textBoxItem2");
			this.textBoxItem2.Visible = false;
			this.textBoxItem2.WatermarkColor = System.Drawing.SystemColors.GrayText;
			// 
			// labelItem56
			// 
			this.labelItem56.Name = "labelItem56";
			resources.ApplyResources(this.labelItem56, "labelItem56");
			this.labelItem56.Width = 5;
			// 
			// panel3DContent
			// 
			this.panel3DContent.Controls.Add(panelMessagingArea);
			resources.ApplyResources(this.panel3DContent, "panel3DContent");
			this.panel3DContent.Name = "panel3DContent";
			this.panel3DContent.Resize += new System.EventHandler(this.panel3DContent_Resize);
			// 
			// comboItem30
			// 
			resources.ApplyResources(this.comboItem30, "comboItem30");
			// 
			// comboItem31
			// 
			resources.ApplyResources(this.comboItem31, "comboItem31");
			// 
			// comboItem32
			// 
			resources.ApplyResources(this.comboItem32, "comboItem32");
			// 
			// comboItem33
			// 
			resources.ApplyResources(this.comboItem33, "comboItem33");
			// 
			// comboItem34
			// 
			resources.ApplyResources(this.comboItem34, "comboItem34");
			// 
			// comboItem35
			// 
			resources.ApplyResources(this.comboItem35, "comboItem35");
			// 
			// comboItem36
			// 
			resources.ApplyResources(this.comboItem36, "comboItem36");
			// 
			// comboItem37
			// 
			resources.ApplyResources(this.comboItem37, "comboItem37");
			// 
			// comboItem38
			// 
			resources.ApplyResources(this.comboItem38, "comboItem38");
			// 
			// comboItem39
			// 
			resources.ApplyResources(this.comboItem39, "comboItem39");
			// 
			// comboItem40
			// 
			resources.ApplyResources(this.comboItem40, "comboItem40");
			// 
			// backgroundWorkerRenderSingleCamera
			// 
			this.backgroundWorkerRenderSingleCamera.DoWork += new System.ComponentModel.DoWorkEventHandler(this.backgroundWorkerRenderSingleCamera_DoWork);
			// 
			// PelvaTor
			// 
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			resources.ApplyResources(this, "$this");
			this.Controls.Add(this.panel3DContent);
			this.Controls.Add(this.Ribbon);
			this.Name = "PelvaTor";
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.PelvaTor_FormClosed);
			this.Ribbon.ResumeLayout(false);
			this.Ribbon.PerformLayout();
			this.ribbonPanelOutput.ResumeLayout(false);
			this.ribbonPanelScene.ResumeLayout(false);
			this.ribbonPanelViewer.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.pictureBoxCompanyLogo)).EndInit();
			this.ribbonPanelSupport.ResumeLayout(false);
			this.ribbonPanelLighing.ResumeLayout(false);
			this.ribbonPanelCamera.ResumeLayout(false);
			this.ribbonPanelTexture.ResumeLayout(false);
			this.ribbonPanel3.ResumeLayout(false);
			panelMessagingArea.ResumeLayout(false);
			this.panel3DContent.ResumeLayout(false);
			this.ResumeLayout(false);
		}
	}
}
