/*
 * Creates the form's ribbon controls and items, sets their layout and handlers, then continues in
 * four more setup parts.
 */
namespace PelvaTor
{
    public partial class PelvaTor : System.Windows.Forms.Form
    {
        /// <summary>
        /// Layouts are suspended before any properties are set, so the many changes below avoid
        /// repeated relayouts.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(PelvaTor));
            this.Ribbon = new DevComponents.DotNetBar.RibbonControl();
            this.ribbonPanelOutput = new DevComponents.DotNetBar.RibbonPanel();
            this.ribbonBarStereoskopic3D = new DevComponents.DotNetBar.RibbonBar();
            this.itemContainer45 = new DevComponents.DotNetBar.ItemContainer();
            this.buttonOutputStereoscopicLR = new DevComponents.DotNetBar.ButtonItem();
            this.buttonSetStereo3DMode_Color = new DevComponents.DotNetBar.ButtonItem();
            this.buttonSetStereo3DMode_HalfColor = new DevComponents.DotNetBar.ButtonItem();
            this.buttonSetStereo3DMode_Mono = new DevComponents.DotNetBar.ButtonItem();
            this.buttonSetStereo3DMode_Optimized = new DevComponents.DotNetBar.ButtonItem();
            this.ribbonBarOutputVR = new DevComponents.DotNetBar.RibbonBar();
            this.labelItem36 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerVR = new DevComponents.DotNetBar.ItemContainer();
            this.buttonOutputCardboard = new DevComponents.DotNetBar.ButtonItem();
            this.labelItem40 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer17 = new DevComponents.DotNetBar.ItemContainer();
            this.checkBoxActiveCardboard = new DevComponents.DotNetBar.CheckBoxItem();
            this.itemContainer47 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainer48 = new DevComponents.DotNetBar.ItemContainer();
            this.labelOutputCameraGap = new DevComponents.DotNetBar.LabelItem();
            this.labelIOutputDistortion = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer53 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainer15 = new DevComponents.DotNetBar.ItemContainer();
            this.textBoxOutputStereoscopicCameraGap = new DevComponents.DotNetBar.TextBoxItem();
            this.labelOutputMm1 = new DevComponents.DotNetBar.LabelItem();
            this.textBoxOutputStereoscopicDisortion = new DevComponents.DotNetBar.TextBoxItem();
            this.labelItem38 = new DevComponents.DotNetBar.LabelItem();
            this.ribbonBarRayTracing = new DevComponents.DotNetBar.RibbonBar();
            this.labelItem55 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer2 = new DevComponents.DotNetBar.ItemContainer();
            this.labelOutputMulticore = new DevComponents.DotNetBar.LabelItem();
            this.labelOutputAllCameras = new DevComponents.DotNetBar.LabelItem();
            this.labelOutputMultisample = new DevComponents.DotNetBar.LabelItem();
            this.spacer23 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerOutputRaytracing = new DevComponents.DotNetBar.ItemContainer();
            this.switchButtonUseMulticore = new DevComponents.DotNetBar.SwitchButtonItem();
            this.switchButtonRenderAllCameras = new DevComponents.DotNetBar.SwitchButtonItem();
            this.itemContainerOutputRaytracing_1 = new DevComponents.DotNetBar.ItemContainer();
            this.comboBoxMultisampleValue = new DevComponents.DotNetBar.ComboBoxItem();
            this.comboItemAAOff = new DevComponents.Editors.ComboItem();
            this.comboItemAA2x = new DevComponents.Editors.ComboItem();
            this.comboItemAA4x = new DevComponents.Editors.ComboItem();
            this.comboItemAA8x = new DevComponents.Editors.ComboItem();
            this.comboItemAA16x = new DevComponents.Editors.ComboItem();
            this.spacer24 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerOutputRaytracing2 = new DevComponents.DotNetBar.ItemContainer();
            this.buttonPreviewRaytrace = new DevComponents.DotNetBar.ButtonItem();
            this.buttonRaytraceToFile = new DevComponents.DotNetBar.ButtonItem();
            this.ribbonBarOutputImageDetails = new DevComponents.DotNetBar.RibbonBar();
            this.labelItem8 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer13 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainer4 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainer18 = new DevComponents.DotNetBar.ItemContainer();
            this.labelCompanyLogo = new DevComponents.DotNetBar.LabelItem();
            this.buttonSelectCompanyLogo = new DevComponents.DotNetBar.ButtonItem();
            this.itemContainer54 = new DevComponents.DotNetBar.ItemContainer();
            this.switchButtonCompanyLogoOnImage = new DevComponents.DotNetBar.SwitchButtonItem();
            this.itemContainerOutputSettingsNameOnImage = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainerOutputImageSettings2_8 = new DevComponents.DotNetBar.ItemContainer();
            this.labelItemOutputShowNameOnImage = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerOutputImageSettings2_7 = new DevComponents.DotNetBar.ItemContainer();
            this.switchButtonDescriptionOnImage = new DevComponents.DotNetBar.SwitchButtonItem();
            this.itemContainer55 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainer57 = new DevComponents.DotNetBar.ItemContainer();
            this.textBoxImageDescription = new DevComponents.DotNetBar.TextBoxItem();
            this.labelItem20 = new DevComponents.DotNetBar.LabelItem();
            this.ribbonBarOutputImageSettings = new DevComponents.DotNetBar.RibbonBar();
            this.itemContainerOutputImageSettings = new DevComponents.DotNetBar.ItemContainer();
            this.buttonSetOutputFolder = new DevComponents.DotNetBar.ButtonItem();
            this.itemContainerOutputImageSettings2 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainerOutputImageSettings2_1 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainerOutputImageSettings2_2 = new DevComponents.DotNetBar.ItemContainer();
            this.labelItemOutputFilename = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerOutputImageSettings2_3 = new DevComponents.DotNetBar.ItemContainer();
            this.textBoxFilename = new DevComponents.DotNetBar.TextBoxItem();
            this.itemContainerOutputImageSettings2_4 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainerOutputImageSettings2_5 = new DevComponents.DotNetBar.ItemContainer();
            this.labelItemOutputSize = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerOutputImageSettings2_6 = new DevComponents.DotNetBar.ItemContainer();
            this.comboBoxRenderResolution = new DevComponents.DotNetBar.ComboBoxItem();
            this.comboItemSizePreview = new DevComponents.Editors.ComboItem();
            this.comboItemSize800x640 = new DevComponents.Editors.ComboItem();
            this.comboItemSize800x450 = new DevComponents.Editors.ComboItem();
            this.comboItemSize1280x1024 = new DevComponents.Editors.ComboItem();
            this.comboItemSize1280x720 = new DevComponents.Editors.ComboItem();
            this.comboItemSize1920x1440 = new DevComponents.Editors.ComboItem();
            this.comboItemSize1920x1080 = new DevComponents.Editors.ComboItem();
            this.comboItemSize2160x1080 = new DevComponents.Editors.ComboItem();
            this.comboItemSize2880x1440 = new DevComponents.Editors.ComboItem();
            this.comboItemSize3840x2880 = new DevComponents.Editors.ComboItem();
            this.comboItemSize3840x2160 = new DevComponents.Editors.ComboItem();
            this.labelItem57 = new DevComponents.DotNetBar.LabelItem();
            this.ribbonPanelScene = new DevComponents.DotNetBar.RibbonPanel();
            this.ribbonBarSceneCabinet = new DevComponents.DotNetBar.RibbonBar();
            this.labelItem24 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer22 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainer31 = new DevComponents.DotNetBar.ItemContainer();
            this.labelSelectCabinet = new DevComponents.DotNetBar.LabelItem();
            this.comboBoxCabinets = new DevComponents.DotNetBar.ComboBoxItem();
            this.itemContainer32 = new DevComponents.DotNetBar.ItemContainer();
            this.switchButtonCabinetVisibilty = new DevComponents.DotNetBar.SwitchButtonItem();
            this.labelItem25 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer33 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainer34 = new DevComponents.DotNetBar.ItemContainer();
            this.labelCabinetPositionX = new DevComponents.DotNetBar.LabelItem();
            this.textBoxCabinetPosX = new DevComponents.DotNetBar.TextBoxItem();
            this.labelCabinetPositionMM1 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer35 = new DevComponents.DotNetBar.ItemContainer();
            this.labelCabinetPositionY = new DevComponents.DotNetBar.LabelItem();
            this.textBoxCabinetPosY = new DevComponents.DotNetBar.TextBoxItem();
            this.labelCabinetPositionMM2 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer36 = new DevComponents.DotNetBar.ItemContainer();
            this.labelCabinetPositionZ = new DevComponents.DotNetBar.LabelItem();
            this.textBoxCabinetPosZ = new DevComponents.DotNetBar.TextBoxItem();
            this.labelCabinetPositionMM3 = new DevComponents.DotNetBar.LabelItem();
            this.labelItem32 = new DevComponents.DotNetBar.LabelItem();
            this.ribbonBarSceneElements = new DevComponents.DotNetBar.RibbonBar();
            this.spacer6 = new DevComponents.DotNetBar.LabelItem();
            this.buttonItemShowAll = new DevComponents.DotNetBar.ButtonItem();
            this.labelItem19 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerSceneElements = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainer7 = new DevComponents.DotNetBar.ItemContainer();
            this.labelSceneElement = new DevComponents.DotNetBar.LabelItem();
            this.comboBoxSceneElements = new DevComponents.DotNetBar.ComboBoxItem();
            this.itemContainer8 = new DevComponents.DotNetBar.ItemContainer();
            this.switchButtonSceneElementVisibility = new DevComponents.DotNetBar.SwitchButtonItem();
            this.spacer7 = new DevComponents.DotNetBar.LabelItem();
            this.ribbonBarSceneViewMode = new DevComponents.DotNetBar.RibbonBar();
            this.spacer3 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerSceneViewMode = new DevComponents.DotNetBar.ItemContainer();
            this.buttonSetModeWireframe = new DevComponents.DotNetBar.ButtonItem();
            this.buttonSetModeFlatShading = new DevComponents.DotNetBar.ButtonItem();
            this.buttonItemSetModeShaded = new DevComponents.DotNetBar.ButtonItem();
            this.buttonItemSetModeGlassy = new DevComponents.DotNetBar.ButtonItem();
            this.buttonViewModePreview = new DevComponents.DotNetBar.ButtonItem();
            this.spacer4 = new DevComponents.DotNetBar.LabelItem();
            this.ribbonBarSceneContent = new DevComponents.DotNetBar.RibbonBar();
            this.spacer1 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerSceneLoad = new DevComponents.DotNetBar.ItemContainer();
            this.buttonItemLoad = new DevComponents.DotNetBar.ButtonItem();
            this.buttonItemSave = new DevComponents.DotNetBar.ButtonItem();
            this.spacer2 = new DevComponents.DotNetBar.LabelItem();
            this.ribbonPanelViewer = new DevComponents.DotNetBar.RibbonPanel();
            this.ribbonBarViewerViewMode = new DevComponents.DotNetBar.RibbonBar();
            this.labelItem22 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer30 = new DevComponents.DotNetBar.ItemContainer();
            this.buttonViewerViewModeLines = new DevComponents.DotNetBar.ButtonItem();
            this.buttonViewerViewModeShaded = new DevComponents.DotNetBar.ButtonItem();
            this.buttonViewerViewModeLinesGlassy = new DevComponents.DotNetBar.ButtonItem();
            this.labelItem23 = new DevComponents.DotNetBar.LabelItem();
            this.pictureBoxCompanyLogo = new System.Windows.Forms.PictureBox();
            this.ribbonBarViewerCamera = new DevComponents.DotNetBar.RibbonBar();
            this.labelItem15 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer20 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainer21 = new DevComponents.DotNetBar.ItemContainer();
            this.labelItemViewerCameraID = new DevComponents.DotNetBar.LabelItem();
            this.comboBoxViewerCameras = new DevComponents.DotNetBar.ComboBoxItem();
            this.labelItem17 = new DevComponents.DotNetBar.LabelItem();
            this.labelItem18 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer29 = new DevComponents.DotNetBar.ItemContainer();
            this.buttonViewerCameraFront = new DevComponents.DotNetBar.ButtonItem();
            this.buttonViewerCameraTop = new DevComponents.DotNetBar.ButtonItem();
            this.buttonViewerCameraSide = new DevComponents.DotNetBar.ButtonItem();
            this.ribbonBarViewerScene = new DevComponents.DotNetBar.RibbonBar();
            this.itemContainer1 = new DevComponents.DotNetBar.ItemContainer();
            this.buttonItemViewerLoad = new DevComponents.DotNetBar.ButtonItem();
            this.buttonViewerShowAll = new DevComponents.DotNetBar.ButtonItem();
            this.buttonItemViewerPreview = new DevComponents.DotNetBar.ButtonItem();
            this.ribbonPanelSupport = new DevComponents.DotNetBar.RibbonPanel();
            this.ribbonBarSupportHardware = new DevComponents.DotNetBar.RibbonBar();
            this.itemContainerSupportHardwareV = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainerSupportHardwareH1 = new DevComponents.DotNetBar.ItemContainer();
            this.labelHardwareCPU = new DevComponents.DotNetBar.LabelItem();
            this.labelHardwareCPUValue = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer12 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainerSupportHardwareH2 = new DevComponents.DotNetBar.ItemContainer();
            this.labelHardwareGPU = new DevComponents.DotNetBar.LabelItem();
            this.labelHardwareGPUValue = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer14 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainerSupportHardwareH3 = new DevComponents.DotNetBar.ItemContainer();
            this.labelHardwareHarddrive = new DevComponents.DotNetBar.LabelItem();
            this.labelHardwareHarddriveAndSize = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer16 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainerSupportHardwareH4 = new DevComponents.DotNetBar.ItemContainer();
            this.labelHardwareRam = new DevComponents.DotNetBar.LabelItem();
            this.labelHardwareRamSizeAndUsage = new DevComponents.DotNetBar.LabelItem();
            this.ribbonBarBenchmark = new DevComponents.DotNetBar.RibbonBar();
            this.labelItem1 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer5 = new DevComponents.DotNetBar.ItemContainer();
            this.labelChooseSceneAndPreset = new DevComponents.DotNetBar.LabelItem();
            this.comboBoxSceneForPresets = new DevComponents.DotNetBar.ComboBoxItem();
            this.comboItemScenario1a = new DevComponents.Editors.ComboItem();
            this.comboItemScenario1b = new DevComponents.Editors.ComboItem();
            this.comboItemScenario1c = new DevComponents.Editors.ComboItem();
            this.comboItemScenario2 = new DevComponents.Editors.ComboItem();
            this.comboItemScenario3a = new DevComponents.Editors.ComboItem();
            this.comboItemScenario3b = new DevComponents.Editors.ComboItem();
            this.comboItemScenario4a = new DevComponents.Editors.ComboItem();
            this.comboItemScenario4b = new DevComponents.Editors.ComboItem();
            this.comboItemScenario4c = new DevComponents.Editors.ComboItem();
            this.comboItemScenario5 = new DevComponents.Editors.ComboItem();
            this.comboItemScenario6 = new DevComponents.Editors.ComboItem();
            this.itemContainer6 = new DevComponents.DotNetBar.ItemContainer();
            this.buttonBenchmarkPreset1 = new DevComponents.DotNetBar.ButtonItem();
            this.buttonBenchmarkPreset2 = new DevComponents.DotNetBar.ButtonItem();
            this.buttonBenchmarkPreset3 = new DevComponents.DotNetBar.ButtonItem();
            this.labelItem9 = new DevComponents.DotNetBar.LabelItem();
            this.buttonRunPreviewBenchmark = new DevComponents.DotNetBar.ButtonItem();
            this.buttonRunFileBenchmark = new DevComponents.DotNetBar.ButtonItem();
            this.buttonBenchmarkCancel = new DevComponents.DotNetBar.ButtonItem();
            this.spacer100 = new DevComponents.DotNetBar.LabelItem();
            this.labelItem2 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerSupportBenchmark = new DevComponents.DotNetBar.ItemContainer();
            this.labelBenchmarkOverall = new DevComponents.DotNetBar.LabelItem();
            this.labelBenchmarkOverallStopwatch = new DevComponents.DotNetBar.LabelItem();
            this.labelBenchmarkLastDuration = new DevComponents.DotNetBar.LabelItem();
            this.labelItem3 = new DevComponents.DotNetBar.LabelItem();
            this.buttonBenchmarkSendResults = new DevComponents.DotNetBar.ButtonItem();
            this.labelItem13 = new DevComponents.DotNetBar.LabelItem();
            this.buttonShowCurrentResults = new DevComponents.DotNetBar.ButtonItem();
            this.ribbonBarSupportLogs = new DevComponents.DotNetBar.RibbonBar();
            this.buttonItemLogs = new DevComponents.DotNetBar.ButtonItem();
            this.ribbonPanelLighing = new DevComponents.DotNetBar.RibbonPanel();
            this.ribbonBarAmbientLight = new DevComponents.DotNetBar.RibbonBar();
            this.itemContainerLightingAmbientLight = new DevComponents.DotNetBar.ItemContainer();
            this.sliderAmbientLightIntensity = new DevComponents.DotNetBar.SliderItem();
            this.ribbonBarLightIntensity = new DevComponents.DotNetBar.RibbonBar();
            this.itemContainerLightingIntensity = new DevComponents.DotNetBar.ItemContainer();
            this.sliderLightIntensity = new DevComponents.DotNetBar.SliderItem();
            this.ribbonBarLightPosition = new DevComponents.DotNetBar.RibbonBar();
            this.spacer18 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer37 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainer38 = new DevComponents.DotNetBar.ItemContainer();
            this.labelLightingPositionX = new DevComponents.DotNetBar.LabelItem();
            this.textBoxLightPositionX = new DevComponents.DotNetBar.TextBoxItem();
            this.labelLightingPositionMM1 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer39 = new DevComponents.DotNetBar.ItemContainer();
            this.labelLightingPositionY = new DevComponents.DotNetBar.LabelItem();
            this.textBoxLightPositionY = new DevComponents.DotNetBar.TextBoxItem();
            this.labelLightingPositionMM2 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer40 = new DevComponents.DotNetBar.ItemContainer();
            this.labelLightingPositionZ = new DevComponents.DotNetBar.LabelItem();
            this.textBoxLightPositionZ = new DevComponents.DotNetBar.TextBoxItem();
            this.labelLightingPositionMM3 = new DevComponents.DotNetBar.LabelItem();
            this.spacer19 = new DevComponents.DotNetBar.LabelItem();
            this.ribbonBarLights = new DevComponents.DotNetBar.RibbonBar();
            this.spacer15 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerLightingLights = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainerLightingLights_1 = new DevComponents.DotNetBar.ItemContainer();
            this.labelItemLightingLightsNumber = new DevComponents.DotNetBar.LabelItem();
            this.comboBoxLights = new DevComponents.DotNetBar.ComboBoxItem();
            this.spacer16 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerLightingLights2 = new DevComponents.DotNetBar.ItemContainer();
            this.switchButtonLightEnabled = new DevComponents.DotNetBar.SwitchButtonItem();
            this.switchButtonLightResultsShadow = new DevComponents.DotNetBar.SwitchButtonItem();
            this.switchButtonSoftShadows = new DevComponents.DotNetBar.SwitchButtonItem();
            this.spacer17 = new DevComponents.DotNetBar.LabelItem();
            this.ribbonPanelCamera = new DevComponents.DotNetBar.RibbonPanel();
            this.ribbonBarFieldOfView = new DevComponents.DotNetBar.RibbonBar();
            this.itemContainerCameraFOV = new DevComponents.DotNetBar.ItemContainer();
            this.sliderCameraFieldOfView = new DevComponents.DotNetBar.SliderItem();
            this.ribbonBarCameraTarget = new DevComponents.DotNetBar.RibbonBar();
            this.spacer13 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerCameraTarget = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainerCameraTarget_1 = new DevComponents.DotNetBar.ItemContainer();
            this.labelItemCameraTargetX = new DevComponents.DotNetBar.LabelItem();
            this.textBoxCameraTargetX = new DevComponents.DotNetBar.TextBoxItem();
            this.labelItemCameraTargetScaler1 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerCmaeraTarget_2 = new DevComponents.DotNetBar.ItemContainer();
            this.labelItemCameraTargetY = new DevComponents.DotNetBar.LabelItem();
            this.textBoxCameraTargetY = new DevComponents.DotNetBar.TextBoxItem();
            this.labelItemCameraTargetScaler2 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerCameraTarget_3 = new DevComponents.DotNetBar.ItemContainer();
            this.labelItemCameraTargetZ = new DevComponents.DotNetBar.LabelItem();
            this.textBoxCameraTargetZ = new DevComponents.DotNetBar.TextBoxItem();
            this.labelItemCameraTargetScaler3 = new DevComponents.DotNetBar.LabelItem();
            this.spacer14 = new DevComponents.DotNetBar.LabelItem();
            this.ribbonBarCameraPosition = new DevComponents.DotNetBar.RibbonBar();
            this.spacer11 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerCameraPosition1 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainerCameraPosition1_1 = new DevComponents.DotNetBar.ItemContainer();
            this.labelItemCameraPositionX = new DevComponents.DotNetBar.LabelItem();
            this.textBoxCameraPositionX = new DevComponents.DotNetBar.TextBoxItem();
            this.labelItemCameraPositionScaler1 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerCameraPosition1_2 = new DevComponents.DotNetBar.ItemContainer();
            this.labelItemCameraPositionY = new DevComponents.DotNetBar.LabelItem();
            this.textBoxCameraPositionY = new DevComponents.DotNetBar.TextBoxItem();
            this.labelItemCameraPositionScaler2 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerCameraPosition1_3 = new DevComponents.DotNetBar.ItemContainer();
            this.labelItemCameraPositionZ = new DevComponents.DotNetBar.LabelItem();
            this.textBoxCameraPositionZ = new DevComponents.DotNetBar.TextBoxItem();
            this.labelItemCameraPositionScaler3 = new DevComponents.DotNetBar.LabelItem();
            this.spacer12 = new DevComponents.DotNetBar.LabelItem();
            this.ribbonBarSwitchCamera = new DevComponents.DotNetBar.RibbonBar();
            this.spacer8 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerCameraNumber2 = new DevComponents.DotNetBar.ItemContainer();
            this.labelItemCameraNumber = new DevComponents.DotNetBar.LabelItem();
            this.comboBoxCameras = new DevComponents.DotNetBar.ComboBoxItem();
            this.labelItem21 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerCameraNumber = new DevComponents.DotNetBar.ItemContainer();
            this.buttonAddCamera = new DevComponents.DotNetBar.ButtonItem();
            this.spacer9 = new DevComponents.DotNetBar.LabelItem();
            this.spacer10 = new DevComponents.DotNetBar.LabelItem();
            this.ribbonBarCameraModes = new DevComponents.DotNetBar.RibbonBar();
            this.itemContainerCameraNumber3 = new DevComponents.DotNetBar.ItemContainer();
            this.buttonCameraResetToDefault = new DevComponents.DotNetBar.ButtonItem();
            this.itemContainerCameraMode = new DevComponents.DotNetBar.ItemContainer();
            this.buttonItemCameraModeFrontView = new DevComponents.DotNetBar.ButtonItem();
            this.buttonItemCameraModeTopView = new DevComponents.DotNetBar.ButtonItem();
            this.buttonItemCameraModeSideView = new DevComponents.DotNetBar.ButtonItem();
            this.ribbonPanelTexture = new DevComponents.DotNetBar.RibbonPanel();
            this.ribbonBarTextureBackground = new DevComponents.DotNetBar.RibbonBar();
            this.itemContainerTextureBackground = new DevComponents.DotNetBar.ItemContainer();
            this.labelItemSliderRemoveBackground = new DevComponents.DotNetBar.LabelItem();
            this.sliderItemTextureBackgroundRemoveAccuracy = new DevComponents.DotNetBar.SliderItem();
            this.ribbonBarTextureModify = new DevComponents.DotNetBar.RibbonBar();
            this.labelItem10 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerSceneTexture1 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainerSceneTexture1_1 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainerSceneTexture1_4 = new DevComponents.DotNetBar.ItemContainer();
            this.labelItemOffset = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerSceneTexture1_2 = new DevComponents.DotNetBar.ItemContainer();
            this.labelItemOffsetX = new DevComponents.DotNetBar.LabelItem();
            this.textBoxTextureOffsetX = new DevComponents.DotNetBar.TextBoxItem();
            this.itemContainerSceneTexture1_3 = new DevComponents.DotNetBar.ItemContainer();
            this.labelItemOffsetY = new DevComponents.DotNetBar.LabelItem();
            this.textBoxTextureOffsetY = new DevComponents.DotNetBar.TextBoxItem();
            this.itemContainerSceneTexture2 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainerSceneTexture2_1 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainerSceneTexture2_2 = new DevComponents.DotNetBar.ItemContainer();
            this.labelItemScale = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerSceneTexture2_3 = new DevComponents.DotNetBar.ItemContainer();
            this.labelItem7 = new DevComponents.DotNetBar.LabelItem();
            this.textBoxTextureScaleU = new DevComponents.DotNetBar.TextBoxItem();
            this.itemContainerSceneTexture2_4 = new DevComponents.DotNetBar.ItemContainer();
            this.labelItemScaleV = new DevComponents.DotNetBar.LabelItem();
            this.textBoxTextureScaleV = new DevComponents.DotNetBar.TextBoxItem();
            this.itemContainer19 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainer23 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainer25 = new DevComponents.DotNetBar.ItemContainer();
            this.labelTextureShininess = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer26 = new DevComponents.DotNetBar.ItemContainer();
            this.labelTextureShininessPercent = new DevComponents.DotNetBar.LabelItem();
            this.textBoxTextureShininess = new DevComponents.DotNetBar.TextBoxItem();
            this.itemContainer11 = new DevComponents.DotNetBar.ItemContainer();
            this.labelTextureTransparency = new DevComponents.DotNetBar.LabelItem();
            this.labelTextureRotation = new DevComponents.DotNetBar.LabelItem();
            this.labelTextureGroup = new DevComponents.DotNetBar.LabelItem();
            this.itemContainerSceneTexture3 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainerSceneTexture3_1 = new DevComponents.DotNetBar.ItemContainer();
            this.sliderTextureAlpha = new DevComponents.DotNetBar.SliderItem();
            this.itemContainerSceneTexture3_2 = new DevComponents.DotNetBar.ItemContainer();
            this.sliderTextureRotation = new DevComponents.DotNetBar.SliderItem();
            this.itemContainerSceneTexture3_3 = new DevComponents.DotNetBar.ItemContainer();
            this.comboBoxItemTextureGroups = new DevComponents.DotNetBar.ComboBoxItem();
            this.buttonItemNewTextureGroup = new DevComponents.DotNetBar.ButtonItem();
            this.labelItem11 = new DevComponents.DotNetBar.LabelItem();
            this.ribbonBarTextureGallery = new DevComponents.DotNetBar.RibbonBar();
            this.itemContainer9 = new DevComponents.DotNetBar.ItemContainer();
            this.labelTextureGallery = new DevComponents.DotNetBar.LabelItem();
            this.comboBoxTextureCategories = new DevComponents.DotNetBar.ComboBoxItem();
            this.spacer50 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer3 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainer27 = new DevComponents.DotNetBar.ItemContainer();
            this.galleryContainerTextures = new DevComponents.DotNetBar.GalleryContainer();
            this.labelItem4 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer10 = new DevComponents.DotNetBar.ItemContainer();
            this.buttonChooseCategory = new DevComponents.DotNetBar.ButtonItem();
            this.buttonLoadTexture = new DevComponents.DotNetBar.ButtonItem();
            this.checkBoxChangeEverywhere = new DevComponents.DotNetBar.CheckBoxItem();
            this.ribbonPanel3 = new DevComponents.DotNetBar.RibbonPanel();
            this.ribbonBar3 = new DevComponents.DotNetBar.RibbonBar();
            this.labelItem41 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer52 = new DevComponents.DotNetBar.ItemContainer();
            this.labelInteriorScale = new DevComponents.DotNetBar.LabelItem();
            this.labelInteriorRotation = new DevComponents.DotNetBar.LabelItem();
            this.labelItem62 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer46 = new DevComponents.DotNetBar.ItemContainer();
            this.textBoxInteriorScale = new DevComponents.DotNetBar.TextBoxItem();
            this.textBoxInteriorRotation = new DevComponents.DotNetBar.TextBoxItem();
            this.ribbonBarInteriorPosition = new DevComponents.DotNetBar.RibbonBar();
            this.labelItem37 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer28 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainer49 = new DevComponents.DotNetBar.ItemContainer();
            this.labelInteriorPositionX = new DevComponents.DotNetBar.LabelItem();
            this.textBoxInteriorPositionX = new DevComponents.DotNetBar.TextBoxItem();
            this.labelInteriorPositionMM1 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer50 = new DevComponents.DotNetBar.ItemContainer();
            this.labelInteriorPositionY = new DevComponents.DotNetBar.LabelItem();
            this.textBoxInteriorPositionY = new DevComponents.DotNetBar.TextBoxItem();
            this.labelInteriorPositionMM2 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer51 = new DevComponents.DotNetBar.ItemContainer();
            this.labelInteriorPositionZ = new DevComponents.DotNetBar.LabelItem();
            this.textBoxInteriorPositionZ = new DevComponents.DotNetBar.TextBoxItem();
            this.labelInteriorPositionMM3 = new DevComponents.DotNetBar.LabelItem();
            this.labelItem39 = new DevComponents.DotNetBar.LabelItem();
            this.ribbonBarInteriorContent = new DevComponents.DotNetBar.RibbonBar();
            this.labelItem33 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer41 = new DevComponents.DotNetBar.ItemContainer();
            this.itemContainer42 = new DevComponents.DotNetBar.ItemContainer();
            this.labelSelectInterior = new DevComponents.DotNetBar.LabelItem();
            this.comboBoxSelectInterior = new DevComponents.DotNetBar.ComboBoxItem();
            this.itemContainer43 = new DevComponents.DotNetBar.ItemContainer();
            this.switchButtonInteriorVisibility = new DevComponents.DotNetBar.SwitchButtonItem();
            this.labelItem35 = new DevComponents.DotNetBar.LabelItem();
            this.buttonAddInterior = new DevComponents.DotNetBar.ButtonItem();
            this.labelItem48 = new DevComponents.DotNetBar.LabelItem();
            this.buttonRemoveInterior = new DevComponents.DotNetBar.ButtonItem();
            this.labelItem65 = new DevComponents.DotNetBar.LabelItem();
            this.ribbonTabItemScene = new DevComponents.DotNetBar.RibbonTabItem();
            this.ribbonTabInterior = new DevComponents.DotNetBar.RibbonTabItem();
            this.ribbonTabItemTexture = new DevComponents.DotNetBar.RibbonTabItem();
            this.ribbonTabItemCamera = new DevComponents.DotNetBar.RibbonTabItem();
            this.ribbonTabItemLighting = new DevComponents.DotNetBar.RibbonTabItem();
            this.ribbonTabItemOutput = new DevComponents.DotNetBar.RibbonTabItem();
            this.ribbonTabItemSupport = new DevComponents.DotNetBar.RibbonTabItem();
            this.ribbonTabItemViewer = new DevComponents.DotNetBar.RibbonTabItem();
            this.buttonSettings = new DevComponents.DotNetBar.ButtonItem();
            this.buttonQuickPreview = new DevComponents.DotNetBar.ButtonItem();
            this.buttonItemCreateReport = new DevComponents.DotNetBar.ButtonItem();
            this.buttonExpandAllTabs = new DevComponents.DotNetBar.ButtonItem();
            this.buttonShowHelpAndInfo = new DevComponents.DotNetBar.ButtonItem();
            this.comboItemStereoscopicResolutionHigh = new DevComponents.Editors.ComboItem();
            this.comboItemStereoscopicResolutionMedium = new DevComponents.Editors.ComboItem();
            this.comboItemStereoscopicResolutionLow = new DevComponents.Editors.ComboItem();
            this.comboItemStereoscopicResolutionMinimal = new DevComponents.Editors.ComboItem();
            this.comboItemStereoscopicResolutionHighCardboard = new DevComponents.Editors.ComboItem();
            this.comboItemStereoscopicResolutionMediumCardboard = new DevComponents.Editors.ComboItem();
            this.comboItemStereoscopicResolutionLowCardboard = new DevComponents.Editors.ComboItem();
            this.comboItemStereoscopicResolutionMinimalCardboard = new DevComponents.Editors.ComboItem();
            this.comboItem3 = new DevComponents.Editors.ComboItem();
            this.styleManager = new DevComponents.DotNetBar.StyleManager(this.components);
            this.comboItem1 = new DevComponents.Editors.ComboItem();
            this.panelMessagingArea = new System.Windows.Forms.Panel();
            this.labelFooterMessage = new DevComponents.DotNetBar.LabelX();
            this.timerUpdateCurrentCameraValue = new System.Windows.Forms.Timer(this.components);
            this.timerUpdateRayTracingProgress = new System.Windows.Forms.Timer(this.components);
            this.backgroundWorkerRenderAllCameras = new System.ComponentModel.BackgroundWorker();
            this.timerFileObserver = new System.Windows.Forms.Timer(this.components);
            this.timerSilentUIProgress = new System.Windows.Forms.Timer(this.components);
            this.backgroundWorkerSilentUI = new System.ComponentModel.BackgroundWorker();
            this.timerFooterProgressUpdate = new System.Windows.Forms.Timer(this.components);
            this.comboBoxItem1 = new DevComponents.DotNetBar.ComboBoxItem();
            this.comboItem2 = new DevComponents.Editors.ComboItem();
            this.comboItem4 = new DevComponents.Editors.ComboItem();
            this.comboItem5 = new DevComponents.Editors.ComboItem();
            this.comboItem6 = new DevComponents.Editors.ComboItem();
            this.comboItem7 = new DevComponents.Editors.ComboItem();
            this.comboItem8 = new DevComponents.Editors.ComboItem();
            this.comboItem9 = new DevComponents.Editors.ComboItem();
            this.comboItem10 = new DevComponents.Editors.ComboItem();
            this.comboItem11 = new DevComponents.Editors.ComboItem();
            this.comboBoxItem2 = new DevComponents.DotNetBar.ComboBoxItem();
            this.comboItem12 = new DevComponents.Editors.ComboItem();
            this.comboItem13 = new DevComponents.Editors.ComboItem();
            this.comboItem14 = new DevComponents.Editors.ComboItem();
            this.comboItem15 = new DevComponents.Editors.ComboItem();
            this.comboItem16 = new DevComponents.Editors.ComboItem();
            this.comboItem17 = new DevComponents.Editors.ComboItem();
            this.comboItem18 = new DevComponents.Editors.ComboItem();
            this.comboItem19 = new DevComponents.Editors.ComboItem();
            this.comboItem20 = new DevComponents.Editors.ComboItem();
            this.comboBoxItem3 = new DevComponents.DotNetBar.ComboBoxItem();
            this.comboItem21 = new DevComponents.Editors.ComboItem();
            this.comboItem22 = new DevComponents.Editors.ComboItem();
            this.comboItem23 = new DevComponents.Editors.ComboItem();
            this.comboItem24 = new DevComponents.Editors.ComboItem();
            this.comboItem25 = new DevComponents.Editors.ComboItem();
            this.comboItem26 = new DevComponents.Editors.ComboItem();
            this.comboItem27 = new DevComponents.Editors.ComboItem();
            this.comboItem28 = new DevComponents.Editors.ComboItem();
            this.comboItem29 = new DevComponents.Editors.ComboItem();
            this.labelItem61 = new DevComponents.DotNetBar.LabelItem();
            this.timerUpdateOpenGLControl = new System.Windows.Forms.Timer(this.components);
            this.timerBenchmark = new System.Windows.Forms.Timer(this.components);
            this.backgroundWorkerStereoscopicLR = new System.ComponentModel.BackgroundWorker();
            this.backgroundWorkerCardboard = new System.ComponentModel.BackgroundWorker();
            this.labelItem12 = new DevComponents.DotNetBar.LabelItem();
            this.labelItem14 = new DevComponents.DotNetBar.LabelItem();
            this.textBoxItem1 = new DevComponents.DotNetBar.TextBoxItem();
            this.itemContainer24 = new DevComponents.DotNetBar.ItemContainer();
            this.labelItem16 = new DevComponents.DotNetBar.LabelItem();
            this.itemContainer44 = new DevComponents.DotNetBar.ItemContainer();
            this.labelSceneElementVisible = new DevComponents.DotNetBar.LabelItem();
            this.textBoxItem2 = new DevComponents.DotNetBar.TextBoxItem();
            this.labelItem56 = new DevComponents.DotNetBar.LabelItem();
            this.panel3DContent = new System.Windows.Forms.Panel();
            this.comboItem30 = new DevComponents.Editors.ComboItem();
            this.comboItem31 = new DevComponents.Editors.ComboItem();
            this.comboItem32 = new DevComponents.Editors.ComboItem();
            this.comboItem33 = new DevComponents.Editors.ComboItem();
            this.comboItem34 = new DevComponents.Editors.ComboItem();
            this.comboItem35 = new DevComponents.Editors.ComboItem();
            this.comboItem36 = new DevComponents.Editors.ComboItem();
            this.comboItem37 = new DevComponents.Editors.ComboItem();
            this.comboItem38 = new DevComponents.Editors.ComboItem();
            this.comboItem39 = new DevComponents.Editors.ComboItem();
            this.comboItem40 = new DevComponents.Editors.ComboItem();
            this.backgroundWorkerRenderSingleCamera = new System.ComponentModel.BackgroundWorker();
            this.backgroundWorker1 = new System.ComponentModel.BackgroundWorker();
            this.Ribbon.SuspendLayout();
            this.ribbonPanelOutput.SuspendLayout();
            this.ribbonPanelScene.SuspendLayout();
            this.ribbonPanelViewer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBoxCompanyLogo)).BeginInit();
            this.ribbonPanelSupport.SuspendLayout();
            this.ribbonPanelLighing.SuspendLayout();
            this.ribbonPanelCamera.SuspendLayout();
            this.ribbonPanelTexture.SuspendLayout();
            this.ribbonPanel3.SuspendLayout();
            this.panelMessagingArea.SuspendLayout();
            this.panel3DContent.SuspendLayout();
            this.SuspendLayout();
            // 
            // Ribbon
            // 
            this.Ribbon.BackColor = System.Drawing.Color.DarkGray;
            this.Ribbon.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.Ribbon.CategorizeMode = DevComponents.DotNetBar.eCategorizeMode.Panel;
            this.Ribbon.Controls.Add(this.ribbonPanel3);
            this.Ribbon.Controls.Add(this.ribbonPanelOutput);
            this.Ribbon.Controls.Add(this.ribbonPanelScene);
            this.Ribbon.Controls.Add(this.ribbonPanelViewer);
            this.Ribbon.Controls.Add(this.ribbonPanelSupport);
            this.Ribbon.Controls.Add(this.ribbonPanelLighing);
            this.Ribbon.Controls.Add(this.ribbonPanelCamera);
            this.Ribbon.Controls.Add(this.ribbonPanelTexture);
            resources.ApplyResources(this.Ribbon, "Ribbon");
            this.Ribbon.ForeColor = System.Drawing.Color.Black;
            this.Ribbon.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.ribbonTabItemScene,
            this.ribbonTabInterior,
            this.ribbonTabItemTexture,
            this.ribbonTabItemCamera,
            this.ribbonTabItemLighting,
            this.ribbonTabItemOutput,
            this.ribbonTabItemSupport,
            this.ribbonTabItemViewer,
            this.buttonSettings,
            this.buttonQuickPreview,
            this.buttonItemCreateReport,
            this.buttonExpandAllTabs,
            this.buttonShowHelpAndInfo});
            this.Ribbon.Name = "Ribbon";
            this.Ribbon.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2013;
            this.Ribbon.SystemText.MaximizeRibbonText = resources.GetString("Ribbon.SystemText.MaximizeRibbonText");
            this.Ribbon.SystemText.MinimizeRibbonText = resources.GetString("Ribbon.SystemText.MinimizeRibbonText");
            this.Ribbon.SystemText.QatAddItemText = resources.GetString("Ribbon.SystemText.QatAddItemText");
            this.Ribbon.SystemText.QatCustomizeMenuLabel = resources.GetString("Ribbon.SystemText.QatCustomizeMenuLabel");
            this.Ribbon.SystemText.QatCustomizeText = resources.GetString("Ribbon.SystemText.QatCustomizeText");
            this.Ribbon.SystemText.QatDialogAddButton = resources.GetString("Ribbon.SystemText.QatDialogAddButton");
            this.Ribbon.SystemText.QatDialogCancelButton = resources.GetString("Ribbon.SystemText.QatDialogCancelButton");
            this.Ribbon.SystemText.QatDialogCaption = resources.GetString("Ribbon.SystemText.QatDialogCaption");
            this.Ribbon.SystemText.QatDialogCategoriesLabel = resources.GetString("Ribbon.SystemText.QatDialogCategoriesLabel");
            this.Ribbon.SystemText.QatDialogOkButton = resources.GetString("Ribbon.SystemText.QatDialogOkButton");
            this.Ribbon.SystemText.QatDialogPlacementCheckbox = resources.GetString("Ribbon.SystemText.QatDialogPlacementCheckbox");
            this.Ribbon.SystemText.QatDialogRemoveButton = resources.GetString("Ribbon.SystemText.QatDialogRemoveButton");
            this.Ribbon.SystemText.QatPlaceAboveRibbonText = resources.GetString("Ribbon.SystemText.QatPlaceAboveRibbonText");
            this.Ribbon.SystemText.QatPlaceBelowRibbonText = resources.GetString("Ribbon.SystemText.QatPlaceBelowRibbonText");
            this.Ribbon.SystemText.QatRemoveItemText = resources.GetString("Ribbon.SystemText.QatRemoveItemText");
            this.Ribbon.TabGroupHeight = 14;
            // 
            // ribbonPanelOutput
            // 
            this.ribbonPanelOutput.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2013;
            this.ribbonPanelOutput.Controls.Add(this.ribbonBarStereoskopic3D);
            this.ribbonPanelOutput.Controls.Add(this.ribbonBarOutputVR);
            this.ribbonPanelOutput.Controls.Add(this.ribbonBarRayTracing);
            this.ribbonPanelOutput.Controls.Add(this.ribbonBarOutputImageDetails);
            this.ribbonPanelOutput.Controls.Add(this.ribbonBarOutputImageSettings);
            resources.ApplyResources(this.ribbonPanelOutput, "ribbonPanelOutput");
            this.ribbonPanelOutput.Name = "ribbonPanelOutput";
            this.ribbonPanelOutput.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonPanelOutput.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonPanelOutput.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // ribbonBarStereoskopic3D
            // 
            this.ribbonBarStereoskopic3D.AutoOverflowEnabled = true;
            this.ribbonBarStereoskopic3D.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarStereoskopic3D.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarStereoskopic3D.ContainerControlProcessDialogKey = true;
            resources.ApplyResources(this.ribbonBarStereoskopic3D, "ribbonBarStereoskopic3D");
            this.ribbonBarStereoskopic3D.DragDropSupport = true;
            this.ribbonBarStereoskopic3D.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainer45});
            this.ribbonBarStereoskopic3D.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
            this.ribbonBarStereoskopic3D.Name = "ribbonBarStereoskopic3D";
            this.ribbonBarStereoskopic3D.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2013;
            this.ribbonBarStereoskopic3D.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarStereoskopic3D.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // itemContainer45
            // 
            this.itemContainer45.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer45.Name = "itemContainer45";
            this.itemContainer45.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.buttonOutputStereoscopicLR});
            this.itemContainer45.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // buttonOutputStereoscopicLR
            // 
            this.buttonOutputStereoscopicLR.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.buttonOutputStereoscopicLR.Image = global::PelvaTor.Properties.Resources._3dglasses;
            this.buttonOutputStereoscopicLR.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
            this.buttonOutputStereoscopicLR.Name = "buttonOutputStereoscopicLR";
            resources.ApplyResources(this.buttonOutputStereoscopicLR, "buttonOutputStereoscopicLR");
            this.buttonOutputStereoscopicLR.SplitButton = true;
            this.buttonOutputStereoscopicLR.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.buttonSetStereo3DMode_Color,
            this.buttonSetStereo3DMode_HalfColor,
            this.buttonSetStereo3DMode_Mono,
            this.buttonSetStereo3DMode_Optimized});
            this.buttonOutputStereoscopicLR.SubItemsExpandWidth = 14;
            this.buttonOutputStereoscopicLR.Click += new System.EventHandler(this.buttonOutputStereoscopicLR_Click);
            // 
            // buttonSetStereo3DMode_Color
            // 
            this.buttonSetStereo3DMode_Color.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right;
            this.buttonSetStereo3DMode_Color.Name = "buttonSetStereo3DMode_Color";
            resources.ApplyResources(this.buttonSetStereo3DMode_Color, "buttonSetStereo3DMode_Color");
            this.buttonSetStereo3DMode_Color.Click += new System.EventHandler(this.buttonSetStereo3DMode_Color_Click);
            // 
            // buttonSetStereo3DMode_HalfColor
            // 
            this.buttonSetStereo3DMode_HalfColor.Name = "buttonSetStereo3DMode_HalfColor";
            resources.ApplyResources(this.buttonSetStereo3DMode_HalfColor, "buttonSetStereo3DMode_HalfColor");
            this.buttonSetStereo3DMode_HalfColor.Click += new System.EventHandler(this.buttonSetStereo3DMode_HalfColor_Click);
            // 
            // buttonSetStereo3DMode_Mono
            // 
            this.buttonSetStereo3DMode_Mono.Name = "buttonSetStereo3DMode_Mono";
            resources.ApplyResources(this.buttonSetStereo3DMode_Mono, "buttonSetStereo3DMode_Mono");
            this.buttonSetStereo3DMode_Mono.Click += new System.EventHandler(this.buttonSetStereo3DMode_Mono_Click);
            // 
            // buttonSetStereo3DMode_Optimized
            // 
            this.buttonSetStereo3DMode_Optimized.Name = "buttonSetStereo3DMode_Optimized";
            resources.ApplyResources(this.buttonSetStereo3DMode_Optimized, "buttonSetStereo3DMode_Optimized");
            this.buttonSetStereo3DMode_Optimized.Click += new System.EventHandler(this.buttonSetStereo3DMode_Optimized_Click);
            // 
            // ribbonBarOutputVR
            // 
            this.ribbonBarOutputVR.AutoOverflowEnabled = true;
            this.ribbonBarOutputVR.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarOutputVR.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarOutputVR.ContainerControlProcessDialogKey = true;
            resources.ApplyResources(this.ribbonBarOutputVR, "ribbonBarOutputVR");
            this.ribbonBarOutputVR.DragDropSupport = true;
            this.ribbonBarOutputVR.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelItem36,
            this.itemContainerVR,
            this.labelItem40,
            this.itemContainer17,
            this.labelItem38});
            this.ribbonBarOutputVR.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
            this.ribbonBarOutputVR.Name = "ribbonBarOutputVR";
            this.ribbonBarOutputVR.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2013;
            this.ribbonBarOutputVR.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarOutputVR.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelItem36
            // 
            this.labelItem36.Name = "labelItem36";
            resources.ApplyResources(this.labelItem36, "labelItem36");
            this.labelItem36.Width = 5;
            // 
            // itemContainerVR
            // 
            this.itemContainerVR.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerVR.Name = "itemContainerVR";
            this.itemContainerVR.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.buttonOutputCardboard});
            this.itemContainerVR.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerVR.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
            // 
            // buttonOutputCardboard
            // 
            this.buttonOutputCardboard.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.buttonOutputCardboard.Image = global::PelvaTor.Properties.Resources.cardboard;
            this.buttonOutputCardboard.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
            this.buttonOutputCardboard.Name = "buttonOutputCardboard";
            resources.ApplyResources(this.buttonOutputCardboard, "buttonOutputCardboard");
            this.buttonOutputCardboard.SubItemsExpandWidth = 14;
            this.buttonOutputCardboard.Click += new System.EventHandler(this.buttonOutputCardboard_Click);
            // 
            // labelItem40
            // 
            this.labelItem40.Name = "labelItem40";
            resources.ApplyResources(this.labelItem40, "labelItem40");
            this.labelItem40.Width = 5;
            // 
            // itemContainer17
            // 
            this.itemContainer17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer17.ItemSpacing = 3;
            this.itemContainer17.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainer17.Name = "itemContainer17";
            this.itemContainer17.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.checkBoxActiveCardboard,
            this.itemContainer47});
            this.itemContainer17.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer17.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
            // 
            // checkBoxActiveCardboard
            // 
            this.checkBoxActiveCardboard.CheckSignSize = new System.Drawing.Size(15, 15);
            this.checkBoxActiveCardboard.Name = "checkBoxActiveCardboard";
            resources.ApplyResources(this.checkBoxActiveCardboard, "checkBoxActiveCardboard");
            this.checkBoxActiveCardboard.CheckedChanged += new DevComponents.DotNetBar.CheckBoxChangeEventHandler(this.checkBoxActive3D_CheckedChanged);
            // 
            // itemContainer47
            // 
            this.itemContainer47.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer47.Name = "itemContainer47";
            this.itemContainer47.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainer48,
            this.itemContainer53});
            this.itemContainer47.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // itemContainer48
            // 
            this.itemContainer48.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer48.ItemSpacing = 5;
            this.itemContainer48.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainer48.Name = "itemContainer48";
            this.itemContainer48.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelOutputCameraGap,
            this.labelIOutputDistortion});
            this.itemContainer48.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer48.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
            // 
            // labelOutputCameraGap
            // 
            this.labelOutputCameraGap.Name = "labelOutputCameraGap";
            this.labelOutputCameraGap.PaddingBottom = 2;
            this.labelOutputCameraGap.PaddingLeft = 4;
            resources.ApplyResources(this.labelOutputCameraGap, "labelOutputCameraGap");
            // 
            // labelIOutputDistortion
            // 
            this.labelIOutputDistortion.Name = "labelIOutputDistortion";
            this.labelIOutputDistortion.PaddingBottom = 2;
            this.labelIOutputDistortion.PaddingLeft = 4;
            resources.ApplyResources(this.labelIOutputDistortion, "labelIOutputDistortion");
            // 
            // itemContainer53
            // 
            this.itemContainer53.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer53.ItemSpacing = 3;
            this.itemContainer53.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainer53.Name = "itemContainer53";
            this.itemContainer53.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainer15,
            this.textBoxOutputStereoscopicDisortion});
            this.itemContainer53.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // itemContainer15
            // 
            this.itemContainer15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer15.Name = "itemContainer15";
            this.itemContainer15.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.textBoxOutputStereoscopicCameraGap,
            this.labelOutputMm1});
            this.itemContainer15.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // textBoxOutputStereoscopicCameraGap
            // 
            this.textBoxOutputStereoscopicCameraGap.Name = "textBoxOutputStereoscopicCameraGap";
            resources.ApplyResources(this.textBoxOutputStereoscopicCameraGap, "textBoxOutputStereoscopicCameraGap");
            this.textBoxOutputStereoscopicCameraGap.WatermarkColor = System.Drawing.SystemColors.GrayText;
            // 
            // labelOutputMm1
            // 
            this.labelOutputMm1.Name = "labelOutputMm1";
            resources.ApplyResources(this.labelOutputMm1, "labelOutputMm1");
            // 
            // textBoxOutputStereoscopicDisortion
            // 
            this.textBoxOutputStereoscopicDisortion.Name = "textBoxOutputStereoscopicDisortion";
            resources.ApplyResources(this.textBoxOutputStereoscopicDisortion, "textBoxOutputStereoscopicDisortion");
            this.textBoxOutputStereoscopicDisortion.WatermarkColor = System.Drawing.SystemColors.GrayText;
            // 
            // labelItem38
            // 
            this.labelItem38.Name = "labelItem38";
            resources.ApplyResources(this.labelItem38, "labelItem38");
            this.labelItem38.Width = 5;
            // 
            // ribbonBarRayTracing
            // 
            this.ribbonBarRayTracing.AutoOverflowEnabled = true;
            this.ribbonBarRayTracing.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarRayTracing.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarRayTracing.ContainerControlProcessDialogKey = true;
            resources.ApplyResources(this.ribbonBarRayTracing, "ribbonBarRayTracing");
            this.ribbonBarRayTracing.DragDropSupport = true;
            this.ribbonBarRayTracing.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelItem55,
            this.itemContainer2,
            this.spacer23,
            this.itemContainerOutputRaytracing,
            this.spacer24,
            this.itemContainerOutputRaytracing2});
            this.ribbonBarRayTracing.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
            this.ribbonBarRayTracing.Name = "ribbonBarRayTracing";
            this.ribbonBarRayTracing.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2013;
            this.ribbonBarRayTracing.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarRayTracing.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarRayTracing.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
            // 
            // labelItem55
            // 
            this.labelItem55.Name = "labelItem55";
            resources.ApplyResources(this.labelItem55, "labelItem55");
            this.labelItem55.Width = 5;
            // 
            // itemContainer2
            // 
            this.itemContainer2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer2.ItemSpacing = 10;
            this.itemContainer2.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainer2.Name = "itemContainer2";
            this.itemContainer2.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelOutputMulticore,
            this.labelOutputAllCameras,
            this.labelOutputMultisample});
            this.itemContainer2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer2.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Bottom;
            // 
            // labelOutputMulticore
            // 
            this.labelOutputMulticore.Name = "labelOutputMulticore";
            resources.ApplyResources(this.labelOutputMulticore, "labelOutputMulticore");
            // 
            // labelOutputAllCameras
            // 
            this.labelOutputAllCameras.Name = "labelOutputAllCameras";
            resources.ApplyResources(this.labelOutputAllCameras, "labelOutputAllCameras");
            // 
            // labelOutputMultisample
            // 
            this.labelOutputMultisample.Name = "labelOutputMultisample";
            resources.ApplyResources(this.labelOutputMultisample, "labelOutputMultisample");
            // 
            // spacer23
            // 
            this.spacer23.Name = "spacer23";
            resources.ApplyResources(this.spacer23, "spacer23");
            this.spacer23.Width = 5;
            // 
            // itemContainerOutputRaytracing
            // 
            this.itemContainerOutputRaytracing.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerOutputRaytracing.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center;
            this.itemContainerOutputRaytracing.ItemSpacing = 2;
            this.itemContainerOutputRaytracing.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainerOutputRaytracing.Name = "itemContainerOutputRaytracing";
            this.itemContainerOutputRaytracing.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.switchButtonUseMulticore,
            this.switchButtonRenderAllCameras,
            this.itemContainerOutputRaytracing_1});
            this.itemContainerOutputRaytracing.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerOutputRaytracing.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
            this.InitializeComponentPart2();
            this.InitializeComponentPart3();
            this.InitializeComponentPart4();
            this.InitializeComponentPart5();
        }
    }
}
