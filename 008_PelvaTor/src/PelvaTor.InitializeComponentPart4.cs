/*
 * Lays out the camera and texture ribbon panels and part of the interior panel, and attaches their
 * event handlers. The X, Y and Z camera text boxes all share one KeyUp handler, and the front-view
 * button reuses the reset-to-default click handler.
 */
using System;
using System.Windows.Forms;
using System.Drawing.Printing;
using System.Drawing;
using SharpGL.SceneGraph;
using SharpGL.SceneGraph.Effects;
using SharpGL.SceneGraph.Lighting;
using SharpGL.SceneGraph.Quadrics;
using SharpGL.SceneGraph.Shaders;
using SharpGL.SceneGraph.Primitives;
using SharpGL.Enumerations;
using SharpGL.Version;
using SharpGL;
using SceneControlExtension;
using DevComponents.DotNetBar;
using System.Collections.Generic;
using DevComponents.DotNetBar.Controls;
using System.ComponentModel;
using Newtonsoft.Json;
using NLog;
using Newtonsoft.Json.Linq;
using SharpGL.SceneGraph.Core;
using System.Dynamic;
using System.Xml.Serialization;
using System.Runtime.Serialization.Formatters.Binary;
using SharpGL.Serialization;
using NumericUpDown = DevComponents.Editors.IntegerInput;
using ListBox = DevComponents.DotNetBar.Controls.ListBoxAdv;

