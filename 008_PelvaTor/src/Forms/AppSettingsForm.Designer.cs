namespace PelvaTor.Forms
{
    using DevComponents.Editors;
    using System.ComponentModel;

    public partial class AppSettingsForm
    {
        /// <summary>
        /// Designer variable used to keep track of non-visual components.
        /// </summary>
        private IContainer components;

        /// <summary>
        /// Disposes resources used by the form.
        /// </summary>
        /// <param name="disposing">
        /// true if managed resources should be disposed; otherwise, false.
        /// </param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// This method is required for Windows Forms designer support.
        /// Do not change the method contents inside the source code editor. The Forms designer might
        /// not be able to load this method if it was changed manually.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(AppSettingsForm));
            DevComponents.DotNetBar.Rendering.SuperTabItemColorTable superTabItemColorTable1 = new DevComponents.DotNetBar.Rendering.SuperTabItemColorTable();
            DevComponents.DotNetBar.Rendering.SuperTabColorStates superTabColorStates1 = new DevComponents.DotNetBar.Rendering.SuperTabColorStates();
            DevComponents.DotNetBar.Rendering.SuperTabItemStateColorTable superTabItemStateColorTable1 = new DevComponents.DotNetBar.Rendering.SuperTabItemStateColorTable();
            DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable superTabLinearGradientColorTable1 = new DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable();
            DevComponents.DotNetBar.Rendering.SuperTabItemStateColorTable superTabItemStateColorTable2 = new DevComponents.DotNetBar.Rendering.SuperTabItemStateColorTable();
            this.colorDialog = new System.Windows.Forms.ColorDialog();
            this.superTabControl = new DevComponents.DotNetBar.SuperTabControl();
            this.superTabControlPanel2 = new DevComponents.DotNetBar.SuperTabControlPanel();
            this.groupPanelVR = new DevComponents.DotNetBar.Controls.GroupPanel();
            this.labelVRDistorsion = new DevComponents.DotNetBar.LabelX();
            this.textBoxVRDistorsion = new DevComponents.DotNetBar.Controls.TextBoxX();
            this.labelMM = new DevComponents.DotNetBar.LabelX();
            this.textBoxVRCameraDistance = new DevComponents.DotNetBar.Controls.TextBoxX();
            this.labelVRCameraDistance = new DevComponents.DotNetBar.LabelX();
            this.groupPanelRayTracingDefaults = new DevComponents.DotNetBar.Controls.GroupPanel();
            this.textBoxFontSize = new DevComponents.DotNetBar.Controls.TextBoxX();
            this.labelFontSize = new DevComponents.DotNetBar.LabelX();
            this.buttonChangeFontColor = new DevComponents.DotNetBar.ButtonX();
            this.panelFontColor = new System.Windows.Forms.Panel();
            this.labelFontColor = new DevComponents.DotNetBar.LabelX();
            this.buttonChangeBackColorRayTracing = new DevComponents.DotNetBar.ButtonX();
            this.panelBackColorRayTracing = new System.Windows.Forms.Panel();
            this.labelBackColorRayTracing = new DevComponents.DotNetBar.LabelX();
            this.sliderAmbientIntensity = new DevComponents.DotNetBar.Controls.Slider();
            this.labelAmbientIntensity = new DevComponents.DotNetBar.LabelX();
            this.comboBoxSettingsDefaultMultisamplingRenderer = new DevComponents.DotNetBar.Controls.ComboBoxEx();
            this.comboBoxSettingsDefaultMultisamplingPreview = new DevComponents.DotNetBar.Controls.ComboBoxEx();
            this.comboBoxSettingsImageResolution = new DevComponents.DotNetBar.Controls.ComboBoxEx();
            this.textBoxSettingsDefaultImageName = new DevComponents.DotNetBar.Controls.TextBoxX();
            this.buttonSelectFolder = new DevComponents.DotNetBar.ButtonX();
            this.textBoxSettingsDefaultApplicationPath = new DevComponents.DotNetBar.Controls.TextBoxX();
            this.labelMultiSamplingRenderer = new DevComponents.DotNetBar.LabelX();
            this.labelMultiSamplingPreview = new DevComponents.DotNetBar.LabelX();
            this.labelImageResolution = new DevComponents.DotNetBar.LabelX();
            this.labelImageName = new DevComponents.DotNetBar.LabelX();
            this.labelFolder = new DevComponents.DotNetBar.LabelX();
            this.superTabItem2 = new DevComponents.DotNetBar.SuperTabItem();
            this.superTabControlPanel1 = new DevComponents.DotNetBar.SuperTabControlPanel();
            this.groupPanelSceneControl = new DevComponents.DotNetBar.Controls.GroupPanel();
            this.buttonChangeLineColorOpenGL = new DevComponents.DotNetBar.ButtonX();
            this.panelLineColorOpenGL = new System.Windows.Forms.Panel();
            this.labelLineColorOpenGL = new DevComponents.DotNetBar.LabelX();
            this.buttonChangeBackColorOpenGL = new DevComponents.DotNetBar.ButtonX();
            this.panelBackColorOpenGL = new System.Windows.Forms.Panel();
            this.labelBackgroundColorOpenGL = new DevComponents.DotNetBar.LabelX();
            this.groupPanelCameraAndMouse = new DevComponents.DotNetBar.Controls.GroupPanel();
            this.labelMouseWheel2 = new DevComponents.DotNetBar.LabelX();
            this.sliderMouseWheel = new DevComponents.DotNetBar.Controls.Slider();
            this.labelRightMouseY = new DevComponents.DotNetBar.LabelX();
            this.sliderXYAxisPan = new DevComponents.DotNetBar.Controls.Slider();
            this.labelRightMouseX = new DevComponents.DotNetBar.LabelX();
            this.sliderZAxisPan = new DevComponents.DotNetBar.Controls.Slider();
            this.labelLeftMouseY = new DevComponents.DotNetBar.LabelX();
            this.sliderXYAxisRotation = new DevComponents.DotNetBar.Controls.Slider();
            this.labelLeftMouseX = new DevComponents.DotNetBar.LabelX();
            this.sliderZAxisRotation = new DevComponents.DotNetBar.Controls.Slider();
            this.labelMouseWheel = new DevComponents.DotNetBar.LabelX();
            this.labelXYAxisPan = new DevComponents.DotNetBar.LabelX();
            this.labelZAxisPan = new DevComponents.DotNetBar.LabelX();
            this.labelXYAxisRotation = new DevComponents.DotNetBar.LabelX();
            this.labelZAxisRotation = new DevComponents.DotNetBar.LabelX();
            this.groupPanelInformation = new DevComponents.DotNetBar.Controls.GroupPanel();
            this.buttonChangeMode = new DevComponents.DotNetBar.ButtonX();
            this.comboBoxAppLanguage = new DevComponents.DotNetBar.Controls.ComboBoxEx();
            this.comboItemLanguageDe_DE = new DevComponents.Editors.ComboItem();
            this.comboItemLanguageEn_US = new DevComponents.Editors.ComboItem();
            this.comboItemLanguageEs_ES = new DevComponents.Editors.ComboItem();
            this.comboItemLanguageFr_FR = new DevComponents.Editors.ComboItem();
            this.labelAppLanguage = new DevComponents.DotNetBar.LabelX();
            this.labelSettingsOS = new DevComponents.DotNetBar.LabelX();
            this.labelOS = new DevComponents.DotNetBar.LabelX();
            this.labelSettingsCPU = new DevComponents.DotNetBar.LabelX();
            this.labelSettingsGPU = new DevComponents.DotNetBar.LabelX();
            this.labelSettingsSoftwareVersion = new DevComponents.DotNetBar.LabelX();
            this.labelSettingsMode = new DevComponents.DotNetBar.LabelX();
            this.labelCPU = new DevComponents.DotNetBar.LabelX();
            this.labelGPU = new DevComponents.DotNetBar.LabelX();
            this.labelVersion = new DevComponents.DotNetBar.LabelX();
            this.labelMode = new DevComponents.DotNetBar.LabelX();
            this.superTabItem1 = new DevComponents.DotNetBar.SuperTabItem();
            this.buttonCancel = new DevComponents.DotNetBar.ButtonX();
            this.buttonReset = new DevComponents.DotNetBar.ButtonX();
            this.buttonSave = new DevComponents.DotNetBar.ButtonX();
            this.colorDialogLine = new System.Windows.Forms.ColorDialog();
            ((System.ComponentModel.ISupportInitialize)(this.superTabControl)).BeginInit();
            this.superTabControl.SuspendLayout();
            this.superTabControlPanel2.SuspendLayout();
            this.groupPanelVR.SuspendLayout();
            this.groupPanelRayTracingDefaults.SuspendLayout();
            this.superTabControlPanel1.SuspendLayout();
            this.groupPanelSceneControl.SuspendLayout();
            this.groupPanelCameraAndMouse.SuspendLayout();
            this.groupPanelInformation.SuspendLayout();
            this.SuspendLayout();
            // 
            // superTabControl
            // 
            resources.ApplyResources(this.superTabControl, "superTabControl");
            this.superTabControl.BackColor = System.Drawing.Color.White;
            // 
            // superTabControl.ControlBox.CloseBox
            // 
            this.superTabControl.ControlBox.CloseBox.Name = "";
            this.superTabControl.ControlBox.MenuBox.Name = "";
            this.superTabControl.ControlBox.Name = "";
            this.superTabControl.ControlBox.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.superTabControl.ControlBox.MenuBox,
            this.superTabControl.ControlBox.CloseBox});
            this.superTabControl.ControlBox.Visible = false;
            this.superTabControl.Controls.Add(this.superTabControlPanel2);
            this.superTabControl.Controls.Add(this.superTabControlPanel1);
            this.superTabControl.FixedTabSize = new System.Drawing.Size(120, 0);
            this.superTabControl.ForeColor = System.Drawing.Color.Black;
            this.superTabControl.Name = "superTabControl";
            this.superTabControl.ReorderTabsEnabled = false;
            this.superTabControl.SelectedTabIndex = 0;
            this.superTabControl.TabLayoutType = DevComponents.DotNetBar.eSuperTabLayoutType.SingleLineFit;
            this.superTabControl.Tabs.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.superTabItem1,
            this.superTabItem2});
            this.superTabControl.TabStyle = DevComponents.DotNetBar.eSuperTabStyle.VisualStudio2008Dock;
            this.superTabControl.TabVerticalSpacing = 2;
            // 
            // superTabControlPanel2
            // 
            this.superTabControlPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014;
            this.superTabControlPanel2.Controls.Add(this.groupPanelVR);
            this.superTabControlPanel2.Controls.Add(this.groupPanelRayTracingDefaults);
            resources.ApplyResources(this.superTabControlPanel2, "superTabControlPanel2");
            this.superTabControlPanel2.Name = "superTabControlPanel2";
            this.superTabControlPanel2.TabItem = this.superTabItem2;
            // 
            // groupPanelVR
            // 
            this.groupPanelVR.BackColor = System.Drawing.Color.Transparent;
            this.groupPanelVR.CanvasColor = System.Drawing.Color.Transparent;
            this.groupPanelVR.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.groupPanelVR.Controls.Add(this.labelVRDistorsion);
            this.groupPanelVR.Controls.Add(this.textBoxVRDistorsion);
            this.groupPanelVR.Controls.Add(this.labelMM);
            this.groupPanelVR.Controls.Add(this.textBoxVRCameraDistance);
            this.groupPanelVR.Controls.Add(this.labelVRCameraDistance);
            this.groupPanelVR.DisabledBackColor = System.Drawing.Color.Empty;
            this.groupPanelVR.DrawTitleBox = false;
            resources.ApplyResources(this.groupPanelVR, "groupPanelVR");
            this.groupPanelVR.Name = "groupPanelVR";
            this.groupPanelVR.Style.BackColor = System.Drawing.Color.White;
            this.groupPanelVR.Style.BackColor2 = System.Drawing.Color.White;
            this.groupPanelVR.Style.BackColorGradientAngle = 90;
            this.groupPanelVR.Style.BorderBottomWidth = 1;
            this.groupPanelVR.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
            this.groupPanelVR.Style.BorderLeftWidth = 1;
            this.groupPanelVR.Style.BorderRightWidth = 1;
            this.groupPanelVR.Style.BorderTopWidth = 1;
            this.groupPanelVR.Style.CornerDiameter = 0;
            this.groupPanelVR.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.groupPanelVR.Style.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.groupPanelVR.Style.PaddingTop = 5;
            this.groupPanelVR.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText;
            this.groupPanelVR.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near;
            this.groupPanelVR.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.groupPanelVR.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelVRDistorsion
            // 
            // 
            // 
            // 
            this.labelVRDistorsion.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelVRDistorsion, "labelVRDistorsion");
            this.labelVRDistorsion.Name = "labelVRDistorsion";
            this.labelVRDistorsion.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // textBoxVRDistorsion
            // 
            this.textBoxVRDistorsion.BackColor = System.Drawing.Color.White;
            // 
            // 
            // 
            this.textBoxVRDistorsion.Border.Class = "TextBoxBorder";
            this.textBoxVRDistorsion.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.textBoxVRDistorsion.DisabledBackColor = System.Drawing.Color.White;
            this.textBoxVRDistorsion.ForeColor = System.Drawing.Color.Black;
            resources.ApplyResources(this.textBoxVRDistorsion, "textBoxVRDistorsion");
            this.textBoxVRDistorsion.Name = "textBoxVRDistorsion";
            this.textBoxVRDistorsion.PreventEnterBeep = true;
            // 
            // labelMM
            // 
            // 
            // 
            // 
            this.labelMM.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelMM, "labelMM");
            this.labelMM.Name = "labelMM";
            this.labelMM.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // textBoxVRCameraDistance
            // 
            this.textBoxVRCameraDistance.BackColor = System.Drawing.Color.White;
            // 
            // 
            // 
            this.textBoxVRCameraDistance.Border.Class = "TextBoxBorder";
            this.textBoxVRCameraDistance.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.textBoxVRCameraDistance.DisabledBackColor = System.Drawing.Color.White;
            this.textBoxVRCameraDistance.ForeColor = System.Drawing.Color.Black;
            resources.ApplyResources(this.textBoxVRCameraDistance, "textBoxVRCameraDistance");
            this.textBoxVRCameraDistance.Name = "textBoxVRCameraDistance";
            this.textBoxVRCameraDistance.PreventEnterBeep = true;
            // 
            // labelVRCameraDistance
            // 
            // 
            // 
            // 
            this.labelVRCameraDistance.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelVRCameraDistance, "labelVRCameraDistance");
            this.labelVRCameraDistance.Name = "labelVRCameraDistance";
            this.labelVRCameraDistance.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // groupPanelRayTracingDefaults
            // 
            resources.ApplyResources(this.groupPanelRayTracingDefaults, "groupPanelRayTracingDefaults");
            this.groupPanelRayTracingDefaults.BackColor = System.Drawing.Color.Transparent;
            this.groupPanelRayTracingDefaults.CanvasColor = System.Drawing.Color.Transparent;
            this.groupPanelRayTracingDefaults.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.groupPanelRayTracingDefaults.Controls.Add(this.textBoxFontSize);
            this.groupPanelRayTracingDefaults.Controls.Add(this.labelFontSize);
            this.groupPanelRayTracingDefaults.Controls.Add(this.buttonChangeFontColor);
            this.groupPanelRayTracingDefaults.Controls.Add(this.panelFontColor);
            this.groupPanelRayTracingDefaults.Controls.Add(this.labelFontColor);
            this.groupPanelRayTracingDefaults.Controls.Add(this.buttonChangeBackColorRayTracing);
            this.groupPanelRayTracingDefaults.Controls.Add(this.panelBackColorRayTracing);
            this.groupPanelRayTracingDefaults.Controls.Add(this.labelBackColorRayTracing);
            this.groupPanelRayTracingDefaults.Controls.Add(this.sliderAmbientIntensity);
            this.groupPanelRayTracingDefaults.Controls.Add(this.labelAmbientIntensity);
            this.groupPanelRayTracingDefaults.Controls.Add(this.comboBoxSettingsDefaultMultisamplingRenderer);
            this.groupPanelRayTracingDefaults.Controls.Add(this.comboBoxSettingsDefaultMultisamplingPreview);
            this.groupPanelRayTracingDefaults.Controls.Add(this.comboBoxSettingsImageResolution);
            this.groupPanelRayTracingDefaults.Controls.Add(this.textBoxSettingsDefaultImageName);
            this.groupPanelRayTracingDefaults.Controls.Add(this.buttonSelectFolder);
            this.groupPanelRayTracingDefaults.Controls.Add(this.textBoxSettingsDefaultApplicationPath);
            this.groupPanelRayTracingDefaults.Controls.Add(this.labelMultiSamplingRenderer);
            this.groupPanelRayTracingDefaults.Controls.Add(this.labelMultiSamplingPreview);
            this.groupPanelRayTracingDefaults.Controls.Add(this.labelImageResolution);
            this.groupPanelRayTracingDefaults.Controls.Add(this.labelImageName);
            this.groupPanelRayTracingDefaults.Controls.Add(this.labelFolder);
            this.groupPanelRayTracingDefaults.DisabledBackColor = System.Drawing.Color.Empty;
            this.groupPanelRayTracingDefaults.DrawTitleBox = false;
            this.groupPanelRayTracingDefaults.Name = "groupPanelRayTracingDefaults";
            this.groupPanelRayTracingDefaults.Style.BackColor = System.Drawing.Color.White;
            this.groupPanelRayTracingDefaults.Style.BackColor2 = System.Drawing.Color.White;
            this.groupPanelRayTracingDefaults.Style.BackColorGradientAngle = 90;
            this.groupPanelRayTracingDefaults.Style.BorderBottomWidth = 1;
            this.groupPanelRayTracingDefaults.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
            this.groupPanelRayTracingDefaults.Style.BorderLeftWidth = 1;
            this.groupPanelRayTracingDefaults.Style.BorderRightWidth = 1;
            this.groupPanelRayTracingDefaults.Style.BorderTopWidth = 1;
            this.groupPanelRayTracingDefaults.Style.CornerDiameter = 0;
            this.groupPanelRayTracingDefaults.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.groupPanelRayTracingDefaults.Style.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.groupPanelRayTracingDefaults.Style.PaddingTop = 5;
            this.groupPanelRayTracingDefaults.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText;
            this.groupPanelRayTracingDefaults.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near;
            this.groupPanelRayTracingDefaults.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.groupPanelRayTracingDefaults.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // textBoxFontSize
            // 
            this.textBoxFontSize.BackColor = System.Drawing.Color.White;
            // 
            // 
            // 
            this.textBoxFontSize.Border.Class = "TextBoxBorder";
            this.textBoxFontSize.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.textBoxFontSize.DisabledBackColor = System.Drawing.Color.White;
            this.textBoxFontSize.ForeColor = System.Drawing.Color.Black;
            resources.ApplyResources(this.textBoxFontSize, "textBoxFontSize");
            this.textBoxFontSize.Name = "textBoxFontSize";
            this.textBoxFontSize.PreventEnterBeep = true;
            // 
            // labelFontSize
            // 
            // 
            // 
            // 
            this.labelFontSize.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelFontSize, "labelFontSize");
            this.labelFontSize.Name = "labelFontSize";
            this.labelFontSize.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // buttonChangeFontColor
            // 
            this.buttonChangeFontColor.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.buttonChangeFontColor.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            resources.ApplyResources(this.buttonChangeFontColor, "buttonChangeFontColor");
            this.buttonChangeFontColor.Name = "buttonChangeFontColor";
            this.buttonChangeFontColor.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.buttonChangeFontColor.Click += new System.EventHandler(this.buttonChangeFontColorOpenGL_Click);
            // 
            // panelFontColor
            // 
            this.panelFontColor.BackColor = System.Drawing.Color.Gray;
            this.panelFontColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            resources.ApplyResources(this.panelFontColor, "panelFontColor");
            this.panelFontColor.Name = "panelFontColor";
            // 
            // labelFontColor
            // 
            // 
            // 
            // 
            this.labelFontColor.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelFontColor, "labelFontColor");
            this.labelFontColor.Name = "labelFontColor";
            this.labelFontColor.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // buttonChangeBackColorRayTracing
            // 
            this.buttonChangeBackColorRayTracing.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.buttonChangeBackColorRayTracing.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            resources.ApplyResources(this.buttonChangeBackColorRayTracing, "buttonChangeBackColorRayTracing");
            this.buttonChangeBackColorRayTracing.Name = "buttonChangeBackColorRayTracing";
            this.buttonChangeBackColorRayTracing.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.buttonChangeBackColorRayTracing.Click += new System.EventHandler(this.buttonChangeBackColorRayTracing_Click);
            // 
            // panelBackColorRayTracing
            // 
            this.panelBackColorRayTracing.BackColor = System.Drawing.Color.Gray;
            this.panelBackColorRayTracing.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            resources.ApplyResources(this.panelBackColorRayTracing, "panelBackColorRayTracing");
            this.panelBackColorRayTracing.Name = "panelBackColorRayTracing";
            this.panelBackColorRayTracing.Click += new System.EventHandler(this.panelBackColorRayTracing_Click);
            // 
            // labelBackColorRayTracing
            // 
            // 
            // 
            // 
            this.labelBackColorRayTracing.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelBackColorRayTracing, "labelBackColorRayTracing");
            this.labelBackColorRayTracing.Name = "labelBackColorRayTracing";
            this.labelBackColorRayTracing.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // sliderAmbientIntensity
            // 
            // 
            // 
            // 
            this.sliderAmbientIntensity.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.sliderAmbientIntensity.LabelPosition = DevComponents.DotNetBar.eSliderLabelPosition.Right;
            this.sliderAmbientIntensity.LabelWidth = 28;
            resources.ApplyResources(this.sliderAmbientIntensity, "sliderAmbientIntensity");
            this.sliderAmbientIntensity.Name = "sliderAmbientIntensity";
            this.sliderAmbientIntensity.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.sliderAmbientIntensity.Value = 0;
            this.sliderAmbientIntensity.ValueChanged += new System.EventHandler(this.sliderAmbientIntensity_ValueChanged);
            // 
            // labelAmbientIntensity
            // 
            // 
            // 
            // 
            this.labelAmbientIntensity.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelAmbientIntensity, "labelAmbientIntensity");
            this.labelAmbientIntensity.Name = "labelAmbientIntensity";
            this.labelAmbientIntensity.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // comboBoxSettingsDefaultMultisamplingRenderer
            // 
            this.comboBoxSettingsDefaultMultisamplingRenderer.DisplayMember = "Text";
            this.comboBoxSettingsDefaultMultisamplingRenderer.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.comboBoxSettingsDefaultMultisamplingRenderer.ForeColor = System.Drawing.Color.Black;
            this.comboBoxSettingsDefaultMultisamplingRenderer.FormattingEnabled = true;
            resources.ApplyResources(this.comboBoxSettingsDefaultMultisamplingRenderer, "comboBoxSettingsDefaultMultisamplingRenderer");
            this.comboBoxSettingsDefaultMultisamplingRenderer.Name = "comboBoxSettingsDefaultMultisamplingRenderer";
            this.comboBoxSettingsDefaultMultisamplingRenderer.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // comboBoxSettingsDefaultMultisamplingPreview
            // 
            this.comboBoxSettingsDefaultMultisamplingPreview.DisplayMember = "Text";
            this.comboBoxSettingsDefaultMultisamplingPreview.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.comboBoxSettingsDefaultMultisamplingPreview.ForeColor = System.Drawing.Color.Black;
            this.comboBoxSettingsDefaultMultisamplingPreview.FormattingEnabled = true;
            resources.ApplyResources(this.comboBoxSettingsDefaultMultisamplingPreview, "comboBoxSettingsDefaultMultisamplingPreview");
            this.comboBoxSettingsDefaultMultisamplingPreview.Name = "comboBoxSettingsDefaultMultisamplingPreview";
            this.comboBoxSettingsDefaultMultisamplingPreview.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // comboBoxSettingsImageResolution
            // 
            this.comboBoxSettingsImageResolution.DisplayMember = "Text";
            this.comboBoxSettingsImageResolution.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.comboBoxSettingsImageResolution.ForeColor = System.Drawing.Color.Black;
            this.comboBoxSettingsImageResolution.FormattingEnabled = true;
            resources.ApplyResources(this.comboBoxSettingsImageResolution, "comboBoxSettingsImageResolution");
            this.comboBoxSettingsImageResolution.Name = "comboBoxSettingsImageResolution";
            this.comboBoxSettingsImageResolution.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // textBoxSettingsDefaultImageName
            // 
            this.textBoxSettingsDefaultImageName.BackColor = System.Drawing.Color.White;
            // 
            // 
            // 
            this.textBoxSettingsDefaultImageName.Border.Class = "TextBoxBorder";
            this.textBoxSettingsDefaultImageName.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.textBoxSettingsDefaultImageName.DisabledBackColor = System.Drawing.Color.White;
            this.textBoxSettingsDefaultImageName.ForeColor = System.Drawing.Color.Black;
            resources.ApplyResources(this.textBoxSettingsDefaultImageName, "textBoxSettingsDefaultImageName");
            this.textBoxSettingsDefaultImageName.Name = "textBoxSettingsDefaultImageName";
            this.textBoxSettingsDefaultImageName.PreventEnterBeep = true;
            // 
            // buttonSelectFolder
            // 
            this.buttonSelectFolder.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.buttonSelectFolder.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            resources.ApplyResources(this.buttonSelectFolder, "buttonSelectFolder");
            this.buttonSelectFolder.Name = "buttonSelectFolder";
            this.buttonSelectFolder.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.buttonSelectFolder.Click += new System.EventHandler(this.ButtonSelectFolderClick);
            // 
            // textBoxSettingsDefaultApplicationPath
            // 
            this.textBoxSettingsDefaultApplicationPath.BackColor = System.Drawing.Color.White;
            // 
            // 
            // 
            this.textBoxSettingsDefaultApplicationPath.Border.Class = "TextBoxBorder";
            this.textBoxSettingsDefaultApplicationPath.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.textBoxSettingsDefaultApplicationPath.DisabledBackColor = System.Drawing.Color.White;
            this.textBoxSettingsDefaultApplicationPath.ForeColor = System.Drawing.Color.Black;
            resources.ApplyResources(this.textBoxSettingsDefaultApplicationPath, "textBoxSettingsDefaultApplicationPath");
            this.textBoxSettingsDefaultApplicationPath.Name = "textBoxSettingsDefaultApplicationPath";
            this.textBoxSettingsDefaultApplicationPath.PreventEnterBeep = true;
            // 
            // labelMultiSamplingRenderer
            // 
            // 
            // 
            // 
            this.labelMultiSamplingRenderer.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelMultiSamplingRenderer, "labelMultiSamplingRenderer");
            this.labelMultiSamplingRenderer.Name = "labelMultiSamplingRenderer";
            this.labelMultiSamplingRenderer.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // labelMultiSamplingPreview
            // 
            // 
            // 
            // 
            this.labelMultiSamplingPreview.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelMultiSamplingPreview, "labelMultiSamplingPreview");
            this.labelMultiSamplingPreview.Name = "labelMultiSamplingPreview";
            this.labelMultiSamplingPreview.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // labelImageResolution
            // 
            // 
            // 
            // 
            this.labelImageResolution.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelImageResolution, "labelImageResolution");
            this.labelImageResolution.Name = "labelImageResolution";
            this.labelImageResolution.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // labelImageName
            // 
            // 
            // 
            // 
            this.labelImageName.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelImageName, "labelImageName");
            this.labelImageName.Name = "labelImageName";
            this.labelImageName.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // labelFolder
            // 
            // 
            // 
            // 
            this.labelFolder.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelFolder, "labelFolder");
            this.labelFolder.Name = "labelFolder";
            this.labelFolder.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // superTabItem2
            // 
            this.superTabItem2.AttachedControl = this.superTabControlPanel2;
            this.superTabItem2.GlobalItem = false;
            this.superTabItem2.Name = "superTabItem2";
            this.superTabItem2.PredefinedColor = DevComponents.DotNetBar.eTabItemColor.Default;
            this.superTabItem2.SelectedTabFont = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.superTabItem2.TabFont = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            resources.ApplyResources(this.superTabItem2, "superTabItem2");
            // 
            // superTabControlPanel1
            // 
            this.superTabControlPanel1.CanvasColor = System.Drawing.Color.Transparent;
            this.superTabControlPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro;
            this.superTabControlPanel1.Controls.Add(this.groupPanelSceneControl);
            this.superTabControlPanel1.Controls.Add(this.groupPanelCameraAndMouse);
            this.superTabControlPanel1.Controls.Add(this.groupPanelInformation);
            resources.ApplyResources(this.superTabControlPanel1, "superTabControlPanel1");
            this.superTabControlPanel1.Name = "superTabControlPanel1";
            this.superTabControlPanel1.TabItem = this.superTabItem1;
            // 
            // groupPanelSceneControl
            // 
            resources.ApplyResources(this.groupPanelSceneControl, "groupPanelSceneControl");
            this.groupPanelSceneControl.BackColor = System.Drawing.Color.Transparent;
            this.groupPanelSceneControl.CanvasColor = System.Drawing.Color.Transparent;
            this.groupPanelSceneControl.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.groupPanelSceneControl.Controls.Add(this.buttonChangeLineColorOpenGL);
            this.groupPanelSceneControl.Controls.Add(this.panelLineColorOpenGL);
            this.groupPanelSceneControl.Controls.Add(this.labelLineColorOpenGL);
            this.groupPanelSceneControl.Controls.Add(this.buttonChangeBackColorOpenGL);
            this.groupPanelSceneControl.Controls.Add(this.panelBackColorOpenGL);
            this.groupPanelSceneControl.Controls.Add(this.labelBackgroundColorOpenGL);
            this.groupPanelSceneControl.DisabledBackColor = System.Drawing.Color.Empty;
            this.groupPanelSceneControl.DrawTitleBox = false;
            this.groupPanelSceneControl.Name = "groupPanelSceneControl";
            this.groupPanelSceneControl.Style.BackColor = System.Drawing.Color.White;
            this.groupPanelSceneControl.Style.BackColor2 = System.Drawing.Color.White;
            this.groupPanelSceneControl.Style.BackColorGradientAngle = 90;
            this.groupPanelSceneControl.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
            this.groupPanelSceneControl.Style.CornerDiameter = 0;
            this.groupPanelSceneControl.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.groupPanelSceneControl.Style.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.groupPanelSceneControl.Style.PaddingTop = 5;
            this.groupPanelSceneControl.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText;
            this.groupPanelSceneControl.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near;
            this.groupPanelSceneControl.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.groupPanelSceneControl.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // buttonChangeLineColorOpenGL
            // 
            this.buttonChangeLineColorOpenGL.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.buttonChangeLineColorOpenGL.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            resources.ApplyResources(this.buttonChangeLineColorOpenGL, "buttonChangeLineColorOpenGL");
            this.buttonChangeLineColorOpenGL.Name = "buttonChangeLineColorOpenGL";
            this.buttonChangeLineColorOpenGL.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.buttonChangeLineColorOpenGL.Click += new System.EventHandler(this.buttonChangeLineColorOpenGL_Click);
            // 
            // panelLineColorOpenGL
            // 
            this.panelLineColorOpenGL.BackColor = System.Drawing.Color.Gray;
            this.panelLineColorOpenGL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            resources.ApplyResources(this.panelLineColorOpenGL, "panelLineColorOpenGL");
            this.panelLineColorOpenGL.Name = "panelLineColorOpenGL";
            this.panelLineColorOpenGL.Click += new System.EventHandler(this.panelLineColorOpenGL_Click);
            // 
            // labelLineColorOpenGL
            // 
            // 
            // 
            // 
            this.labelLineColorOpenGL.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelLineColorOpenGL, "labelLineColorOpenGL");
            this.labelLineColorOpenGL.Name = "labelLineColorOpenGL";
            this.labelLineColorOpenGL.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // buttonChangeBackColorOpenGL
            // 
            this.buttonChangeBackColorOpenGL.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.buttonChangeBackColorOpenGL.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            resources.ApplyResources(this.buttonChangeBackColorOpenGL, "buttonChangeBackColorOpenGL");
            this.buttonChangeBackColorOpenGL.Name = "buttonChangeBackColorOpenGL";
            this.buttonChangeBackColorOpenGL.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.buttonChangeBackColorOpenGL.Click += new System.EventHandler(this.buttonChangeBackColorOpenGL_Click);
            // 
            // panelBackColorOpenGL
            // 
            this.panelBackColorOpenGL.BackColor = System.Drawing.Color.Gray;
            this.panelBackColorOpenGL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            resources.ApplyResources(this.panelBackColorOpenGL, "panelBackColorOpenGL");
            this.panelBackColorOpenGL.Name = "panelBackColorOpenGL";
            this.panelBackColorOpenGL.Click += new System.EventHandler(this.panelBackColorOpenGL_Click);
            // 
            // labelBackgroundColorOpenGL
            // 
            // 
            // 
            // 
            this.labelBackgroundColorOpenGL.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelBackgroundColorOpenGL, "labelBackgroundColorOpenGL");
            this.labelBackgroundColorOpenGL.Name = "labelBackgroundColorOpenGL";
            this.labelBackgroundColorOpenGL.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // groupPanelCameraAndMouse
            // 
            resources.ApplyResources(this.groupPanelCameraAndMouse, "groupPanelCameraAndMouse");
            this.groupPanelCameraAndMouse.BackColor = System.Drawing.Color.Transparent;
            this.groupPanelCameraAndMouse.CanvasColor = System.Drawing.Color.Transparent;
            this.groupPanelCameraAndMouse.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.groupPanelCameraAndMouse.Controls.Add(this.labelMouseWheel2);
            this.groupPanelCameraAndMouse.Controls.Add(this.sliderMouseWheel);
            this.groupPanelCameraAndMouse.Controls.Add(this.labelRightMouseY);
            this.groupPanelCameraAndMouse.Controls.Add(this.sliderXYAxisPan);
            this.groupPanelCameraAndMouse.Controls.Add(this.labelRightMouseX);
            this.groupPanelCameraAndMouse.Controls.Add(this.sliderZAxisPan);
            this.groupPanelCameraAndMouse.Controls.Add(this.labelLeftMouseY);
            this.groupPanelCameraAndMouse.Controls.Add(this.sliderXYAxisRotation);
            this.groupPanelCameraAndMouse.Controls.Add(this.labelLeftMouseX);
            this.groupPanelCameraAndMouse.Controls.Add(this.sliderZAxisRotation);
            this.groupPanelCameraAndMouse.Controls.Add(this.labelMouseWheel);
            this.groupPanelCameraAndMouse.Controls.Add(this.labelXYAxisPan);
            this.groupPanelCameraAndMouse.Controls.Add(this.labelZAxisPan);
            this.groupPanelCameraAndMouse.Controls.Add(this.labelXYAxisRotation);
            this.groupPanelCameraAndMouse.Controls.Add(this.labelZAxisRotation);
            this.groupPanelCameraAndMouse.DisabledBackColor = System.Drawing.Color.Empty;
            this.groupPanelCameraAndMouse.DrawTitleBox = false;
            this.groupPanelCameraAndMouse.Name = "groupPanelCameraAndMouse";
            this.groupPanelCameraAndMouse.Style.BackColor = System.Drawing.Color.White;
            this.groupPanelCameraAndMouse.Style.BackColor2 = System.Drawing.Color.White;
            this.groupPanelCameraAndMouse.Style.BackColorGradientAngle = 90;
            this.groupPanelCameraAndMouse.Style.BorderBottomWidth = 1;
            this.groupPanelCameraAndMouse.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
            this.groupPanelCameraAndMouse.Style.BorderLeftWidth = 1;
            this.groupPanelCameraAndMouse.Style.BorderRightWidth = 1;
            this.groupPanelCameraAndMouse.Style.BorderTopWidth = 1;
            this.groupPanelCameraAndMouse.Style.CornerDiameter = 0;
            this.groupPanelCameraAndMouse.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.groupPanelCameraAndMouse.Style.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.groupPanelCameraAndMouse.Style.PaddingTop = 5;
            this.groupPanelCameraAndMouse.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText;
            this.groupPanelCameraAndMouse.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near;
            this.groupPanelCameraAndMouse.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.groupPanelCameraAndMouse.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelMouseWheel2
            // 
            // 
            // 
            // 
            this.labelMouseWheel2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelMouseWheel2, "labelMouseWheel2");
            this.labelMouseWheel2.ForeColor = System.Drawing.Color.DimGray;
            this.labelMouseWheel2.Name = "labelMouseWheel2";
            this.labelMouseWheel2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // sliderMouseWheel
            // 
            // 
            // 
            // 
            this.sliderMouseWheel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.sliderMouseWheel.LabelPosition = DevComponents.DotNetBar.eSliderLabelPosition.Right;
            this.sliderMouseWheel.LabelWidth = 28;
            resources.ApplyResources(this.sliderMouseWheel, "sliderMouseWheel");
            this.sliderMouseWheel.Maximum = 2000;
            this.sliderMouseWheel.Minimum = 20;
            this.sliderMouseWheel.Name = "sliderMouseWheel";
            this.sliderMouseWheel.Step = 10;
            this.sliderMouseWheel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.sliderMouseWheel.Value = 0;
            this.sliderMouseWheel.ValueChanged += new System.EventHandler(this.SliderMouseWheelValueChanged);
            // 
            // labelRightMouseY
            // 
            // 
            // 
            // 
            this.labelRightMouseY.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelRightMouseY, "labelRightMouseY");
            this.labelRightMouseY.ForeColor = System.Drawing.Color.DimGray;
            this.labelRightMouseY.Name = "labelRightMouseY";
            this.labelRightMouseY.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // sliderXYAxisPan
            // 
            // 
            // 
            // 
            this.sliderXYAxisPan.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.sliderXYAxisPan.LabelPosition = DevComponents.DotNetBar.eSliderLabelPosition.Right;
            this.sliderXYAxisPan.LabelWidth = 28;
            resources.ApplyResources(this.sliderXYAxisPan, "sliderXYAxisPan");
            this.sliderXYAxisPan.Maximum = 2000;
            this.sliderXYAxisPan.Minimum = 20;
            this.sliderXYAxisPan.Name = "sliderXYAxisPan";
            this.sliderXYAxisPan.Step = 10;
            this.sliderXYAxisPan.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.sliderXYAxisPan.Value = 0;
            this.sliderXYAxisPan.ValueChanged += new System.EventHandler(this.SliderXYAxisPanValueChanged);
            // 
            // labelRightMouseX
            // 
            // 
            // 
            // 
            this.labelRightMouseX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelRightMouseX, "labelRightMouseX");
            this.labelRightMouseX.ForeColor = System.Drawing.Color.DimGray;
            this.labelRightMouseX.Name = "labelRightMouseX";
            this.labelRightMouseX.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // sliderZAxisPan
            // 
            // 
            // 
            // 
            this.sliderZAxisPan.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.sliderZAxisPan.LabelPosition = DevComponents.DotNetBar.eSliderLabelPosition.Right;
            this.sliderZAxisPan.LabelWidth = 28;
            resources.ApplyResources(this.sliderZAxisPan, "sliderZAxisPan");
            this.sliderZAxisPan.Maximum = 2000;
            this.sliderZAxisPan.Minimum = 20;
            this.sliderZAxisPan.Name = "sliderZAxisPan";
            this.sliderZAxisPan.Step = 10;
            this.sliderZAxisPan.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.sliderZAxisPan.Value = 0;
            this.sliderZAxisPan.ValueChanged += new System.EventHandler(this.SliderZAxisPanValueChanged);
            // 
            // labelLeftMouseY
            // 
            // 
            // 
            // 
            this.labelLeftMouseY.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelLeftMouseY, "labelLeftMouseY");
            this.labelLeftMouseY.ForeColor = System.Drawing.Color.DimGray;
            this.labelLeftMouseY.Name = "labelLeftMouseY";
            this.labelLeftMouseY.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // sliderXYAxisRotation
            // 
            // 
            // 
            // 
            this.sliderXYAxisRotation.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.sliderXYAxisRotation.LabelPosition = DevComponents.DotNetBar.eSliderLabelPosition.Right;
            this.sliderXYAxisRotation.LabelWidth = 28;
            resources.ApplyResources(this.sliderXYAxisRotation, "sliderXYAxisRotation");
            this.sliderXYAxisRotation.Maximum = 2000;
            this.sliderXYAxisRotation.Minimum = 20;
            this.sliderXYAxisRotation.Name = "sliderXYAxisRotation";
            this.sliderXYAxisRotation.Step = 10;
            this.sliderXYAxisRotation.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.sliderXYAxisRotation.Value = 0;
            this.sliderXYAxisRotation.ValueChanged += new System.EventHandler(this.SliderXYAxisRotationValueChanged);
            // 
            // labelLeftMouseX
            // 
            // 
            // 
            // 
            this.labelLeftMouseX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelLeftMouseX, "labelLeftMouseX");
            this.labelLeftMouseX.ForeColor = System.Drawing.Color.DimGray;
            this.labelLeftMouseX.Name = "labelLeftMouseX";
            this.labelLeftMouseX.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // sliderZAxisRotation
            // 
            // 
            // 
            // 
            this.sliderZAxisRotation.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.sliderZAxisRotation.LabelPosition = DevComponents.DotNetBar.eSliderLabelPosition.Right;
            this.sliderZAxisRotation.LabelWidth = 28;
            resources.ApplyResources(this.sliderZAxisRotation, "sliderZAxisRotation");
            this.sliderZAxisRotation.Maximum = 2000;
            this.sliderZAxisRotation.Minimum = 20;
            this.sliderZAxisRotation.Name = "sliderZAxisRotation";
            this.sliderZAxisRotation.Step = 10;
            this.sliderZAxisRotation.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.sliderZAxisRotation.Value = 0;
            this.sliderZAxisRotation.ValueChanged += new System.EventHandler(this.SliderZAxisRotationValueChanged);
            // 
            // labelMouseWheel
            // 
            // 
            // 
            // 
            this.labelMouseWheel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelMouseWheel, "labelMouseWheel");
            this.labelMouseWheel.Name = "labelMouseWheel";
            this.labelMouseWheel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // labelXYAxisPan
            // 
            // 
            // 
            // 
            this.labelXYAxisPan.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelXYAxisPan, "labelXYAxisPan");
            this.labelXYAxisPan.Name = "labelXYAxisPan";
            this.labelXYAxisPan.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // labelZAxisPan
            // 
            // 
            // 
            // 
            this.labelZAxisPan.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelZAxisPan, "labelZAxisPan");
            this.labelZAxisPan.Name = "labelZAxisPan";
            this.labelZAxisPan.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // labelXYAxisRotation
            // 
            // 
            // 
            // 
            this.labelXYAxisRotation.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelXYAxisRotation, "labelXYAxisRotation");
            this.labelXYAxisRotation.Name = "labelXYAxisRotation";
            this.labelXYAxisRotation.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // labelZAxisRotation
            // 
            // 
            // 
            // 
            this.labelZAxisRotation.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelZAxisRotation, "labelZAxisRotation");
            this.labelZAxisRotation.Name = "labelZAxisRotation";
            this.labelZAxisRotation.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // groupPanelInformation
            // 
            resources.ApplyResources(this.groupPanelInformation, "groupPanelInformation");
            this.groupPanelInformation.BackColor = System.Drawing.Color.Transparent;
            this.groupPanelInformation.CanvasColor = System.Drawing.Color.Transparent;
            this.groupPanelInformation.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.groupPanelInformation.Controls.Add(this.buttonChangeMode);
            this.groupPanelInformation.Controls.Add(this.comboBoxAppLanguage);
            this.groupPanelInformation.Controls.Add(this.labelAppLanguage);
            this.groupPanelInformation.Controls.Add(this.labelSettingsOS);
            this.groupPanelInformation.Controls.Add(this.labelOS);
            this.groupPanelInformation.Controls.Add(this.labelSettingsCPU);
            this.groupPanelInformation.Controls.Add(this.labelSettingsGPU);
            this.groupPanelInformation.Controls.Add(this.labelSettingsSoftwareVersion);
            this.groupPanelInformation.Controls.Add(this.labelSettingsMode);
            this.groupPanelInformation.Controls.Add(this.labelCPU);
            this.groupPanelInformation.Controls.Add(this.labelGPU);
            this.groupPanelInformation.Controls.Add(this.labelVersion);
            this.groupPanelInformation.Controls.Add(this.labelMode);
            this.groupPanelInformation.DisabledBackColor = System.Drawing.Color.Empty;
            this.groupPanelInformation.DrawTitleBox = false;
            this.groupPanelInformation.Name = "groupPanelInformation";
            this.groupPanelInformation.Style.BackColor = System.Drawing.Color.White;
            this.groupPanelInformation.Style.BackColor2 = System.Drawing.Color.White;
            this.groupPanelInformation.Style.BackColorGradientAngle = 90;
            this.groupPanelInformation.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
            this.groupPanelInformation.Style.CornerDiameter = 0;
            this.groupPanelInformation.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.groupPanelInformation.Style.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.groupPanelInformation.Style.PaddingTop = 5;
            this.groupPanelInformation.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText;
            this.groupPanelInformation.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near;
            this.groupPanelInformation.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.groupPanelInformation.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // buttonChangeMode
            // 
            this.buttonChangeMode.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.buttonChangeMode.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            resources.ApplyResources(this.buttonChangeMode, "buttonChangeMode");
            this.buttonChangeMode.Name = "buttonChangeMode";
            this.buttonChangeMode.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.buttonChangeMode.Click += new System.EventHandler(this.buttonChangeMode_Click);
            // 
            // comboBoxAppLanguage
            // 
            this.comboBoxAppLanguage.DisplayMember = "Text";
            this.comboBoxAppLanguage.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.comboBoxAppLanguage.ForeColor = System.Drawing.Color.Black;
            resources.ApplyResources(this.comboBoxAppLanguage, "comboBoxAppLanguage");
            this.comboBoxAppLanguage.Items.AddRange(new object[] {
            this.comboItemLanguageDe_DE,
            this.comboItemLanguageEn_US,
            this.comboItemLanguageEs_ES,
            this.comboItemLanguageFr_FR});
            this.comboBoxAppLanguage.Name = "comboBoxAppLanguage";
            this.comboBoxAppLanguage.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // comboItemLanguageDe_DE
            // 
            resources.ApplyResources(this.comboItemLanguageDe_DE, "comboItemLanguageDe_DE");
            // 
            // comboItemLanguageEn_US
            // 
            resources.ApplyResources(this.comboItemLanguageEn_US, "comboItemLanguageEn_US");
            // 
            // comboItemLanguageEs_ES
            // 
            resources.ApplyResources(this.comboItemLanguageEs_ES, "comboItemLanguageEs_ES");
            // 
            // comboItemLanguageFr_FR
            // 
            resources.ApplyResources(this.comboItemLanguageFr_FR, "comboItemLanguageFr_FR");
            // 
            // labelAppLanguage
            // 
            // 
            // 
            // 
            this.labelAppLanguage.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelAppLanguage, "labelAppLanguage");
            this.labelAppLanguage.Name = "labelAppLanguage";
            // 
            // labelSettingsOS
            // 
            // 
            // 
            // 
            this.labelSettingsOS.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelSettingsOS, "labelSettingsOS");
            this.labelSettingsOS.Name = "labelSettingsOS";
            this.labelSettingsOS.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // labelOS
            // 
            // 
            // 
            // 
            this.labelOS.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelOS, "labelOS");
            this.labelOS.Name = "labelOS";
            this.labelOS.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // labelSettingsCPU
            // 
            // 
            // 
            // 
            this.labelSettingsCPU.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelSettingsCPU, "labelSettingsCPU");
            this.labelSettingsCPU.Name = "labelSettingsCPU";
            this.labelSettingsCPU.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // labelSettingsGPU
            // 
            // 
            // 
            // 
            this.labelSettingsGPU.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelSettingsGPU, "labelSettingsGPU");
            this.labelSettingsGPU.Name = "labelSettingsGPU";
            this.labelSettingsGPU.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // labelSettingsSoftwareVersion
            // 
            // 
            // 
            // 
            this.labelSettingsSoftwareVersion.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelSettingsSoftwareVersion, "labelSettingsSoftwareVersion");
            this.labelSettingsSoftwareVersion.Name = "labelSettingsSoftwareVersion";
            this.labelSettingsSoftwareVersion.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // labelSettingsMode
            // 
            // 
            // 
            // 
            this.labelSettingsMode.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelSettingsMode, "labelSettingsMode");
            this.labelSettingsMode.Name = "labelSettingsMode";
            this.labelSettingsMode.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // labelCPU
            // 
            // 
            // 
            // 
            this.labelCPU.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelCPU, "labelCPU");
            this.labelCPU.Name = "labelCPU";
            this.labelCPU.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // labelGPU
            // 
            // 
            // 
            // 
            this.labelGPU.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelGPU, "labelGPU");
            this.labelGPU.Name = "labelGPU";
            this.labelGPU.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // labelVersion
            // 
            // 
            // 
            // 
            this.labelVersion.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelVersion, "labelVersion");
            this.labelVersion.Name = "labelVersion";
            this.labelVersion.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // labelMode
            // 
            // 
            // 
            // 
            this.labelMode.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelMode, "labelMode");
            this.labelMode.Name = "labelMode";
            this.labelMode.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // superTabItem1
            // 
            this.superTabItem1.AttachedControl = this.superTabControlPanel1;
            this.superTabItem1.GlobalItem = false;
            this.superTabItem1.Name = "superTabItem1";
            this.superTabItem1.PredefinedColor = DevComponents.DotNetBar.eTabItemColor.Default;
            this.superTabItem1.SelectedTabFont = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            superTabLinearGradientColorTable1.Colors = new System.Drawing.Color[] {
        System.Drawing.Color.Silver};
            superTabItemStateColorTable1.Background = superTabLinearGradientColorTable1;
            superTabColorStates1.Disabled = superTabItemStateColorTable1;
            superTabItemStateColorTable2.Text = System.Drawing.Color.Black;
            superTabColorStates1.Normal = superTabItemStateColorTable2;
            superTabItemColorTable1.Default = superTabColorStates1;
            this.superTabItem1.TabColor = superTabItemColorTable1;
            this.superTabItem1.TabFont = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            resources.ApplyResources(this.superTabItem1, "superTabItem1");
            // 
            // 
            // 
            this.superTabItem1.TextAlignment = DevComponents.DotNetBar.eItemAlignment.Near;
            // 
            // buttonCancel
            // 
            this.buttonCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            resources.ApplyResources(this.buttonCancel, "buttonCancel");
            this.buttonCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            this.buttonCancel.Name = "buttonCancel";
            this.buttonCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.buttonCancel.Click += new System.EventHandler(this.ButtonCancelClick);
            // 
            // buttonReset
            // 
            this.buttonReset.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.buttonReset.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            resources.ApplyResources(this.buttonReset, "buttonReset");
            this.buttonReset.Name = "buttonReset";
            this.buttonReset.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.buttonReset.Click += new System.EventHandler(this.ButtonResetClick);
            // 
            // buttonSave
            // 
            this.buttonSave.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            resources.ApplyResources(this.buttonSave, "buttonSave");
            this.buttonSave.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            this.buttonSave.Name = "buttonSave";
            this.buttonSave.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.buttonSave.Click += new System.EventHandler(this.ButtonSaveClick);
            // 
            // AppSettingsForm
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            resources.ApplyResources(this, "$this");
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.buttonCancel);
            this.Controls.Add(this.buttonReset);
            this.Controls.Add(this.buttonSave);
            this.Controls.Add(this.superTabControl);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "AppSettingsForm";
            ((System.ComponentModel.ISupportInitialize)(this.superTabControl)).EndInit();
            this.superTabControl.ResumeLayout(false);
            this.superTabControlPanel2.ResumeLayout(false);
            this.groupPanelVR.ResumeLayout(false);
            this.groupPanelRayTracingDefaults.ResumeLayout(false);
            this.superTabControlPanel1.ResumeLayout(false);
            this.groupPanelSceneControl.ResumeLayout(false);
            this.groupPanelCameraAndMouse.ResumeLayout(false);
            this.groupPanelInformation.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        private DevComponents.DotNetBar.ButtonX buttonCancel;
        private DevComponents.DotNetBar.ButtonX buttonReset;
        private DevComponents.DotNetBar.ButtonX buttonSave;
        private DevComponents.DotNetBar.Controls.GroupPanel groupPanelCameraAndMouse;
        private DevComponents.DotNetBar.LabelX labelLeftMouseX;
        private DevComponents.DotNetBar.LabelX labelLeftMouseY;
        private DevComponents.DotNetBar.LabelX labelMouseWheel;
        private DevComponents.DotNetBar.LabelX labelMouseWheel2;
        private DevComponents.DotNetBar.LabelX labelRightMouseX;
        private DevComponents.DotNetBar.LabelX labelRightMouseY;
        private DevComponents.DotNetBar.LabelX labelXYAxisPan;
        private DevComponents.DotNetBar.LabelX labelXYAxisRotation;
        private DevComponents.DotNetBar.LabelX labelZAxisPan;
        private DevComponents.DotNetBar.LabelX labelZAxisRotation;
        private DevComponents.DotNetBar.Controls.GroupPanel groupPanelSceneControl;
        private DevComponents.DotNetBar.LabelX labelBackgroundColorOpenGL;
        private System.Windows.Forms.Panel panelBackColorOpenGL;
        private DevComponents.DotNetBar.ButtonX buttonChangeBackColorOpenGL;
        private DevComponents.DotNetBar.Controls.Slider sliderMouseWheel;
        private DevComponents.DotNetBar.Controls.Slider sliderXYAxisPan;
        private DevComponents.DotNetBar.Controls.Slider sliderZAxisPan;
        private DevComponents.DotNetBar.Controls.Slider sliderXYAxisRotation;
        private DevComponents.DotNetBar.Controls.Slider sliderZAxisRotation;
        private DevComponents.DotNetBar.SuperTabControl superTabControl;
        private DevComponents.DotNetBar.SuperTabControlPanel superTabControlPanel2;
        private DevComponents.DotNetBar.SuperTabControlPanel superTabControlPanel1;
        private DevComponents.DotNetBar.SuperTabItem superTabItem1;
        private DevComponents.DotNetBar.SuperTabItem superTabItem2;
        private DevComponents.DotNetBar.Controls.GroupPanel groupPanelInformation;
        private DevComponents.DotNetBar.LabelX labelVersion;
        private DevComponents.DotNetBar.LabelX labelSettingsCPU;
        private DevComponents.DotNetBar.LabelX labelSettingsGPU;
        private DevComponents.DotNetBar.LabelX labelSettingsSoftwareVersion;
        private DevComponents.DotNetBar.LabelX labelSettingsMode;
        private DevComponents.DotNetBar.LabelX labelMode;
        private DevComponents.DotNetBar.LabelX labelCPU;
        private DevComponents.DotNetBar.LabelX labelGPU;
        private DevComponents.DotNetBar.ButtonX buttonChangeMode;
        private DevComponents.DotNetBar.Controls.ComboBoxEx comboBoxAppLanguage;
        private ComboItem comboItemLanguageDe_DE;
        private ComboItem comboItemLanguageEn_US;
        private DevComponents.DotNetBar.LabelX labelAppLanguage;
        private DevComponents.DotNetBar.LabelX labelSettingsOS;
        private DevComponents.DotNetBar.LabelX labelOS;
        private ComboItem comboItemLanguageEs_ES;
        private ComboItem comboItemLanguageFr_FR;
        private System.Windows.Forms.ColorDialog colorDialog;
        private DevComponents.DotNetBar.Controls.GroupPanel groupPanelRayTracingDefaults;
        private DevComponents.DotNetBar.LabelX labelMultiSamplingRenderer;
        private DevComponents.DotNetBar.LabelX labelMultiSamplingPreview;
        private DevComponents.DotNetBar.LabelX labelImageResolution;
        private DevComponents.DotNetBar.LabelX labelImageName;
        private DevComponents.DotNetBar.LabelX labelFolder;
        private DevComponents.DotNetBar.Controls.TextBoxX textBoxSettingsDefaultApplicationPath;
        private DevComponents.DotNetBar.ButtonX buttonSelectFolder;
        private DevComponents.DotNetBar.Controls.TextBoxX textBoxSettingsDefaultImageName;
        private DevComponents.DotNetBar.Controls.ComboBoxEx comboBoxSettingsImageResolution;
        private DevComponents.DotNetBar.Controls.ComboBoxEx comboBoxSettingsDefaultMultisamplingPreview;
        private DevComponents.DotNetBar.Controls.ComboBoxEx comboBoxSettingsDefaultMultisamplingRenderer;
        private DevComponents.DotNetBar.LabelX labelAmbientIntensity;
        private DevComponents.DotNetBar.Controls.Slider sliderAmbientIntensity;
        private DevComponents.DotNetBar.LabelX labelBackColorRayTracing;
        private System.Windows.Forms.Panel panelBackColorRayTracing;
        private DevComponents.DotNetBar.ButtonX buttonChangeBackColorRayTracing;
        private DevComponents.DotNetBar.Controls.GroupPanel groupPanelVR;
        private DevComponents.DotNetBar.LabelX labelVRDistorsion;
        private DevComponents.DotNetBar.Controls.TextBoxX textBoxVRDistorsion;
        private DevComponents.DotNetBar.LabelX labelMM;
        private DevComponents.DotNetBar.Controls.TextBoxX textBoxVRCameraDistance;
        private DevComponents.DotNetBar.LabelX labelVRCameraDistance;
        private DevComponents.DotNetBar.ButtonX buttonChangeLineColorOpenGL;
        private System.Windows.Forms.Panel panelLineColorOpenGL;
        private DevComponents.DotNetBar.LabelX labelLineColorOpenGL;
        private System.Windows.Forms.ColorDialog colorDialogLine;
        private DevComponents.DotNetBar.Controls.TextBoxX textBoxFontSize;
        private DevComponents.DotNetBar.LabelX labelFontSize;
        private DevComponents.DotNetBar.ButtonX buttonChangeFontColor;
        private System.Windows.Forms.Panel panelFontColor;
        private DevComponents.DotNetBar.LabelX labelFontColor;
    }
}
