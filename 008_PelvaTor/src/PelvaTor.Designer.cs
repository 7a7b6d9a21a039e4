    using DevComponents.DotNetBar;
    using DevComponents.DotNetBar.Controls;
    using SharpGL;
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Windows.Forms;
    
    namespace PelvaTor
    {
        public partial class PelvaTor : Form
        {
            private void InitializeComponentPart2()
            {
                ComponentResourceManager resources = new ComponentResourceManager(typeof(PelvaTor));
                // 
                // switchButtonUseMulticore
                // 
                switchButtonUseMulticore.Name = "switchButtonUseMulticore";
                switchButtonUseMulticore.OffBackColor = Color.Tomato;
                resources.ApplyResources(this.switchButtonUseMulticore, "switchButtonUseMulticore");
                switchButtonUseMulticore.OffTextColor = Color.White;
                switchButtonUseMulticore.OnBackColor = Color.LightGreen;
                switchButtonUseMulticore.OnTextColor = Color.Black;
                switchButtonUseMulticore.Value = true;
                switchButtonUseMulticore.ValueChanged += new System.EventHandler(this.switchButtonUseMulticore_ValueChanged);
                // 
                // switchButtonRenderAllCameras
                // 
                this.switchButtonRenderAllCameras.Name = "switchButtonRenderAllCameras";
                this.switchButtonRenderAllCameras.OffBackColor = System.Drawing.Color.Tomato;
                resources.ApplyResources(this.switchButtonRenderAllCameras, "switchButtonRenderAllCameras");
                this.switchButtonRenderAllCameras.OffTextColor = System.Drawing.Color.White;
                this.switchButtonRenderAllCameras.OnBackColor = System.Drawing.Color.LightGreen;
                this.switchButtonRenderAllCameras.OnTextColor = System.Drawing.Color.Black;
                // 
                // itemContainerOutputRaytracing_1
                // 
                this.itemContainerOutputRaytracing_1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerOutputRaytracing_1.Name = "itemContainerOutputRaytracing_1";
                this.itemContainerOutputRaytracing_1.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.comboBoxMultisampleValue});
                this.itemContainerOutputRaytracing_1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // comboBoxMultisampleValue
                // 
                this.comboBoxMultisampleValue.CanCustomize = false;
                this.comboBoxMultisampleValue.ComboWidth = 66;
                this.comboBoxMultisampleValue.DropDownHeight = 106;
                this.comboBoxMultisampleValue.ItemHeight = 29;
                this.comboBoxMultisampleValue.Items.AddRange(new object[] {
                this.comboItemAAOff,
                this.comboItemAA2x,
                this.comboItemAA4x,
                this.comboItemAA8x,
                this.comboItemAA16x});
                this.comboBoxMultisampleValue.Name = "comboBoxMultisampleValue";
                resources.ApplyResources(this.comboBoxMultisampleValue, "comboBoxMultisampleValue");
                this.comboBoxMultisampleValue.SelectedIndexChanged += new System.EventHandler(this.comboBoxMultisampleValue_SelectedIndexChanged);
                // 
                // comboItemAAOff
                // 
                this.comboItemAAOff.FontSize = 9F;
                resources.ApplyResources(this.comboItemAAOff, "comboItemAAOff");
                // 
                // comboItemAA2x
                // 
                this.comboItemAA2x.FontSize = 9F;
                resources.ApplyResources(this.comboItemAA2x, "comboItemAA2x");
                // 
                // comboItemAA4x
                // 
                this.comboItemAA4x.FontSize = 9F;
                resources.ApplyResources(this.comboItemAA4x, "comboItemAA4x");
                // 
                // comboItemAA8x
                // 
                this.comboItemAA8x.FontSize = 9F;
                resources.ApplyResources(this.comboItemAA8x, "comboItemAA8x");
                // 
                // comboItemAA16x
                // 
                this.comboItemAA16x.FontSize = 9F;
                resources.ApplyResources(this.comboItemAA16x, "comboItemAA16x");
                // 
                // spacer24
                // 
                this.spacer24.Name = "spacer24";
                resources.ApplyResources(this.spacer24, "spacer24");
                this.spacer24.Width = 5;
                // 
                // itemContainerOutputRaytracing2
                // 
                this.itemContainerOutputRaytracing2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerOutputRaytracing2.Name = "itemContainerOutputRaytracing2";
                this.itemContainerOutputRaytracing2.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.buttonPreviewRaytrace,
                this.buttonRaytraceToFile});
                this.itemContainerOutputRaytracing2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerOutputRaytracing2.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
                // 
                // buttonPreviewRaytrace
                // 
                this.buttonPreviewRaytrace.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
                this.buttonPreviewRaytrace.Image = global::PelvaTor.Properties.Resources.image;
                this.buttonPreviewRaytrace.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
                this.buttonPreviewRaytrace.Name = "buttonPreviewRaytrace";
                resources.ApplyResources(this.buttonPreviewRaytrace, "buttonPreviewRaytrace");
                this.buttonPreviewRaytrace.SubItemsExpandWidth = 14;
                this.buttonPreviewRaytrace.Click += new System.EventHandler(this.buttonQuickPreview_Click);
                // 
                // buttonRaytraceToFile
                // 
                this.buttonRaytraceToFile.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
                this.buttonRaytraceToFile.Image = global::PelvaTor.Properties.Resources.polaroids;
                this.buttonRaytraceToFile.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
                this.buttonRaytraceToFile.Name = "buttonRaytraceToFile";
                resources.ApplyResources(this.buttonRaytraceToFile, "buttonRaytraceToFile");
                this.buttonRaytraceToFile.SubItemsExpandWidth = 14;
                this.buttonRaytraceToFile.Click += new System.EventHandler(this.buttonRaytraceToFile_Click);
                // 
                // ribbonBarOutputImageDetails
                // 
                this.ribbonBarOutputImageDetails.AutoOverflowEnabled = true;
                this.ribbonBarOutputImageDetails.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarOutputImageDetails.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarOutputImageDetails.ContainerControlProcessDialogKey = true;
                resources.ApplyResources(this.ribbonBarOutputImageDetails, "ribbonBarOutputImageDetails");
                this.ribbonBarOutputImageDetails.DragDropSupport = true;
                this.ribbonBarOutputImageDetails.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.labelItem8,
                this.itemContainer13,
                this.labelItem20});
                this.ribbonBarOutputImageDetails.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
                this.ribbonBarOutputImageDetails.Name = "ribbonBarOutputImageDetails";
                this.ribbonBarOutputImageDetails.ResizeItemsToFit = false;
                this.ribbonBarOutputImageDetails.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010;
                this.ribbonBarOutputImageDetails.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarOutputImageDetails.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // labelItem8
                // 
                this.labelItem8.Name = "labelItem8";
                resources.ApplyResources(this.labelItem8, "labelItem8");
                this.labelItem8.Width = 5;
                // 
                // itemContainer13
                // 
                this.itemContainer13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer13.ItemSpacing = 2;
                this.itemContainer13.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Horizontal;
                this.itemContainer13.Name = "itemContainer13";
                this.itemContainer13.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.itemContainer4,
                this.itemContainerOutputSettingsNameOnImage,
                this.itemContainer55});
                this.itemContainer13.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer13.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
                // 
                // itemContainer4
                // 
                this.itemContainer4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer4.ItemSpacing = 5;
                this.itemContainer4.MinimumSize = new System.Drawing.Size(0, 25);
                this.itemContainer4.Name = "itemContainer4";
                this.itemContainer4.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.itemContainer18,
                this.buttonSelectCompanyLogo,
                this.itemContainer54});
                this.itemContainer4.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // itemContainer18
                // 
                this.itemContainer18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer18.MinimumSize = new System.Drawing.Size(130, 0);
                this.itemContainer18.Name = "itemContainer18";
                this.itemContainer18.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.labelCompanyLogo});
                this.itemContainer18.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer18.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
                // 
                // labelCompanyLogo
                // 
                this.labelCompanyLogo.ImageTextSpacing = 1;
                this.labelCompanyLogo.Name = "labelCompanyLogo";
                this.labelCompanyLogo.PaddingBottom = 4;
                this.labelCompanyLogo.PaddingLeft = 2;
                resources.ApplyResources(this.labelCompanyLogo, "labelCompanyLogo");
                // 
                // buttonSelectCompanyLogo
                // 
                this.buttonSelectCompanyLogo.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground;
                this.buttonSelectCompanyLogo.FixedSize = new System.Drawing.Size(70, 22);
                this.buttonSelectCompanyLogo.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right;
                this.buttonSelectCompanyLogo.Name = "buttonSelectCompanyLogo";
                resources.ApplyResources(this.buttonSelectCompanyLogo, "buttonSelectCompanyLogo");
                this.buttonSelectCompanyLogo.Click += new System.EventHandler(this.buttonSelectCompanyLogo_Click);
                // 
                // itemContainer54
                // 
                this.itemContainer54.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer54.Name = "itemContainer54";
                this.itemContainer54.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.switchButtonCompanyLogoOnImage});
                this.itemContainer54.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // switchButtonCompanyLogoOnImage
                // 
                this.switchButtonCompanyLogoOnImage.Name = "switchButtonCompanyLogoOnImage";
                this.switchButtonCompanyLogoOnImage.OffBackColor = System.Drawing.Color.Tomato;
                resources.ApplyResources(this.switchButtonCompanyLogoOnImage, "switchButtonCompanyLogoOnImage");
                this.switchButtonCompanyLogoOnImage.OffTextColor = System.Drawing.Color.White;
                this.switchButtonCompanyLogoOnImage.OnBackColor = System.Drawing.Color.LightGreen;
                this.switchButtonCompanyLogoOnImage.OnTextColor = System.Drawing.Color.Black;
                // 
                // itemContainerOutputSettingsNameOnImage
                // 
                this.itemContainerOutputSettingsNameOnImage.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerOutputSettingsNameOnImage.MinimumSize = new System.Drawing.Size(0, 25);
                this.itemContainerOutputSettingsNameOnImage.Name = "itemContainerOutputSettingsNameOnImage";
                this.itemContainerOutputSettingsNameOnImage.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.itemContainerOutputImageSettings2_8,
                this.itemContainerOutputImageSettings2_7});
                this.itemContainerOutputSettingsNameOnImage.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // itemContainerOutputImageSettings2_8
                // 
                this.itemContainerOutputImageSettings2_8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerOutputImageSettings2_8.MinimumSize = new System.Drawing.Size(209, 0);
                this.itemContainerOutputImageSettings2_8.Name = "itemContainerOutputImageSettings2_8";
                this.itemContainerOutputImageSettings2_8.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.labelItemOutputShowNameOnImage});
                this.itemContainerOutputImageSettings2_8.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerOutputImageSettings2_8.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Top;
                // 
                // labelItemOutputShowNameOnImage
                // 
                this.labelItemOutputShowNameOnImage.ImageTextSpacing = 1;
                this.labelItemOutputShowNameOnImage.Name = "labelItemOutputShowNameOnImage";
                this.labelItemOutputShowNameOnImage.PaddingLeft = 2;
                resources.ApplyResources(this.labelItemOutputShowNameOnImage, "labelItemOutputShowNameOnImage");
                // 
                // itemContainerOutputImageSettings2_7
                // 
                this.itemContainerOutputImageSettings2_7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerOutputImageSettings2_7.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center;
                this.itemContainerOutputImageSettings2_7.Name = "itemContainerOutputImageSettings2_7";
                this.itemContainerOutputImageSettings2_7.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.switchButtonDescriptionOnImage});
                this.itemContainerOutputImageSettings2_7.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerOutputImageSettings2_7.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Top;
                // 
                // switchButtonDescriptionOnImage
                // 
                this.switchButtonDescriptionOnImage.Name = "switchButtonDescriptionOnImage";
                this.switchButtonDescriptionOnImage.OffBackColor = System.Drawing.Color.Tomato;
                resources.ApplyResources(this.switchButtonDescriptionOnImage, "switchButtonDescriptionOnImage");
                this.switchButtonDescriptionOnImage.OffTextColor = System.Drawing.Color.White;
                this.switchButtonDescriptionOnImage.OnBackColor = System.Drawing.Color.LightGreen;
                this.switchButtonDescriptionOnImage.OnTextColor = System.Drawing.Color.Black;
                // 
                // itemContainer55
                // 
                this.itemContainer55.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer55.Name = "itemContainer55";
                this.itemContainer55.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.itemContainer57});
                this.itemContainer55.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // itemContainer57
                // 
                this.itemContainer57.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer57.Name = "itemContainer57";
                this.itemContainer57.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.textBoxImageDescription});
                this.itemContainer57.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // textBoxImageDescription
                // 
                this.textBoxImageDescription.FocusHighlightEnabled = true;
                this.textBoxImageDescription.Name = "textBoxImageDescription";
                this.textBoxImageDescription.TextBoxWidth = 274;
                resources.ApplyResources(this.textBoxImageDescription, "textBoxImageDescription");
                this.textBoxImageDescription.WatermarkColor = System.Drawing.SystemColors.GrayText;
                // 
                // labelItem20
                // 
                this.labelItem20.Name = "labelItem20";
                resources.ApplyResources(this.labelItem20, "labelItem20");
                this.labelItem20.Width = 5;
                // 
                // ribbonBarOutputImageSettings
                // 
                this.ribbonBarOutputImageSettings.AutoOverflowEnabled = true;
                this.ribbonBarOutputImageSettings.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarOutputImageSettings.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarOutputImageSettings.ContainerControlProcessDialogKey = true;
                resources.ApplyResources(this.ribbonBarOutputImageSettings, "ribbonBarOutputImageSettings");
                this.ribbonBarOutputImageSettings.DragDropSupport = true;
                this.ribbonBarOutputImageSettings.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.itemContainerOutputImageSettings,
                this.itemContainerOutputImageSettings2,
                this.labelItem57});
                this.ribbonBarOutputImageSettings.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
                this.ribbonBarOutputImageSettings.Name = "ribbonBarOutputImageSettings";
                this.ribbonBarOutputImageSettings.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010;
                this.ribbonBarOutputImageSettings.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarOutputImageSettings.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // itemContainerOutputImageSettings
                // 
                this.itemContainerOutputImageSettings.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerOutputImageSettings.Name = "itemContainerOutputImageSettings";
                this.itemContainerOutputImageSettings.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.buttonSetOutputFolder});
                this.itemContainerOutputImageSettings.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerOutputImageSettings.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
                // 
                // buttonSetOutputFolder
                // 
                this.buttonSetOutputFolder.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
                this.buttonSetOutputFolder.Image = global::PelvaTor.Properties.Resources.folder;
                this.buttonSetOutputFolder.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
                this.buttonSetOutputFolder.Name = "buttonSetOutputFolder";
                this.buttonSetOutputFolder.SubItemsExpandWidth = 14;
                resources.ApplyResources(this.buttonSetOutputFolder, "buttonSetOutputFolder");
                this.buttonSetOutputFolder.Click += new System.EventHandler(this.buttonSetOutputFolder_Click);
                // 
                // itemContainerOutputImageSettings2
                // 
                this.itemContainerOutputImageSettings2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerOutputImageSettings2.ItemSpacing = 5;
                this.itemContainerOutputImageSettings2.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Horizontal;
                this.itemContainerOutputImageSettings2.Name = "itemContainerOutputImageSettings2";
                this.itemContainerOutputImageSettings2.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.itemContainerOutputImageSettings2_1,
                this.itemContainerOutputImageSettings2_4});
                this.itemContainerOutputImageSettings2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerOutputImageSettings2.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
                // 
                // itemContainerOutputImageSettings2_1
                // 
                this.itemContainerOutputImageSettings2_1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerOutputImageSettings2_1.Name = "itemContainerOutputImageSettings2_1";
                this.itemContainerOutputImageSettings2_1.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.itemContainerOutputImageSettings2_2,
                this.itemContainerOutputImageSettings2_3});
                this.itemContainerOutputImageSettings2_1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // itemContainerOutputImageSettings2_2
                // 
                this.itemContainerOutputImageSettings2_2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerOutputImageSettings2_2.MinimumSize = new System.Drawing.Size(50, 0);
                this.itemContainerOutputImageSettings2_2.Name = "itemContainerOutputImageSettings2_2";
                this.itemContainerOutputImageSettings2_2.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.labelItemOutputFilename});
                this.itemContainerOutputImageSettings2_2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerOutputImageSettings2_2.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Top;
                // 
                // labelItemOutputFilename
                // 
                this.labelItemOutputFilename.Name = "labelItemOutputFilename";
                this.labelItemOutputFilename.PaddingRight = 2;
                resources.ApplyResources(this.labelItemOutputFilename, "labelItemOutputFilename");
                // 
                // itemContainerOutputImageSettings2_3
                // 
                this.itemContainerOutputImageSettings2_3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerOutputImageSettings2_3.Name = "itemContainerOutputImageSettings2_3";
                this.itemContainerOutputImageSettings2_3.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.textBoxFilename});
                this.itemContainerOutputImageSettings2_3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // textBoxFilename
                // 
                this.textBoxFilename.FocusHighlightEnabled = true;
                this.textBoxFilename.Name = "textBoxFilename";
                this.textBoxFilename.TextBoxWidth = 190;
                resources.ApplyResources(this.textBoxFilename, "textBoxFilename");
                this.textBoxFilename.WatermarkColor = System.Drawing.SystemColors.GrayText;            
                this.textBoxFilename.TextChanged += new System.EventHandler(this.textBoxFilename_TextChanged);
                // 
                // itemContainerOutputImageSettings2_4
                // 
                this.itemContainerOutputImageSettings2_4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerOutputImageSettings2_4.Name = "itemContainerOutputImageSettings2_4";
                this.itemContainerOutputImageSettings2_4.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.itemContainerOutputImageSettings2_5,
                this.itemContainerOutputImageSettings2_6});
                this.itemContainerOutputImageSettings2_4.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // itemContainerOutputImageSettings2_5
                // 
                this.itemContainerOutputImageSettings2_5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerOutputImageSettings2_5.MinimumSize = new System.Drawing.Size(50, 0);
                this.itemContainerOutputImageSettings2_5.Name = "itemContainerOutputImageSettings2_5";
                this.itemContainerOutputImageSettings2_5.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.labelItemOutputSize});
                this.itemContainerOutputImageSettings2_5.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerOutputImageSettings2_5.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Top;
                // 
                // labelItemOutputSize
                // 
                this.labelItemOutputSize.Name = "labelItemOutputSize";
                this.labelItemOutputSize.PaddingRight = 3;
                resources.ApplyResources(this.labelItemOutputSize, "labelItemOutputSize");
                // 
                // itemContainerOutputImageSettings2_6
                // 
                this.itemContainerOutputImageSettings2_6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerOutputImageSettings2_6.Name = "itemContainerOutputImageSettings2_6";
                this.itemContainerOutputImageSettings2_6.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.comboBoxRenderResolution});
                this.itemContainerOutputImageSettings2_6.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // comboBoxRenderResolution
                // 
                this.comboBoxRenderResolution.CanCustomize = false;
                this.comboBoxRenderResolution.ComboWidth = 190;
                this.comboBoxRenderResolution.DropDownHeight = 125;
                this.comboBoxRenderResolution.ItemHeight = 29;
                this.comboBoxRenderResolution.Items.AddRange(new object[] {
                this.comboItemSizePreview,
                this.comboItemSize800x640,
                this.comboItemSize800x450,
                this.comboItemSize1280x1024,
                this.comboItemSize1280x720,
                this.comboItemSize1920x1440,
                this.comboItemSize1920x1080,
                this.comboItemSize2160x1080,
                this.comboItemSize2880x1440,
                this.comboItemSize3840x2880,
                this.comboItemSize3840x2160});
                this.comboBoxRenderResolution.Name = "comboBoxRenderResolution";
                resources.ApplyResources(this.comboBoxRenderResolution, "comboBoxRenderResolution");
                this.comboBoxRenderResolution.SelectedIndexChanged += new System.EventHandler(this.comboBoxImageResolution_SelectedIndexChanged);
                // 
                // comboItemSizePreview
                // 
                resources.ApplyResources(this.comboItemSizePreview, "comboItemSizePreview");
                // 
                // comboItemSize800x640
                // 
                resources.ApplyResources(this.comboItemSize800x640, "comboItemSize800x640");
                // 
                // comboItemSize800x450
                // 
                resources.ApplyResources(this.comboItemSize800x450, "comboItemSize800x450");
                // 
                // comboItemSize1280x1024
                // 
                resources.ApplyResources(this.comboItemSize1280x1024, "comboItemSize1280x1024");
                // 
                // comboItemSize1280x720
                // 
                resources.ApplyResources(this.comboItemSize1280x720, "comboItemSize1280x720");
                // 
                // comboItemSize1920x1440
                // 
                resources.ApplyResources(this.comboItemSize1920x1440, "comboItemSize1920x1440");
                // 
                // comboItemSize1920x1080
                // 
                resources.ApplyResources(this.comboItemSize1920x1080, "comboItemSize1920x1080");
                // 
                // comboItemSize2160x1080
                // 
                resources.ApplyResources(this.comboItemSize2160x1080, "comboItemSize2160x1080");
                // 
                // comboItemSize2880x1440
                // 
                resources.ApplyResources(this.comboItemSize2880x1440, "comboItemSize2880x1440");
                // 
                // comboItemSize3840x2880
                // 
                resources.ApplyResources(this.comboItemSize3840x2880, "comboItemSize3840x2880");
                // 
                // comboItemSize3840x2160
                // 
                resources.ApplyResources(this.comboItemSize3840x2160, "comboItemSize3840x2160");
                // 
                // labelItem57
                // 
                this.labelItem57.Name = "labelItem57";
                resources.ApplyResources(this.labelItem57, "labelItem57");
                this.labelItem57.Width = 5;
                // 
                // ribbonPanelScene
                // 
                resources.ApplyResources(this.ribbonPanelScene, "ribbonPanelScene");
                this.ribbonPanelScene.ColorSchemeStyle = eDotNetBarStyle.Office2010;
                this.ribbonPanelScene.Controls.Add(this.ribbonBarSceneCabinet);
                this.ribbonPanelScene.Controls.Add(this.ribbonBarSceneElements);
                this.ribbonPanelScene.Controls.Add(this.ribbonBarSceneViewMode);
                this.ribbonPanelScene.Controls.Add(this.ribbonBarSceneContent);
                this.ribbonPanelScene.Name = "ribbonPanelScene";
                this.ribbonPanelScene.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonPanelScene.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonPanelScene.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // ribbonBarSceneCabinet
                // 
                this.ribbonBarSceneCabinet.AutoOverflowEnabled = true;
                this.ribbonBarSceneCabinet.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarSceneCabinet.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarSceneCabinet.ContainerControlProcessDialogKey = true;
                resources.ApplyResources(this.ribbonBarSceneCabinet, "ribbonBarSceneCabinet");
                this.ribbonBarSceneCabinet.DragDropSupport = true;
                this.ribbonBarSceneCabinet.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.labelItem24,
                this.itemContainer22,
                this.labelItem25,
                this.itemContainer33,
                this.labelItem32});
                this.ribbonBarSceneCabinet.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
                this.ribbonBarSceneCabinet.Name = "ribbonBarSceneCabinet";
                this.ribbonBarSceneCabinet.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010;
                this.ribbonBarSceneCabinet.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarSceneCabinet.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // labelItem24
                // 
                this.labelItem24.Name = "labelItem24";
                this.labelItem24.Width = 5;
                // 
                // itemContainer22
                // 
                this.itemContainer22.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer22.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center;
                this.itemContainer22.ItemSpacing = 5;
                this.itemContainer22.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Horizontal;
                this.itemContainer22.Name = "itemContainer22";
                this.itemContainer22.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.itemContainer31,
                this.itemContainer32});
                this.itemContainer22.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer22.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
                // 
                // itemContainer31
                // 
                this.itemContainer31.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer31.ItemSpacing = 3;
                this.itemContainer31.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Horizontal;
                this.itemContainer31.Name = "itemContainer31";
                this.itemContainer31.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.labelSelectCabinet,
                this.comboBoxCabinets});
                this.itemContainer31.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // labelSelectCabinet
                // 
                this.labelSelectCabinet.Name = "labelSelectCabinet";
                this.labelSelectCabinet.PaddingLeft = 3;
                resources.ApplyResources(this.labelSelectCabinet, "labelSelectCabinet");
                // 
                // comboBoxCabinets
                // 
                this.comboBoxCabinets.ComboWidth = 130;
                this.comboBoxCabinets.DropDownHeight = 106;
                this.comboBoxCabinets.ItemHeight = 29;
                this.comboBoxCabinets.Name = "comboBoxCabinets";
                resources.ApplyResources(this.comboBoxCabinets, "comboBoxCabinets");
                this.comboBoxCabinets.SelectedIndexChanged += new System.EventHandler(this.comboBoxCabinets_SelectedIndexChanged);
                // 
                // itemContainer32
                // 
                this.itemContainer32.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer32.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center;
                this.itemContainer32.Name = "itemContainer32";
                this.itemContainer32.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.switchButtonCabinetVisibilty});
                this.itemContainer32.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // switchButtonCabinetVisibilty
                // 
                this.switchButtonCabinetVisibilty.Name = "switchButtonCabinetVisibilty";
                this.switchButtonCabinetVisibilty.OffBackColor = System.Drawing.Color.Tomato;
                resources.ApplyResources(this.switchButtonCabinetVisibilty, "switchButtonCabinetVisibilty");
                this.switchButtonCabinetVisibilty.OffTextColor = System.Drawing.Color.White;
                this.switchButtonCabinetVisibilty.OnBackColor = System.Drawing.Color.LightGreen;
                this.switchButtonCabinetVisibilty.OnTextColor = System.Drawing.Color.Black;            
                this.switchButtonCabinetVisibilty.Value = true;
                this.switchButtonCabinetVisibilty.ValueChanged += new System.EventHandler(this.switchCabinetVisibility_ValueChanged);
                // 
                // labelItem25
                // 
                this.labelItem25.Name = "labelItem25";
                this.labelItem25.Width = 15;
                // 
                // itemContainer33
                // 
                this.itemContainer33.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer33.ItemSpacing = 5;
                this.itemContainer33.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Horizontal;
                this.itemContainer33.Name = "itemContainer33";
                this.itemContainer33.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.itemContainer34,
                this.itemContainer35,
                this.itemContainer36});
                this.itemContainer33.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer33.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
                // 
                // itemContainer34
                // 
                this.itemContainer34.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer34.Name = "itemContainer34";
                this.itemContainer34.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.labelCabinetPositionX,
                this.textBoxCabinetPosX,
                this.labelCabinetPositionMM1});
                this.itemContainer34.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // labelCabinetPositionX
                // 
                this.labelCabinetPositionX.Name = "labelCabinetPositionX";
                resources.ApplyResources(this.labelCabinetPositionX, "labelCabinetPositionX");
                // 
                // textBoxCabinetPosX
                // 
                this.textBoxCabinetPosX.FocusHighlightEnabled = true;
                this.textBoxCabinetPosX.Name = "textBoxCabinetPosX";
                resources.ApplyResources(this.textBoxCabinetPosX, "textBoxCabinetPosX");
                this.textBoxCabinetPosX.WatermarkColor = System.Drawing.SystemColors.GrayText;
                this.textBoxCabinetPosX.TextChanged += new System.EventHandler(this.textBoxCabinetPosX_TextChanged);
                // 
                // labelCabinetPositionMM1
                // 
                this.labelCabinetPositionMM1.Name = "labelCabinetPositionMM1";
                resources.ApplyResources(this.labelCabinetPositionMM1, "labelCabinetPositionMM1");
                // 
                // itemContainer35
                // 
                this.itemContainer35.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer35.Name = "itemContainer35";
                this.itemContainer35.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.labelCabinetPositionY,
                this.textBoxCabinetPosY,
                this.labelCabinetPositionMM2});
                this.itemContainer35.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // labelCabinetPositionY
                // 
                this.labelCabinetPositionY.Name = "labelCabinetPositionY";
                this.labelCabinetPositionY.PaddingLeft = 1;
                resources.ApplyResources(this.labelCabinetPositionY, "labelCabinetPositionY");
                // 
                // textBoxCabinetPosY
                // 
                this.textBoxCabinetPosY.FocusHighlightEnabled = true;
                this.textBoxCabinetPosY.Name = "textBoxCabinetPosY";
                resources.ApplyResources(this.textBoxCabinetPosY, "textBoxCabinetPosY");
                this.textBoxCabinetPosY.WatermarkColor = System.Drawing.SystemColors.GrayText;
                this.textBoxCabinetPosY.TextChanged += new System.EventHandler(this.textBoxCabinetPosY_TextChanged);
                // 
                // labelCabinetPositionMM2
                // 
                this.labelCabinetPositionMM2.Name = "labelCabinetPositionMM2";
                resources.ApplyResources(this.labelCabinetPositionMM2, "labelCabinetPositionMM2");
                // 
                // itemContainer36
                // 
                this.itemContainer36.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer36.Name = "itemContainer36";
                this.itemContainer36.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.labelCabinetPositionZ,
                this.textBoxCabinetPosZ,
                this.labelCabinetPositionMM3});
                this.itemContainer36.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // labelCabinetPositionZ
                // 
                this.labelCabinetPositionZ.Name = "labelCabinetPositionZ";
                this.labelCabinetPositionZ.PaddingLeft = 1;
                resources.ApplyResources(this.labelCabinetPositionZ, "labelCabinetPositionZ");
                // 
                // textBoxCabinetPosZ
                // 
                this.textBoxCabinetPosZ.FocusHighlightEnabled = true;
                this.textBoxCabinetPosZ.Name = "textBoxCabinetPosZ";
                resources.ApplyResources(this.textBoxCabinetPosZ, "textBoxCabinetPosZ");
                this.textBoxCabinetPosZ.WatermarkColor = System.Drawing.SystemColors.GrayText;
                this.textBoxCabinetPosZ.TextChanged += new System.EventHandler(this.textBoxCabinetPosZ_TextChanged);
                // 
                // labelCabinetPositionMM3
                // 
                this.labelCabinetPositionMM3.Name = "labelCabinetPositionMM3";
                resources.ApplyResources(this.labelCabinetPositionMM3, "labelCabinetPositionMM3");
                // 
                // labelItem32
                // 
                this.labelItem32.Name = "labelItem32";
                this.labelItem32.Width = 5;
                // 
                // ribbonBarSceneElements
                // 
                this.ribbonBarSceneElements.AutoOverflowEnabled = true;
                this.ribbonBarSceneElements.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarSceneElements.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarSceneElements.ContainerControlProcessDialogKey = true;
                resources.ApplyResources(this.ribbonBarSceneElements, "ribbonBarSceneElements");
                this.ribbonBarSceneElements.DragDropSupport = true;
                this.ribbonBarSceneElements.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.spacer6,
                this.buttonItemShowAll,
                this.labelItem19,
                this.itemContainerSceneElements,
                this.spacer7});
                this.ribbonBarSceneElements.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
                this.ribbonBarSceneElements.Name = "ribbonBarSceneElements";
                this.ribbonBarSceneElements.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010;
                this.ribbonBarSceneElements.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarSceneElements.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // spacer6
                // 
                this.spacer6.Name = "spacer6";
                resources.ApplyResources(this.spacer6, "spacer6");
                this.spacer6.Width = 5;
                // 
                // buttonItemShowAll
                // 
                this.buttonItemShowAll.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
                this.buttonItemShowAll.Image = global::PelvaTor.Properties.Resources.refresh;
                this.buttonItemShowAll.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
                this.buttonItemShowAll.Name = "buttonItemShowAll";
                resources.ApplyResources(this.buttonItemShowAll, "buttonItemShowAll");
                this.buttonItemShowAll.Stretch = true;
                this.buttonItemShowAll.SubItemsExpandWidth = 14;
                this.buttonItemShowAll.Click += new System.EventHandler(this.buttonItemShowAll_Click);
                // 
                // labelItem19
                // 
                this.labelItem19.Name = "labelItem19";
                this.labelItem19.Width = 5;
                // 
                // itemContainerSceneElements
                // 
                this.itemContainerSceneElements.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerSceneElements.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center;
                this.itemContainerSceneElements.ItemSpacing = 5;
                this.itemContainerSceneElements.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Horizontal;
                this.itemContainerSceneElements.Name = "itemContainerSceneElements";
                this.itemContainerSceneElements.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.itemContainer7,
                this.itemContainer8});
                this.itemContainerSceneElements.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerSceneElements.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
                // 
                // itemContainer7
                // 
                this.itemContainer7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer7.ItemSpacing = 3;
                this.itemContainer7.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Horizontal;
                this.itemContainer7.Name = "itemContainer7";
                this.itemContainer7.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.labelSceneElement,
                this.comboBoxSceneElements});
                this.itemContainer7.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // labelSceneElement
                // 
                this.labelSceneElement.Name = "labelSceneElement";
                this.labelSceneElement.PaddingLeft = 3;
                resources.ApplyResources(this.labelSceneElement, "labelSceneElement");
                // 
                // comboBoxSceneElements
                // 
                this.comboBoxSceneElements.ComboWidth = 200;
                this.comboBoxSceneElements.DropDownHeight = 106;
                this.comboBoxSceneElements.ItemHeight = 29;
                this.comboBoxSceneElements.Name = "comboBoxSceneElements";
                resources.ApplyResources(this.comboBoxSceneElements, "comboBoxSceneElements");
                this.comboBoxSceneElements.SelectedIndexChanged += new System.EventHandler(this.comboBoxSceneElements_SelectedIndexChanged);
                // 
                // itemContainer8
                // 
                this.itemContainer8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer8.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center;
                this.itemContainer8.Name = "itemContainer8";
                this.itemContainer8.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.switchButtonSceneElementVisibility});
                this.itemContainer8.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // switchButtonSceneElementVisibility
                // 
                this.switchButtonSceneElementVisibility.Name = "switchButtonSceneElementVisibility";
                this.switchButtonSceneElementVisibility.OffBackColor = System.Drawing.Color.Tomato;
                resources.ApplyResources(this.switchButtonSceneElementVisibility, "switchButtonSceneElementVisibility");
                this.switchButtonSceneElementVisibility.OffTextColor = System.Drawing.Color.White;
                this.switchButtonSceneElementVisibility.OnBackColor = System.Drawing.Color.LightGreen;
                this.switchButtonSceneElementVisibility.OnTextColor = System.Drawing.Color.Black;
                this.switchButtonSceneElementVisibility.Value = true;
                this.switchButtonSceneElementVisibility.ValueChanged += new System.EventHandler(this.switchButtonSceneElementVisibility_ValueChanged);
                // 
                // spacer7
                // 
                this.spacer7.Name = "spacer7";
                resources.ApplyResources(this.spacer7, "spacer7");
                this.spacer7.Width = 5;
                // 
                // ribbonBarSceneViewMode
                // 
                this.ribbonBarSceneViewMode.AutoOverflowEnabled = true;
                this.ribbonBarSceneViewMode.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarSceneViewMode.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarSceneViewMode.ContainerControlProcessDialogKey = true;
                resources.ApplyResources(this.ribbonBarSceneViewMode, "ribbonBarSceneViewMode");
                this.ribbonBarSceneViewMode.DragDropSupport = true;
                this.ribbonBarSceneViewMode.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.spacer3,
                this.itemContainerSceneViewMode,
                this.spacer4});
                this.ribbonBarSceneViewMode.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
                this.ribbonBarSceneViewMode.Name = "ribbonBarSceneViewMode";
                this.ribbonBarSceneViewMode.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010;
                this.ribbonBarSceneViewMode.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarSceneViewMode.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // spacer3
                // 
                this.spacer3.Name = "spacer3";
                resources.ApplyResources(this.spacer3, "spacer3");
                this.spacer3.Width = 5;
                // 
                // itemContainerSceneViewMode
                // 
                this.itemContainerSceneViewMode.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerSceneViewMode.ItemSpacing = 10;
                this.itemContainerSceneViewMode.Name = "itemContainerSceneViewMode";
                this.itemContainerSceneViewMode.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.buttonSetModeWireframe,
                this.buttonSetModeFlatShading,
                this.buttonItemSetModeShaded,
                this.buttonItemSetModeGlassy,
                this.buttonViewModePreview});
                this.itemContainerSceneViewMode.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerSceneViewMode.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
                // 
                // buttonSetModeWireframe
                // 
                this.buttonSetModeWireframe.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
                this.buttonSetModeWireframe.Image = global::PelvaTor.Properties.Resources.lines;
                this.buttonSetModeWireframe.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
                this.buttonSetModeWireframe.Name = "buttonSetModeWireframe";
                resources.ApplyResources(this.buttonSetModeWireframe, "buttonSetModeWireframe");
                this.buttonSetModeWireframe.SubItemsExpandWidth = 14;
                this.buttonSetModeWireframe.Click += new System.EventHandler(this.buttonSetModeWireframe_Click);
                // 
                // buttonSetModeFlatShading
                // 
                this.buttonSetModeFlatShading.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
                this.buttonSetModeFlatShading.Image = global::PelvaTor.Properties.Resources.textures;
                this.buttonSetModeFlatShading.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
                this.buttonSetModeFlatShading.Name = "buttonSetModeFlatShading";
                resources.ApplyResources(this.buttonSetModeFlatShading, "buttonSetModeFlatShading");
                this.buttonSetModeFlatShading.SubItemsExpandWidth = 14;
                this.buttonSetModeFlatShading.Visible = false;
                this.buttonSetModeFlatShading.Click += new System.EventHandler(this.buttonSetModeFlatShading_Click);
                // 
                // buttonItemSetModeShaded
                // 
                this.buttonItemSetModeShaded.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
                this.buttonItemSetModeShaded.Image = global::PelvaTor.Properties.Resources.textures;
                this.buttonItemSetModeShaded.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
                this.buttonItemSetModeShaded.Name = "buttonItemSetModeShaded";
                resources.ApplyResources(this.buttonItemSetModeShaded, "buttonItemSetModeShaded");
                this.buttonItemSetModeShaded.Stretch = true;
                this.buttonItemSetModeShaded.SubItemsExpandWidth = 14;
                this.buttonItemSetModeShaded.Click += new System.EventHandler(this.buttonItemSetModeShaded_Click);
                // 
                // buttonItemSetModeGlassy
                // 
                this.buttonItemSetModeGlassy.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
                this.buttonItemSetModeGlassy.Image = global::PelvaTor.Properties.Resources.textures;
                this.buttonItemSetModeGlassy.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
                this.buttonItemSetModeGlassy.Name = "buttonItemSetModeGlassy";
                resources.ApplyResources(this.buttonItemSetModeGlassy, "buttonItemSetModeGlassy");
                this.buttonItemSetModeGlassy.SubItemsExpandWidth = 14;
                this.buttonItemSetModeGlassy.Click += new System.EventHandler(this.buttonItemSetModeGlassy_Click);
                // 
                // buttonViewModePreview
                // 
                this.buttonViewModePreview.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
                this.buttonViewModePreview.Image = global::PelvaTor.Properties.Resources.image;
                this.buttonViewModePreview.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
                this.buttonViewModePreview.Name = "buttonViewModePreview";
                resources.ApplyResources(this.buttonViewModePreview, "buttonViewModePreview");
                this.buttonViewModePreview.SubItemsExpandWidth = 14;
                this.buttonViewModePreview.Click += new System.EventHandler(this.buttonQuickPreview_Click);
                // 
                // spacer4
                // 
                this.spacer4.Name = "spacer4";
                resources.ApplyResources(this.spacer4, "spacer4");
                this.spacer4.Width = 5;
                // 
                // ribbonBarSceneContent
                // 
                this.ribbonBarSceneContent.AutoOverflowEnabled = true;
                this.ribbonBarSceneContent.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarSceneContent.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarSceneContent.ContainerControlProcessDialogKey = true;
                resources.ApplyResources(this.ribbonBarSceneContent, "ribbonBarSceneContent");
                this.ribbonBarSceneContent.DragDropSupport = true;
                this.ribbonBarSceneContent.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.spacer1,
                this.itemContainerSceneLoad,
                this.spacer2});
                this.ribbonBarSceneContent.ItemSpacing = 0;
                this.ribbonBarSceneContent.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
                this.ribbonBarSceneContent.Name = "ribbonBarSceneContent";
                this.ribbonBarSceneContent.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010;
                this.ribbonBarSceneContent.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarSceneContent.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // spacer1
                // 
                this.spacer1.Name = "spacer1";
                resources.ApplyResources(this.spacer1, "spacer1");
                this.spacer1.Width = 5;
                // 
                // itemContainerSceneLoad
                // 
                this.itemContainerSceneLoad.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerSceneLoad.ItemSpacing = 10;
                this.itemContainerSceneLoad.Name = "itemContainerSceneLoad";
                this.itemContainerSceneLoad.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.buttonItemLoad,
                this.buttonItemSave});
                this.itemContainerSceneLoad.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainerSceneLoad.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
                // 
                // buttonItemLoad
                // 
                this.buttonItemLoad.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
                this.buttonItemLoad.Image = global::PelvaTor.Properties.Resources.document;
                this.buttonItemLoad.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
                this.buttonItemLoad.Name = "buttonItemLoad";
                resources.ApplyResources(this.buttonItemLoad, "buttonItemLoad");
                this.buttonItemLoad.SubItemsExpandWidth = 1;
                this.buttonItemLoad.Click += new System.EventHandler(this.buttonItemLoad_Click);
                // 
                // buttonItemSave
                // 
                this.buttonItemSave.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
                this.buttonItemSave.Image = global::PelvaTor.Properties.Resources.disk_yellow;
                this.buttonItemSave.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
                this.buttonItemSave.Name = "buttonItemSave";
                resources.ApplyResources(this.buttonItemSave, "buttonItemSave");
                this.buttonItemSave.SubItemsExpandWidth = 14;
                this.buttonItemSave.Click += new System.EventHandler(this.buttonItemSave_Click);
                // 
                // spacer2
                // 
                this.spacer2.Name = "spacer2";
                resources.ApplyResources(this.spacer2, "spacer2");
                this.spacer2.Width = 5;
                // 
                // ribbonPanelViewer
                // 
                this.ribbonPanelViewer.ColorSchemeStyle = eDotNetBarStyle.Office2010;
                this.ribbonPanelViewer.Controls.Add(this.ribbonBarViewerViewMode);
                this.ribbonPanelViewer.Controls.Add(this.pictureBoxCompanyLogo);
                this.ribbonPanelViewer.Controls.Add(this.ribbonBarViewerCamera);
                this.ribbonPanelViewer.Controls.Add(this.ribbonBarViewerScene);
                resources.ApplyResources(this.ribbonPanelViewer, "ribbonPanelViewer");
                this.ribbonPanelViewer.Name = "ribbonPanelViewer";
                this.ribbonPanelViewer.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonPanelViewer.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonPanelViewer.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonPanelViewer.SizeChanged += new System.EventHandler(this.ribbonPanelViewer_SizeChanged);
                // 
                // ribbonBarViewerViewMode
                // 
                this.ribbonBarViewerViewMode.AutoOverflowEnabled = true;
                this.ribbonBarViewerViewMode.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarViewerViewMode.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarViewerViewMode.ContainerControlProcessDialogKey = true;
                resources.ApplyResources(this.ribbonBarViewerViewMode, "ribbonBarViewerViewMode");
                this.ribbonBarViewerViewMode.DragDropSupport = true;
                this.ribbonBarViewerViewMode.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.labelItem22,
                this.itemContainer30,
                this.labelItem23});
                this.ribbonBarViewerViewMode.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
                this.ribbonBarViewerViewMode.Name = "ribbonBarViewerViewMode";
                this.ribbonBarViewerViewMode.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010;
                this.ribbonBarViewerViewMode.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarViewerViewMode.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // labelItem22
                // 
                this.labelItem22.Name = "labelItem22";
                resources.ApplyResources(this.labelItem22, "labelItem22");
                this.labelItem22.Width = 5;
                // 
                // itemContainer30
                // 
                this.itemContainer30.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer30.ItemSpacing = 10;
                this.itemContainer30.Name = "itemContainer30";
                this.itemContainer30.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.buttonViewerViewModeLines,
                this.buttonViewerViewModeShaded,
                this.buttonViewerViewModeLinesGlassy});
                this.itemContainer30.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer30.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
                // 
                // buttonViewerViewModeLines
                // 
                this.buttonViewerViewModeLines.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
                this.buttonViewerViewModeLines.Image = global::PelvaTor.Properties.Resources.lines;
                this.buttonViewerViewModeLines.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
                this.buttonViewerViewModeLines.Name = "buttonViewerViewModeLines";
                resources.ApplyResources(this.buttonViewerViewModeLines, "buttonViewerViewModeLines");
                this.buttonViewerViewModeLines.SubItemsExpandWidth = 14;
                this.buttonViewerViewModeLines.Click += new System.EventHandler(this.buttonSetModeWireframe_Click);
                // 
                // buttonViewerViewModeShaded
                // 
                this.buttonViewerViewModeShaded.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
                this.buttonViewerViewModeShaded.Image = global::PelvaTor.Properties.Resources.textures;
                this.buttonViewerViewModeShaded.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
                this.buttonViewerViewModeShaded.Name = "buttonViewerViewModeShaded";
                resources.ApplyResources(this.buttonViewerViewModeShaded, "buttonViewerViewModeShaded");
                this.buttonViewerViewModeShaded.Stretch = true;
                this.buttonViewerViewModeShaded.SubItemsExpandWidth = 14;
                this.buttonViewerViewModeShaded.Click += new System.EventHandler(this.buttonItemSetModeShaded_Click);
                // 
                // buttonViewerViewModeLinesGlassy
                // 
                this.buttonViewerViewModeLinesGlassy.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
                this.buttonViewerViewModeLinesGlassy.Image = global::PelvaTor.Properties.Resources.textures;
                this.buttonViewerViewModeLinesGlassy.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
                this.buttonViewerViewModeLinesGlassy.Name = "buttonViewerViewModeLinesGlassy";
                resources.ApplyResources(this.buttonViewerViewModeLinesGlassy, "buttonViewerViewModeLinesGlassy");
                this.buttonViewerViewModeLinesGlassy.SubItemsExpandWidth = 14;
                this.buttonViewerViewModeLinesGlassy.Click += new System.EventHandler(this.buttonItemSetModeGlassy_Click);
                // 
                // labelItem23
                // 
                this.labelItem23.Name = "labelItem23";
                resources.ApplyResources(this.labelItem23, "labelItem23");
                this.labelItem23.Width = 5;
                // 
                // pictureBoxCompanyLogo
                // 
                this.pictureBoxCompanyLogo.BackColor = Color.Transparent;
                resources.ApplyResources(this.pictureBoxCompanyLogo, "pictureBoxCompanyLogo");
                this.pictureBoxCompanyLogo.Image = global::PelvaTor.Properties.Resources.company_logo;
                this.pictureBoxCompanyLogo.Name = "pictureBoxCompanyLogo";
                this.pictureBoxCompanyLogo.TabStop = false;
                // 
                // ribbonBarViewerCamera
                // 
                this.ribbonBarViewerCamera.AutoOverflowEnabled = true;
                this.ribbonBarViewerCamera.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarViewerCamera.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarViewerCamera.ContainerControlProcessDialogKey = true;
                resources.ApplyResources(this.ribbonBarViewerCamera, "ribbonBarViewerCamera");
                this.ribbonBarViewerCamera.DragDropSupport = true;
                this.ribbonBarViewerCamera.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.labelItem15,
                this.itemContainer20,
                this.labelItem17,
                this.labelItem18,
                this.itemContainer29});
                this.ribbonBarViewerCamera.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
                this.ribbonBarViewerCamera.Name = "ribbonBarViewerCamera";
                this.ribbonBarViewerCamera.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010;
                this.ribbonBarViewerCamera.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.ribbonBarViewerCamera.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // labelItem15
                // 
                this.labelItem15.Name = "labelItem15";
                resources.ApplyResources(this.labelItem15, "labelItem15");
                this.labelItem15.Width = 5;
                // 
                // itemContainer20
                // 
                this.itemContainer20.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer20.ItemSpacing = 3;
                this.itemContainer20.Name = "itemContainer20";
                this.itemContainer20.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.itemContainer21});
                this.itemContainer20.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer20.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
                // 
                // itemContainer21
                // 
                this.itemContainer21.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                this.itemContainer21.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Horizontal;
                this.itemContainer21.Name = "itemContainer21";
                this.itemContainer21.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
                this.labelItemViewerCameraID,
                this.comboBoxViewerCameras});
                this.itemContainer21.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
                // 
                // labelItemViewerCameraID
                // 
                this.labelItemViewerCameraID.Name = "labelItemViewerCameraID";
                this.labelItemViewerCameraID.PaddingLeft = 5;
                resources.ApplyResources(this.labelItemViewerCameraID, "labelItemViewerCameraID");
            }
        }
    }