namespace PelvaTor
{
    public partial class PelvaTor : Form
    {
        /// <summary>
        /// Every item it touches must already be constructed, or the first property set throws.
        /// Localized text and layout come from PelvaTor's resources through ApplyResources.
        /// </summary>
        private void InitializeComponentPart4()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(PelvaTor));
            ribbonBarCameraPosition.ContainerControlProcessDialogKey = true;
            resources.ApplyResources(ribbonBarCameraPosition, "ribbonBarCameraPosition");
            ribbonBarCameraPosition.DragDropSupport = true;
            ribbonBarCameraPosition.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.spacer11,
            this.itemContainerCameraPosition1,
            this.spacer12});
            this.ribbonBarCameraPosition.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
            this.ribbonBarCameraPosition.Name = "ribbonBarCameraPosition";
            this.ribbonBarCameraPosition.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonBarCameraPosition.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarCameraPosition.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // spacer11
            // 
            this.spacer11.Name = "spacer11";
            resources.ApplyResources(this.spacer11, "spacer11");
            this.spacer11.Width = 5;

            // 
            // itemContainerCameraPosition1
            // 
            this.itemContainerCameraPosition1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerCameraPosition1.ItemSpacing = 5;
            this.itemContainerCameraPosition1.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainerCameraPosition1.Name = "itemContainerCameraPosition1";
            this.itemContainerCameraPosition1.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainerCameraPosition1_1,
            this.itemContainerCameraPosition1_2,
            this.itemContainerCameraPosition1_3});
            this.itemContainerCameraPosition1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerCameraPosition1.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
            // 
            // itemContainerCameraPosition1_1
            // 
            this.itemContainerCameraPosition1_1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerCameraPosition1_1.Name = "itemContainerCameraPosition1_1";
            this.itemContainerCameraPosition1_1.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
               this.labelItemCameraPositionX,
                this.textBoxCameraPositionX,
                this.labelItemCameraPositionScaler1});
            this.itemContainerCameraPosition1_1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;

            // 
            // labelItemCameraPositionX
            // 
            this.labelItemCameraPositionX.Name = "labelItemCameraPositionX";
            this.labelItemCameraPositionX.PaddingTop = 5;
            resources.ApplyResources(this.labelItemCameraPositionX, "labelItemCameraPositionX");
            // 
            // textBoxCameraPositionX
            // 
            this.textBoxCameraPositionX.FocusHighlightEnabled = true;
            this.textBoxCameraPositionX.Name = "textBoxCameraPositionX";
            resources.ApplyResources(this.textBoxCameraPositionX, "textBoxCameraPositionX");
            this.textBoxCameraPositionX.WatermarkColor = System.Drawing.SystemColors.GrayText;
            this.textBoxCameraPositionX.KeyUp += new System.Windows.Forms.KeyEventHandler(this.ChangeCurrentCameraValues);
            // 
            // labelItemCameraPositionScaler1
            // 
            this.labelItemCameraPositionScaler1.Name = "labelItemCameraPositionScaler1";
            this.labelItemCameraPositionScaler1.PaddingTop = 5;
            resources.ApplyResources(this.labelItemCameraPositionScaler1, "labelItemCameraPositionScaler1");

            // 
            // itemContainerCameraPosition1_2
            // 
            this.itemContainerCameraPosition1_2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerCameraPosition1_2.Name = "itemContainerCameraPosition1_2";
            this.itemContainerCameraPosition1_2.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelItemCameraPositionY,
            this.textBoxCameraPositionY,
            this.labelItemCameraPositionScaler2});
            this.itemContainerCameraPosition1_2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelItemCameraPositionY
            // 
            this.labelItemCameraPositionY.Name = "labelItemCameraPositionY";
            this.labelItemCameraPositionY.PaddingLeft = 1;
            resources.ApplyResources(this.labelItemCameraPositionY, "labelItemCameraPositionY");
            // 
            // textBoxCameraPositionY
            // 
            this.textBoxCameraPositionY.FocusHighlightEnabled = true;
            this.textBoxCameraPositionY.Name = "textBoxCameraPositionY";
            resources.ApplyResources(this.textBoxCameraPositionY, "textBoxCameraPositionY");
            this.textBoxCameraPositionY.WatermarkColor = System.Drawing.SystemColors.GrayText;
            this.textBoxCameraPositionY.KeyUp += new System.Windows.Forms.KeyEventHandler(this.ChangeCurrentCameraValues);
            // 
            // labelItemCameraPositionScaler2
            // 
            this.labelItemCameraPositionScaler2.Name = "labelItemCameraPositionScaler2";
            resources.ApplyResources(this.labelItemCameraPositionScaler2, "labelItemCameraPositionScaler2");

            // 
            // itemContainerCameraPosition1_3
            // 
            this.itemContainerCameraPosition1_3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerCameraPosition1_3.Name = "itemContainerCameraPosition1_3";
            this.itemContainerCameraPosition1_3.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelItemCameraPositionZ,
            this.textBoxCameraPositionZ,
            this.labelItemCameraPositionScaler3});
            this.itemContainerCameraPosition1_3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelItemCameraPositionZ
            // 
            this.labelItemCameraPositionZ.Name = "labelItemCameraPositionZ";
            this.labelItemCameraPositionZ.PaddingLeft = 1;
            resources.ApplyResources(this.labelItemCameraPositionZ, "labelItemCameraPositionZ");
            // 
            // textBoxCameraPositionZ
            // 
            this.textBoxCameraPositionZ.FocusHighlightEnabled = true;
            this.textBoxCameraPositionZ.Name = "textBoxCameraPositionZ";
            resources.ApplyResources(this.textBoxCameraPositionZ, "textBoxCameraPositionZ");
            this.textBoxCameraPositionZ.WatermarkColor = System.Drawing.SystemColors.GrayText;
            this.textBoxCameraPositionZ.KeyUp += new System.Windows.Forms.KeyEventHandler(this.ChangeCurrentCameraValues);
            // 
            // labelItemCameraPositionScaler3
            // 
            this.labelItemCameraPositionScaler3.Name = "labelItemCameraPositionScaler3";
            resources.ApplyResources(this.labelItemCameraPositionScaler3, "labelItemCameraPositionScaler3");

            // 
            // spacer12
            // 
            this.spacer12.Name = "spacer12";
            resources.ApplyResources(this.spacer12, "spacer12");
            this.spacer12.Width = 5;

            #region Camera 2

            this.ribbonBarSwitchCamera.AutoOverflowEnabled = true;
            this.ribbonBarSwitchCamera.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarSwitchCamera.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarSwitchCamera.ContainerControlProcessDialogKey = true;
            resources.ApplyResources(this.ribbonBarSwitchCamera, "ribbonBarSwitchCamera");
            this.ribbonBarSwitchCamera.DragDropSupport = true;
            this.ribbonBarSwitchCamera.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.spacer8,
            this.itemContainerCameraNumber2,
            this.labelItem21,
            this.itemContainerCameraNumber,
            this.spacer9,
            this.spacer10});
            this.ribbonBarSwitchCamera.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
            this.ribbonBarSwitchCamera.Name = "ribbonBarSwitchCamera";
            this.ribbonBarSwitchCamera.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonBarSwitchCamera.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarSwitchCamera.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // spacer8
            // 
            this.spacer8.Name = "spacer8";
            resources.ApplyResources(this.spacer8, "spacer8");
            this.spacer8.Width = 5;
            // 
            // itemContainerCameraNumber2
            // 
            this.itemContainerCameraNumber2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerCameraNumber2.ItemSpacing = 3;
            this.itemContainerCameraNumber2.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainerCameraNumber2.Name = "itemContainerCameraNumber2";
            this.itemContainerCameraNumber2.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelItemCameraNumber,
            this.comboBoxCameras});
            this.itemContainerCameraNumber2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelItemCameraNumber
            // 
            this.labelItemCameraNumber.Name = "labelItemCameraNumber";
            this.labelItemCameraNumber.PaddingLeft = 5;
            this.labelItemCameraNumber.PaddingTop = 5;
            resources.ApplyResources(this.labelItemCameraNumber, "labelItemCameraNumber");
            // 
            // comboBoxCameras
            // 
            this.comboBoxCameras.CanCustomize = false;
            this.comboBoxCameras.ComboWidth = 50;
            this.comboBoxCameras.DropDownHeight = 106;
            this.comboBoxCameras.DropDownWidth = 50;
            this.comboBoxCameras.ItemHeight = 29;
            this.comboBoxCameras.LabelForeColor = System.Drawing.Color.Silver;
            this.comboBoxCameras.Name = "comboBoxCameras";
            resources.ApplyResources(this.comboBoxCameras, "comboBoxCameras");
            this.comboBoxCameras.SelectedIndexChanged += new System.EventHandler(this.comboBoxCameras_SelectedIndexChanged);
            // 
            // labelItem21
            // 
            this.labelItem21.Name = "labelItem21";
            resources.ApplyResources(this.labelItem21, "labelItem21");
            this.labelItem21.Width = 5;
            this.itemContainerCameraNumber.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerCameraNumber.Name = "itemContainerCameraNumber";
            this.itemContainerCameraNumber.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.buttonAddCamera});
            resources.ApplyResources(this.itemContainerCameraNumber, "itemContainerCameraNumber");
            this.itemContainerCameraNumber.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.buttonAddCamera.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.buttonAddCamera.Image = global::PelvaTor.Properties.Resources.camera;
            this.buttonAddCamera.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
            this.buttonAddCamera.Name = "buttonAddCamera";
            resources.ApplyResources(this.buttonAddCamera, "buttonAddCamera");
            this.buttonAddCamera.SubItemsExpandWidth = 14;
            this.buttonAddCamera.Click += new System.EventHandler(this.buttonAddCamera_Click);
            // 
            // spacer9
            // 
            this.spacer9.Name = "spacer9";
            resources.ApplyResources(this.spacer9, "spacer9");
            this.spacer9.Width = 5;
            // 
            // spacer10
            // 
            this.spacer10.Name = "spacer10";
            resources.ApplyResources(this.spacer10, "spacer10");
            this.spacer10.Width = 5;

            #endregion

            #region Camera 1
            this.ribbonBarCameraModes.AutoOverflowEnabled = true;
            this.ribbonBarCameraModes.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarCameraModes.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarCameraModes.ContainerControlProcessDialogKey = true;
            resources.ApplyResources(this.ribbonBarCameraModes, "ribbonBarCameraModes");
            this.ribbonBarCameraModes.DragDropSupport = true;
            this.ribbonBarCameraModes.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainerCameraNumber3,
            this.itemContainerCameraMode});
            this.ribbonBarCameraModes.ItemSpacing = 10;
            this.ribbonBarCameraModes.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
            this.ribbonBarCameraModes.Name = "ribbonBarCameraModes";
            this.ribbonBarCameraModes.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonBarCameraModes.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarCameraModes.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerCameraNumber3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerCameraNumber3.Name = "itemContainerCameraNumber3";
            this.itemContainerCameraNumber3.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.buttonCameraResetToDefault});
            this.itemContainerCameraNumber3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerCameraNumber3.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
            this.buttonCameraResetToDefault.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.buttonCameraResetToDefault.Image = global::PelvaTor.Properties.Resources.focus;
            this.buttonCameraResetToDefault.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
            this.buttonCameraResetToDefault.Name = "buttonCameraResetToDefault";
            this.buttonCameraResetToDefault.SubItemsExpandWidth = 14;
            resources.ApplyResources(this.buttonCameraResetToDefault, "buttonCameraResetToDefault");
            this.buttonCameraResetToDefault.Click += new System.EventHandler(this.buttonCameraResetToDefault_Click);
            this.itemContainerCameraMode.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerCameraMode.Name = "itemContainerCameraMode";
            this.itemContainerCameraMode.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.buttonItemCameraModeFrontView,
            this.buttonItemCameraModeTopView,
            this.buttonItemCameraModeSideView});
            this.itemContainerCameraMode.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerCameraMode.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
            this.buttonItemCameraModeFrontView.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.buttonItemCameraModeFrontView.FixedSize = new System.Drawing.Size(65, 0);
            this.buttonItemCameraModeFrontView.Image = global::PelvaTor.Properties.Resources.frontview;
            this.buttonItemCameraModeFrontView.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
            this.buttonItemCameraModeFrontView.Name = "buttonItemCameraModeFrontView";
            resources.ApplyResources(this.buttonItemCameraModeFrontView, "buttonItemCameraModeFrontView");
            this.buttonItemCameraModeFrontView.SubItemsExpandWidth = 14;
            this.buttonItemCameraModeFrontView.Click += new System.EventHandler(this.buttonCameraResetToDefault_Click);
            this.buttonItemCameraModeTopView.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.buttonItemCameraModeTopView.FixedSize = new System.Drawing.Size(65, 0);
            this.buttonItemCameraModeTopView.Image = global::PelvaTor.Properties.Resources.topview;
            this.buttonItemCameraModeTopView.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
            this.buttonItemCameraModeTopView.Name = "buttonItemCameraModeTopView";
            resources.ApplyResources(this.buttonItemCameraModeTopView, "buttonItemCameraModeTopView");
            this.buttonItemCameraModeTopView.SubItemsExpandWidth = 14;
            this.buttonItemCameraModeTopView.Click += new System.EventHandler(this.buttonCameraSetTopView_Click);
            this.buttonItemCameraModeSideView.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.buttonItemCameraModeSideView.FixedSize = new System.Drawing.Size(65, 0);
            this.buttonItemCameraModeSideView.Image = global::PelvaTor.Properties.Resources.sideview;
            this.buttonItemCameraModeSideView.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
            this.buttonItemCameraModeSideView.Name = "buttonItemCameraModeSideView";
            resources.ApplyResources(this.buttonItemCameraModeSideView, "buttonItemCameraModeSideView");
            this.buttonItemCameraModeSideView.SubItemsExpandWidth = 14;
            this.buttonItemCameraModeSideView.Click += new System.EventHandler(this.buttonCameraSetSideView_Click);
            #endregion

            //
            // ribbonPanelTexture
            //
            this.ribbonPanelTexture.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonPanelTexture.Controls.Add(this.ribbonBarTextureBackground);
            this.ribbonPanelTexture.Controls.Add(this.ribbonBarTextureModify);
            this.ribbonPanelTexture.Controls.Add(this.ribbonBarTextureGallery);
            resources.ApplyResources(this.ribbonPanelTexture, "ribbonPanelTexture");
            this.ribbonPanelTexture.Name = "ribbonPanelTexture";
            this.ribbonPanelTexture.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonPanelTexture.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonPanelTexture.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // ribbonBarTextureBackground
            // 
            this.ribbonBarTextureBackground.AutoOverflowEnabled = true;
            this.ribbonBarTextureBackground.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarTextureBackground.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarTextureBackground.ContainerControlProcessDialogKey = true;
            resources.ApplyResources(this.ribbonBarTextureBackground, "ribbonBarTextureBackground");
            this.ribbonBarTextureBackground.DragDropSupport = true;
            this.ribbonBarTextureBackground.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainerTextureBackground});
            this.ribbonBarTextureBackground.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
            this.ribbonBarTextureBackground.Name = "ribbonBarTextureBackground";
            this.ribbonBarTextureBackground.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonBarTextureBackground.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarTextureBackground.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // itemContainerTextureBackground
            // 
            this.itemContainerTextureBackground.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerTextureBackground.ItemSpacing = 6;
            this.itemContainerTextureBackground.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainerTextureBackground.Name = "itemContainerTextureBackground";
            this.itemContainerTextureBackground.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[]
            {
                this.labelItemSliderRemoveBackground,
                this.sliderItemTextureBackgroundRemoveAccuracy
            });
            this.itemContainerTextureBackground.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelItemSliderRemoveBackground
            // 
            this.labelItemSliderRemoveBackground.Name = "labelItemSliderRemoveBackground";
            this.labelItemSliderRemoveBackground.PaddingLeft = 3;
            this.labelItemSliderRemoveBackground.PaddingTop = 5;
            resources.ApplyResources(this.labelItemSliderRemoveBackground, "labelItemSliderRemoveBackground");
            // 
            // sliderItemTextureBackgroundRemoveAccuracy
            // 
            this.sliderItemTextureBackgroundRemoveAccuracy.LabelPosition = DevComponents.DotNetBar.eSliderLabelPosition.Right;
            this.sliderItemTextureBackgroundRemoveAccuracy.LabelVisible = false;
            this.sliderItemTextureBackgroundRemoveAccuracy.LabelWidth = 25;
            this.sliderItemTextureBackgroundRemoveAccuracy.Name = "sliderItemTextureBackgroundRemoveAccuracy";
            resources.ApplyResources(this.sliderItemTextureBackgroundRemoveAccuracy, "sliderItemTextureBackgroundRemoveAccuracy");
            this.sliderItemTextureBackgroundRemoveAccuracy.Value = 50;
            this.sliderItemTextureBackgroundRemoveAccuracy.Width = 120;
            this.sliderItemTextureBackgroundRemoveAccuracy.ValueChanged += new System.EventHandler(this.sliderItemTextureBackgroundRemoveAccuracy_ValueChanged);
            this.sliderItemTextureBackgroundRemoveAccuracy.ValueChanging += new DevComponents.DotNetBar.CancelIntValueEventHandler(this.sliderItemTextureBackgroundRemoveAccuracy_ValueChanging);

            //
            // ribbonBarTextureModify
            // 
            this.ribbonBarTextureModify.AutoOverflowEnabled = true;
            this.ribbonBarTextureModify.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarTextureModify.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarTextureModify.ContainerControlProcessDialogKey = true;
            resources.ApplyResources(this.ribbonBarTextureModify, "ribbonBarTextureModify");
            this.ribbonBarTextureModify.DragDropSupport = true;
            this.ribbonBarTextureModify.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelItem10,
            this.itemContainerSceneTexture1,
            this.itemContainerSceneTexture2,
            this.itemContainer19,
            this.itemContainer11,
            this.itemContainerSceneTexture3,
            this.labelItem11});
            this.ribbonBarTextureModify.ItemSpacing = 5;
            this.ribbonBarTextureModify.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
            this.ribbonBarTextureModify.Name = "ribbonBarTextureModify";
            this.ribbonBarTextureModify.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonBarTextureModify.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarTextureModify.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelItem10
            // 
            this.labelItem10.Name = "labelItem10";
            resources.ApplyResources(this.labelItem10, "labelItem10");
            this.labelItem10.Width = 1;
            // 
            // itemContainerSceneTexture1
            // 
            this.itemContainerSceneTexture1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSceneTexture1.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center;
            this.itemContainerSceneTexture1.ItemSpacing = 5;
            this.itemContainerSceneTexture1.Name = "itemContainerSceneTexture1";
            this.itemContainerSceneTexture1.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainerSceneTexture1_1});
            this.itemContainerSceneTexture1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // itemContainerSceneTexture1_1
            // 
            this.itemContainerSceneTexture1_1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSceneTexture1_1.ItemSpacing = 5;
            this.itemContainerSceneTexture1_1.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainerSceneTexture1_1.Name = "itemContainerSceneTexture1_1";
            this.itemContainerSceneTexture1_1.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainerSceneTexture1_4,
            this.itemContainerSceneTexture1_2,
            this.itemContainerSceneTexture1_3});
            this.itemContainerSceneTexture1_1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // itemContainerSceneTexture1_4
            // 
            this.itemContainerSceneTexture1_4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSceneTexture1_4.Name = "itemContainerSceneTexture1_4";
            this.itemContainerSceneTexture1_4.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelItemOffset});
            this.itemContainerSceneTexture1_4.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelItemOffset
            // 
            this.labelItemOffset.Name = "labelItemOffset";
            this.labelItemOffset.PaddingLeft = 5;
            this.labelItemOffset.PaddingRight = 5;
            this.labelItemOffset.PaddingTop = 5;
            resources.ApplyResources(this.labelItemOffset, "labelItemOffset");
            // 
            // itemContainerSceneTexture1_2
            // 
            this.itemContainerSceneTexture1_2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSceneTexture1_2.Name = "itemContainerSceneTexture1_2";
            this.itemContainerSceneTexture1_2.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelItemOffsetX,
            this.textBoxTextureOffsetX});
            this.itemContainerSceneTexture1_2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelItemOffsetX
            // 
            this.labelItemOffsetX.Name = "labelItemOffsetX";
            this.labelItemOffsetX.PaddingLeft = 5;
            resources.ApplyResources(this.labelItemOffsetX, "labelItemOffsetX");
            this.labelItemOffsetX.Width = 15;
            // 
            // textBoxTextureOffsetX
            // 
            this.textBoxTextureOffsetX.FocusHighlightEnabled = true;
            this.textBoxTextureOffsetX.Name = "textBoxTextureOffsetX";
            resources.ApplyResources(this.textBoxTextureOffsetX, "textBoxTextureOffsetX");
            this.textBoxTextureOffsetX.TextBoxWidth = 45;
            this.textBoxTextureOffsetX.WatermarkColor = System.Drawing.SystemColors.GrayText;
            this.textBoxTextureOffsetX.TextChanged += new System.EventHandler(this.textBoxTextureOffsetX_TextChanged);
            // 
            // itemContainerSceneTexture1_3
            // 
            this.itemContainerSceneTexture1_3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSceneTexture1_3.Name = "itemContainerSceneTexture1_3";
            this.itemContainerSceneTexture1_3.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelItemOffsetY,
            this.textBoxTextureOffsetY});
            this.itemContainerSceneTexture1_3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelItemOffsetY
            // 
            this.labelItemOffsetY.Name = "labelItemOffsetY";
            this.labelItemOffsetY.PaddingLeft = 5;
            resources.ApplyResources(this.labelItemOffsetY, "labelItemOffsetY");
            this.labelItemOffsetY.Width = 15;
            // 
            // textBoxTextureOffsetY
            // 
            this.textBoxTextureOffsetY.FocusHighlightEnabled = true;
            this.textBoxTextureOffsetY.Name = "textBoxTextureOffsetY";
            resources.ApplyResources(this.textBoxTextureOffsetY, "textBoxTextureOffsetY");
            this.textBoxTextureOffsetY.TextBoxWidth = 45;
            this.textBoxTextureOffsetY.WatermarkColor = System.Drawing.SystemColors.GrayText;
            this.textBoxTextureOffsetY.TextChanged += new System.EventHandler(this.textBoxTextureOffsetY_TextChanged);
            // 
            // itemContainerSceneTexture2
            // 
            this.itemContainerSceneTexture2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSceneTexture2.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center;
            this.itemContainerSceneTexture2.Name = "itemContainerSceneTexture2";
            this.itemContainerSceneTexture2.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainerSceneTexture2_1});
            this.itemContainerSceneTexture2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // itemContainerSceneTexture2_1
            // 
            this.itemContainerSceneTexture2_1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSceneTexture2_1.ItemSpacing = 5;
            this.itemContainerSceneTexture2_1.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainerSceneTexture2_1.Name = "itemContainerSceneTexture2_1";
            this.itemContainerSceneTexture2_1.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainerSceneTexture2_2,
            this.itemContainerSceneTexture2_3,
            this.itemContainerSceneTexture2_4});
            this.itemContainerSceneTexture2_1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // itemContainerSceneTexture2_2
            // 
            this.itemContainerSceneTexture2_2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSceneTexture2_2.Name = "itemContainerSceneTexture2_2";
            this.itemContainerSceneTexture2_2.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelItemScale});
            this.itemContainerSceneTexture2_2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelItemScale
            // 
            this.labelItemScale.Name = "labelItemScale";
            this.labelItemScale.PaddingLeft = 5;
            this.labelItemScale.PaddingRight = 5;
            this.labelItemScale.PaddingTop = 5;
            resources.ApplyResources(this.labelItemScale, "labelItemScale");
            // 
            // itemContainerSceneTexture2_3
            // 
            this.itemContainerSceneTexture2_3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSceneTexture2_3.Name = "itemContainerSceneTexture2_3";
            this.itemContainerSceneTexture2_3.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelItem7,
            this.textBoxTextureScaleU});
            this.itemContainerSceneTexture2_3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelItem7
            // 
            this.labelItem7.Name = "labelItem7";
            this.labelItem7.PaddingLeft = 5;
            resources.ApplyResources(this.labelItem7, "labelItem7");
            this.labelItem7.Width = 15;
            // 
            // textBoxTextureScaleU
            // 
            this.textBoxTextureScaleU.FocusHighlightEnabled = true;
            this.textBoxTextureScaleU.Name = "textBoxTextureScaleU";
            resources.ApplyResources(this.textBoxTextureScaleU, "textBoxTextureScaleU");
            this.textBoxTextureScaleU.TextBoxWidth = 45;
            this.textBoxTextureScaleU.WatermarkColor = System.Drawing.SystemColors.GrayText;
            this.textBoxTextureScaleU.TextChanged += new System.EventHandler(this.textBoxTextureScaleU_TextChanged);
            // 
            // itemContainerSceneTexture2_4
            // 
            this.itemContainerSceneTexture2_4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSceneTexture2_4.Name = "itemContainerSceneTexture2_4";
            this.itemContainerSceneTexture2_4.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelItemScaleV,
            this.textBoxTextureScaleV});
            this.itemContainerSceneTexture2_4.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelItemScaleV
            // 
            this.labelItemScaleV.Name = "labelItemScaleV";
            this.labelItemScaleV.PaddingLeft = 5;
            resources.ApplyResources(this.labelItemScaleV, "labelItemScaleV");
            this.labelItemScaleV.Width = 15;
            // 
            // textBoxTextureScaleV
            // 
            this.textBoxTextureScaleV.FocusHighlightEnabled = true;
            this.textBoxTextureScaleV.Name = "textBoxTextureScaleV";
            resources.ApplyResources(this.textBoxTextureScaleV, "textBoxTextureScaleV");
            this.textBoxTextureScaleV.TextBoxWidth = 45;
            this.textBoxTextureScaleV.WatermarkColor = System.Drawing.SystemColors.GrayText;
            this.textBoxTextureScaleV.TextChanged += new System.EventHandler(this.textBoxTextureScaleV_TextChanged);
            // 
            // itemContainer19
            // 
            this.itemContainer19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer19.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center;
            this.itemContainer19.Name = "itemContainer19";
            this.itemContainer19.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainer23});
            this.itemContainer19.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // itemContainer23
            // 
            this.itemContainer23.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer23.ItemSpacing = 5;
            this.itemContainer23.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainer23.Name = "itemContainer23";
            this.itemContainer23.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainer25,
            this.itemContainer26});
            this.itemContainer23.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // itemContainer25
            // 
            this.itemContainer25.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer25.Name = "itemContainer25";
            this.itemContainer25.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelTextureShininess});
            this.itemContainer25.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelTextureShininess
            // 
            this.labelTextureShininess.Name = "labelTextureShininess";
            this.labelTextureShininess.PaddingLeft = 5;
            this.labelTextureShininess.PaddingRight = 5;
            this.labelTextureShininess.PaddingTop = 5;
            resources.ApplyResources(this.labelTextureShininess, "labelTextureShininess");
            // 
            // itemContainer26
            // 
            this.itemContainer26.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer26.Name = "itemContainer26";
            this.itemContainer26.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelTextureShininessPercent,
            this.textBoxTextureShininess});
            this.itemContainer26.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelTextureShininessPercent
            // 
            this.labelTextureShininessPercent.Name = "labelTextureShininessPercent";
            this.labelTextureShininessPercent.PaddingLeft = 5;
            resources.ApplyResources(this.labelTextureShininessPercent, "labelTextureShininessPercent");
            this.labelTextureShininessPercent.Width = 15;
            // 
            // textBoxTextureShininess
            // 
            this.textBoxTextureShininess.FocusHighlightEnabled = true;
            this.textBoxTextureShininess.Name = "textBoxTextureShininess";
            resources.ApplyResources(this.textBoxTextureShininess, "textBoxTextureShininess");
            this.textBoxTextureShininess.TextBoxWidth = 45;
            this.textBoxTextureShininess.WatermarkColor = System.Drawing.SystemColors.GrayText;
            this.textBoxTextureShininess.TextChanged += new System.EventHandler(this.textBoxTextureShininess_TextChanged);
            // 
            // itemContainer11
            // 
            this.itemContainer11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer11.ItemSpacing = 7;
            this.itemContainer11.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainer11.Name = "itemContainer11";
            this.itemContainer11.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelTextureTransparency,
            this.labelTextureRotation,
            this.labelTextureGroup});
            this.itemContainer11.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelTextureTransparency
            // 
            this.labelTextureTransparency.Name = "labelTextureTransparency";
            this.labelTextureTransparency.PaddingLeft = 5;
            this.labelTextureTransparency.PaddingRight = 12;
            this.labelTextureTransparency.PaddingTop = 5;
            resources.ApplyResources(this.labelTextureTransparency, "labelTextureTransparency");
            // 
            // labelTextureRotation
            // 
            this.labelTextureRotation.Name = "labelTextureRotation";
            this.labelTextureRotation.PaddingLeft = 5;
            this.labelTextureRotation.PaddingRight = 37;
            resources.ApplyResources(this.labelTextureRotation, "labelTextureRotation");
            // 
            // labelTextureGroup
            // 
            this.labelTextureGroup.Name = "labelTextureGroup";
            this.labelTextureGroup.PaddingLeft = 5;
            this.labelTextureGroup.PaddingTop = 5;
            resources.ApplyResources(this.labelTextureGroup, "labelTextureGroup");

            // 
            // itemContainerSceneTexture3
            // 
            this.itemContainerSceneTexture3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSceneTexture3.ItemSpacing = 7;
            this.itemContainerSceneTexture3.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainerSceneTexture3.Name = "itemContainerSceneTexture3";
            this.itemContainerSceneTexture3.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainerSceneTexture3_1,
            this.itemContainerSceneTexture3_2,
            this.itemContainerSceneTexture3_3});
            this.itemContainerSceneTexture3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSceneTexture3.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
            // 
            // itemContainerSceneTexture3_1
            // 
            this.itemContainerSceneTexture3_1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSceneTexture3_1.Name = "itemContainerSceneTexture3_1";
            this.itemContainerSceneTexture3_1.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.sliderTextureAlpha});
            this.itemContainerSceneTexture3_1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSceneTexture3_1.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
            // 
            // sliderTextureAlpha
            // 
            this.sliderTextureAlpha.LabelPosition = DevComponents.DotNetBar.eSliderLabelPosition.Right;
            this.sliderTextureAlpha.LabelWidth = 30;
            this.sliderTextureAlpha.Name = "sliderTextureAlpha";
            resources.ApplyResources(this.sliderTextureAlpha, "sliderTextureAlpha");
            this.sliderTextureAlpha.Value = 0;
            this.sliderTextureAlpha.Width = 160;
            this.sliderTextureAlpha.ValueChanging += new DevComponents.DotNetBar.CancelIntValueEventHandler(this.sliderTextureAlpha_ValueChanging);
            this.sliderTextureAlpha.Click += new System.EventHandler(this.sliderTextureAlpha_Click);
            this.sliderTextureAlpha.MouseDown += new System.Windows.Forms.MouseEventHandler(this.sliderTextureAlpha_MouseDown);
            this.sliderTextureAlpha.MouseUp += new System.Windows.Forms.MouseEventHandler(this.sliderTextureAlpha_MouseUp);
            this.sliderTextureAlpha.MouseEnter += new System.EventHandler(this.sliderTextureAlpha_MouseEnter);
            this.sliderTextureAlpha.MouseLeave += new System.EventHandler(this.sliderTextureAlpha_MouseLeave);
            this.sliderTextureAlpha.ValueChanged += new System.EventHandler(this.sliderTextureAlpha_ValueChanged);
            // 
            // itemContainerSceneTexture3_2
            // 
            this.itemContainerSceneTexture3_2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSceneTexture3_2.Name = "itemContainerSceneTexture3_2";
            this.itemContainerSceneTexture3_2.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.sliderTextureRotation});
            this.itemContainerSceneTexture3_2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // sliderTextureRotation
            // 
            this.sliderTextureRotation.LabelPosition = DevComponents.DotNetBar.eSliderLabelPosition.Right;
            this.sliderTextureRotation.LabelWidth = 30;
            this.sliderTextureRotation.Maximum = 180;
            this.sliderTextureRotation.Minimum = -180;
            this.sliderTextureRotation.Name = "sliderTextureRotation";
            resources.ApplyResources(this.sliderTextureRotation, "sliderTextureRotation");
            this.sliderTextureRotation.Value = 0;
            this.sliderTextureRotation.Width = 160;
            this.sliderTextureRotation.ValueChanged += new System.EventHandler(this.sliderTextureRotation_ValueChanged);
            // 
            // itemContainerSceneTexture3_3
            // 
            this.itemContainerSceneTexture3_3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainerSceneTexture3_3.Name = "itemContainerSceneTexture3_3";
            this.itemContainerSceneTexture3_3.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.comboBoxItemTextureGroups,
            this.buttonItemNewTextureGroup});
            this.itemContainerSceneTexture3_3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // comboBoxItemTextureGroups
            // 
            this.comboBoxItemTextureGroups.ComboWidth = 155;
            this.comboBoxItemTextureGroups.DropDownHeight = 106;
            this.comboBoxItemTextureGroups.ItemHeight = 29;
            this.comboBoxItemTextureGroups.Name = "comboBoxItemTextureGroups";
            resources.ApplyResources(this.comboBoxItemTextureGroups, "comboBoxItemTextureGroups");
            this.comboBoxItemTextureGroups.SelectedIndexChanged += new System.EventHandler(this.comboBoxItemTextureGroups_SelectedIndexChanged);
            // 
            // buttonItemNewTextureGroup
            // 
            this.buttonItemNewTextureGroup.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            this.buttonItemNewTextureGroup.FixedSize = new System.Drawing.Size(40, 24);
            this.buttonItemNewTextureGroup.ImagePosition = DevComponents.DotNetBar.eImagePosition.Bottom;
            this.buttonItemNewTextureGroup.Name = "buttonItemNewTextureGroup";
            resources.ApplyResources(this.buttonItemNewTextureGroup, "buttonItemNewTextureGroup");
            this.buttonItemNewTextureGroup.Click += new System.EventHandler(this.buttonItemNewTextureGroup_Click);

            // 
            // labelItem11
            // 
            this.labelItem11.Name = "labelItem11";
            resources.ApplyResources(this.labelItem11, "labelItem11");
            this.labelItem11.Width = 1;

            //
            // ribbonBarTextureGallery
            // 
            this.ribbonBarTextureGallery.AutoOverflowEnabled = true;
            this.ribbonBarTextureGallery.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarTextureGallery.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarTextureGallery.ContainerControlProcessDialogKey = true;
            resources.ApplyResources(this.ribbonBarTextureGallery, "ribbonBarTextureGallery");
            this.ribbonBarTextureGallery.DragDropSupport = true;
            this.ribbonBarTextureGallery.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainer9,
            this.spacer50,
            this.itemContainer3,
            this.labelItem4,
            this.itemContainer10});
            this.ribbonBarTextureGallery.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
            this.ribbonBarTextureGallery.Name = "ribbonBarTextureGallery";
            this.ribbonBarTextureGallery.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonBarTextureGallery.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarTextureGallery.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer9.ItemSpacing = 5;
            this.itemContainer9.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainer9.Name = "itemContainer9";
            this.itemContainer9.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelTextureGallery,
            this.comboBoxTextureCategories});
            this.itemContainer9.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.labelTextureGallery.Name = "labelTextureGallery";
            this.labelTextureGallery.PaddingLeft = 3;
            this.labelTextureGallery.PaddingTop = 3;
            resources.ApplyResources(this.labelTextureGallery, "labelTextureGallery");
            this.comboBoxTextureCategories.ComboWidth = 110;
            this.comboBoxTextureCategories.DropDownHeight = 80;
            this.comboBoxTextureCategories.DropDownWidth = 140;
            this.comboBoxTextureCategories.ItemHeight = 29;
            this.comboBoxTextureCategories.Name = "comboBoxTextureCategories";
            this.comboBoxTextureCategories.SelectedIndexChanged += new System.EventHandler(this.comboBoxTextureCategories_SelectedIndexChanged);
            // 
            // spacer50
            // 
            this.spacer50.Name = "spacer50";
            resources.ApplyResources(this.spacer50, "spacer50");
            this.spacer50.Width = 10;
            this.itemContainer3.BackgroundStyle.BackColor = System.Drawing.Color.White;
            this.itemContainer3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer3.FixedSize = new System.Drawing.Size(290, 75);
            this.itemContainer3.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Right;
            this.itemContainer3.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainer3.MultiLine = true;
            this.itemContainer3.Name = "itemContainer3";
            this.itemContainer3.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainer27});
            this.itemContainer3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer3.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Bottom;
            this.itemContainer27.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer27.FixedSize = new System.Drawing.Size(290, 75);
            this.itemContainer27.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Right;
            this.itemContainer27.Name = "itemContainer27";
            this.itemContainer27.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.galleryContainerTextures});
            this.itemContainer27.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer27.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Bottom;
            this.galleryContainerTextures.BackgroundStyle.BackColor = System.Drawing.Color.White;
            this.galleryContainerTextures.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid;
            this.galleryContainerTextures.BackgroundStyle.BorderBottomWidth = 1;
            this.galleryContainerTextures.BackgroundStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid;
            this.galleryContainerTextures.BackgroundStyle.BorderLeftWidth = 1;
            this.galleryContainerTextures.BackgroundStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid;
            this.galleryContainerTextures.BackgroundStyle.BorderRightWidth = 1;
            this.galleryContainerTextures.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid;
            this.galleryContainerTextures.BackgroundStyle.BorderTopWidth = 1;
            this.galleryContainerTextures.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            galleryContainerTextures.DefaultSize = new System.Drawing.Size(276, 75);
            this.galleryContainerTextures.MinimumSize = new System.Drawing.Size(276, 75);
            this.galleryContainerTextures.Name = "galleryContainerTextures";
            galleryContainerTextures.PopupGallerySize = new System.Drawing.Size(290, 250);
            galleryContainerTextures.StretchGallery = true;
            this.galleryContainerTextures.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.galleryContainerTextures.TitleVisible = false;
            // 
            // labelItem4
            // 
            this.labelItem4.Name = "labelItem4";
            resources.ApplyResources(this.labelItem4, "labelItem4");
            this.labelItem4.Width = 10;
            this.itemContainer10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer10.ItemSpacing = 2;
            this.itemContainer10.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainer10.Name = "itemContainer10";
            this.itemContainer10.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.buttonChooseCategory,
            this.buttonLoadTexture,
            this.checkBoxChangeEverywhere});
            this.itemContainer10.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer10.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Bottom;
            this.buttonChooseCategory.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.buttonChooseCategory.Image = global::PelvaTor.Properties.Resources.folder_view;
            this.buttonChooseCategory.ImageFixedSize = new System.Drawing.Size(16, 16);
            this.buttonChooseCategory.ImagePaddingHorizontal = 6;
            this.buttonChooseCategory.Name = "buttonChooseCategory";
            resources.ApplyResources(this.buttonChooseCategory, "buttonChooseCategory");
            this.buttonChooseCategory.SubItemsExpandWidth = 14;
            this.buttonChooseCategory.Click += new System.EventHandler(this.buttonChooseCategory_Click);
            this.buttonLoadTexture.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.buttonLoadTexture.Image = global::PelvaTor.Properties.Resources.image_small;
            this.buttonLoadTexture.ImageFixedSize = new System.Drawing.Size(16, 16);
            this.buttonLoadTexture.ImagePaddingHorizontal = 6;
            this.buttonLoadTexture.Name = "buttonLoadTexture";
            resources.ApplyResources(this.buttonLoadTexture, "buttonLoadTexture");
            this.buttonLoadTexture.SubItemsExpandWidth = 14;
            this.buttonLoadTexture.Click += new System.EventHandler(this.buttonLoadTexture_Click);
            this.checkBoxChangeEverywhere.CheckSignSize = new System.Drawing.Size(16, 16);
            this.checkBoxChangeEverywhere.Name = "checkBoxChangeEverywhere";
            resources.ApplyResources(this.checkBoxChangeEverywhere, "checkBoxChangeEverywhere");
            //
            // ribbonPanel3
            //
            this.ribbonPanel3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonPanel3.Controls.Add(this.ribbonBar3);
            this.ribbonPanel3.Controls.Add(this.ribbonBarInteriorPosition);
            this.ribbonPanel3.Controls.Add(this.ribbonBarInteriorContent);
            resources.ApplyResources(this.ribbonPanel3, "ribbonPanel3");
            this.ribbonPanel3.Name = "ribbonPanel3";
            this.ribbonPanel3.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonPanel3.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonPanel3.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // ribbonBar3
            // 
            this.ribbonBar3.AutoOverflowEnabled = true;
            this.ribbonBar3.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBar3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBar3.ContainerControlProcessDialogKey = true;
            resources.ApplyResources(this.ribbonBar3, "ribbonBar3");
            this.ribbonBar3.DragDropSupport = true;
            this.ribbonBar3.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelItem41,
            this.itemContainer52,
            this.labelItem62,
            this.itemContainer46});
            this.ribbonBar3.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
            this.ribbonBar3.Name = "ribbonBar3";
            this.ribbonBar3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonBar3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBar3.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelItem41
            // 
            this.labelItem41.Name = "labelItem41";
            this.labelItem41.Width = 5;
            this.itemContainer52.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer52.ItemSpacing = 10;
            this.itemContainer52.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainer52.Name = "itemContainer52";
            this.itemContainer52.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelInteriorScale,
            this.labelInteriorRotation});
            this.itemContainer52.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer52.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
            this.labelInteriorScale.Name = "labelInteriorScale";
            resources.ApplyResources(this.labelInteriorScale, "labelInteriorScale");
            // 
            // labelInteriorRotation
            // 
            this.labelInteriorRotation.Name = "labelInteriorRotation";
            this.labelInteriorRotation.PaddingBottom = 2;
            resources.ApplyResources(this.labelInteriorRotation, "labelInteriorRotation");
            // 
            // labelItem62
            // 
            this.labelItem62.Name = "labelItem62";
            this.labelItem62.Width = 5;
            this.itemContainer46.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer46.ItemSpacing = 5;
            this.itemContainer46.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainer46.Name = "itemContainer46";
            this.itemContainer46.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.textBoxInteriorScale,
            this.textBoxInteriorRotation});
            this.itemContainer46.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer46.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
            // 
            // textBoxInteriorScale
            // 
            this.textBoxInteriorScale.FocusHighlightEnabled = true;
            this.textBoxInteriorScale.Name = "textBoxInteriorScale";
            resources.ApplyResources(this.textBoxInteriorScale, "textBoxInteriorScale");
            this.textBoxInteriorScale.WatermarkColor = System.Drawing.SystemColors.GrayText;
            this.textBoxInteriorScale.TextChanged += new System.EventHandler(this.textBoxInteriorScale_TextChanged);
            // 
            // textBoxInteriorRotation
            // 
            this.textBoxInteriorRotation.FocusHighlightEnabled = true;
            this.textBoxInteriorRotation.Name = "textBoxInteriorRotation";
            resources.ApplyResources(this.textBoxInteriorRotation, "textBoxInteriorRotation");
            this.textBoxInteriorRotation.WatermarkColor = System.Drawing.SystemColors.GrayText;
            this.textBoxInteriorRotation.TextChanged += new System.EventHandler(this.textBoxInteriorRotation_TextChanged);
            // 
            // ribbonBarInteriorPosition
            // 
            this.ribbonBarInteriorPosition.AutoOverflowEnabled = true;
            this.ribbonBarInteriorPosition.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarInteriorPosition.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarInteriorPosition.ContainerControlProcessDialogKey = true;
            resources.ApplyResources(this.ribbonBarInteriorPosition, "ribbonBarInteriorPosition");
            this.ribbonBarInteriorPosition.DragDropSupport = true;
            this.ribbonBarInteriorPosition.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelItem37,
            this.itemContainer28,
            this.labelItem39});
            this.ribbonBarInteriorPosition.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
            this.ribbonBarInteriorPosition.Name = "ribbonBarInteriorPosition";
            this.ribbonBarInteriorPosition.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonBarInteriorPosition.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonBarInteriorPosition.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            // 
            // labelItem37
            // 
            this.labelItem37.Name = "labelItem37";
            this.labelItem37.Width = 5;
            this.itemContainer28.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer28.ItemSpacing = 5;
            this.itemContainer28.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
            this.itemContainer28.Name = "itemContainer28";
            this.itemContainer28.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.itemContainer49,
            this.itemContainer50,
            this.itemContainer51});
            this.itemContainer28.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer28.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle;
            this.itemContainer49.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.itemContainer49.Name = "itemContainer49";
            this.itemContainer49.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.labelInteriorPositionX,
            this.textBoxInteriorPositionX,
            this.labelInteriorPositionMM1});
            this.itemContainer49.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.labelInteriorPositionX.Name = "labelInteriorPositionX";
            this.labelInteriorPositionX.PaddingTop = 5;
            resources.ApplyResources(this.labelInteriorPositionX, "labelInteriorPositionX");
            this.textBoxInteriorPositionX.FocusHighlightEnabled = true;
        }
    }
}
