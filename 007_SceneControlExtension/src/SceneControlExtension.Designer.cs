using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Management;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;
using CoreExtension.AssetsExtension;
using CoreExtension.CoreExtension;
using CoreExtension.EffectsExtension;
using CoreExtension.ImportContainer;
using CoreExtension.LightingExtension;
using CoreExtension.PrimitivesExtension;
using SharpGL;
using SharpGL.SceneGraph;
using SharpGL.SceneGraph.Cameras;
using SharpGL.SceneGraph.Core;
using SharpGL.SceneGraph.Effects;
using SharpGL.SceneGraph.Lighting;
using SharpGL.SceneGraph.Primitives;
using SceneControlExtension.Helper;
using SceneControlExtension.Properties;

namespace SceneControlExtension
{
    partial class SceneControlExtension
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// The scene control render component
        /// </summary>
        public SharpGL.SceneControl SceneControl;

        #region Component Designer generated code

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.SceneControl = new SharpGL.SceneControl();
            this.headerIconFitToScreen = new System.Windows.Forms.PictureBox();
            this.headerIconFrontView = new System.Windows.Forms.PictureBox();
            this.headerIconTopView = new System.Windows.Forms.PictureBox();
            this.headerIconSideView = new System.Windows.Forms.PictureBox();
            this.headerIconWireframeMode = new System.Windows.Forms.PictureBox();
            this.headerIconFlatMode = new System.Windows.Forms.PictureBox();
            this.headerIconPhongMode = new System.Windows.Forms.PictureBox();
            this.headerIconRayTracingMode = new System.Windows.Forms.PictureBox();
            this.headerIconPathTracingMode = new System.Windows.Forms.PictureBox();
            this.headerIconISOLeftFront = new System.Windows.Forms.PictureBox();
            this.headerIconISOLeftBack = new System.Windows.Forms.PictureBox();
            this.headerIconISORightFront = new System.Windows.Forms.PictureBox();
            this.headerIconISORightBack = new System.Windows.Forms.PictureBox();
            this.labelInformation = new System.Windows.Forms.Label();
            this.labelMousePositionXY = new System.Windows.Forms.Label();
            ((System.ComponentModel.ISupportInitialize)(this.SceneControl)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconFitToScreen)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconFrontView)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconTopView)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconSideView)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconWireframeMode)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconFlatMode)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconPhongMode)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconRayTracingMode)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconPathTracingMode)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconISOLeftFront)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconISOLeftBack)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconISORightFront)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconISORightBack)).BeginInit();
            this.SuspendLayout();
            // 
            // SceneControl
            // 
            this.SceneControl.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.SceneControl.BackColor = System.Drawing.Color.Black;
            this.SceneControl.DrawFPS = false;
            this.SceneControl.FrameRate = 60;
            this.SceneControl.Location = new System.Drawing.Point(0, 42);
            this.SceneControl.Margin = new System.Windows.Forms.Padding(0);
            this.SceneControl.Name = "SceneControl";
            this.SceneControl.OpenGLVersion = SharpGL.Version.OpenGLVersion.OpenGL2_1;
            this.SceneControl.RenderContextType = SharpGL.RenderContextType.NativeWindow;
            this.SceneControl.RenderTrigger = SharpGL.RenderTrigger.TimerBased;
            this.SceneControl.Size = new System.Drawing.Size(640, 575);
            this.SceneControl.TabIndex = 0;
            this.SceneControl.MouseDoubleClick += new System.Windows.Forms.MouseEventHandler(this.sceneControl_MouseDoubleClick);
            this.SceneControl.MouseDown += new System.Windows.Forms.MouseEventHandler(this.sceneControl_MouseDown);
            this.SceneControl.MouseMove += new System.Windows.Forms.MouseEventHandler(this.sceneControl_MouseMove);
            this.SceneControl.MouseUp += new System.Windows.Forms.MouseEventHandler(this.sceneControl_MouseUp);
            this.SceneControl.MouseWheel += new System.Windows.Forms.MouseEventHandler(this.sceneControl_MouseWheel);
            // 
            // headerIconFitToScreen
            // 
            this.headerIconFitToScreen.BackColor = System.Drawing.Color.DimGray;
            this.headerIconFitToScreen.BackgroundImage = global::SceneControlExtension.Properties.Resources.fit_to_size;
            this.headerIconFitToScreen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.headerIconFitToScreen.Location = new System.Drawing.Point(5, 5);
            this.headerIconFitToScreen.Margin = new System.Windows.Forms.Padding(5);
            this.headerIconFitToScreen.Name = "headerIconFitToScreen";
            this.headerIconFitToScreen.Size = new System.Drawing.Size(32, 32);
            this.headerIconFitToScreen.TabIndex = 1;
            this.headerIconFitToScreen.TabStop = false;
            this.headerIconFitToScreen.Click += new System.EventHandler(this.HeaderIconFitToScreen_Click);
            // 
            // headerIconFrontView
            // 
            this.headerIconFrontView.BackColor = System.Drawing.Color.DimGray;
            this.headerIconFrontView.BackgroundImage = global::SceneControlExtension.Properties.Resources.view_front;
            this.headerIconFrontView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.headerIconFrontView.Location = new System.Drawing.Point(47, 5);
            this.headerIconFrontView.Margin = new System.Windows.Forms.Padding(5);
            this.headerIconFrontView.Name = "headerIconFrontView";
            this.headerIconFrontView.Size = new System.Drawing.Size(32, 32);
            this.headerIconFrontView.TabIndex = 2;
            this.headerIconFrontView.TabStop = false;
            this.headerIconFrontView.Click += new System.EventHandler(this.headerIconFrontView_Click);
            // 
            // headerIconTopView
            // 
            this.headerIconTopView.BackColor = System.Drawing.Color.DimGray;
            this.headerIconTopView.BackgroundImage = global::SceneControlExtension.Properties.Resources.view_top;
            this.headerIconTopView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.headerIconTopView.Location = new System.Drawing.Point(131, 5);
            this.headerIconTopView.Margin = new System.Windows.Forms.Padding(5);
            this.headerIconTopView.Name = "headerIconTopView";
            this.headerIconTopView.Size = new System.Drawing.Size(32, 32);
            this.headerIconTopView.TabIndex = 3;
            this.headerIconTopView.TabStop = false;
            this.headerIconTopView.Click += new System.EventHandler(this.headerIconTopView_Click);
            // 
            // headerIconSideView
            // 
            this.headerIconSideView.BackColor = System.Drawing.Color.DimGray;
            this.headerIconSideView.BackgroundImage = global::SceneControlExtension.Properties.Resources.view_side;
            this.headerIconSideView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.headerIconSideView.Location = new System.Drawing.Point(89, 5);
            this.headerIconSideView.Margin = new System.Windows.Forms.Padding(5);
            this.headerIconSideView.Name = "headerIconSideView";
            this.headerIconSideView.Size = new System.Drawing.Size(32, 32);
            this.headerIconSideView.TabIndex = 4;
            this.headerIconSideView.TabStop = false;
            this.headerIconSideView.Click += new System.EventHandler(this.headerIconSideLeftView_Click);
            // 
            // headerIconWireframeMode
            // 
            this.headerIconWireframeMode.BackColor = System.Drawing.Color.DimGray;
            this.headerIconWireframeMode.BackgroundImage = global::SceneControlExtension.Properties.Resources.cube_molecule;
            this.headerIconWireframeMode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.headerIconWireframeMode.Location = new System.Drawing.Point(173, 5);
            this.headerIconWireframeMode.Margin = new System.Windows.Forms.Padding(5);
            this.headerIconWireframeMode.Name = "headerIconWireframeMode";
            this.headerIconWireframeMode.Size = new System.Drawing.Size(32, 32);
            this.headerIconWireframeMode.TabIndex = 5;
            this.headerIconWireframeMode.TabStop = false;
            this.headerIconWireframeMode.Click += new System.EventHandler(this.headerIconWireframeMode_Click);
            // 
            // headerIconFlatMode
            // 
            this.headerIconFlatMode.BackColor = System.Drawing.Color.DimGray;
            this.headerIconFlatMode.BackgroundImage = global::SceneControlExtension.Properties.Resources.cube_blue;
            this.headerIconFlatMode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.headerIconFlatMode.Location = new System.Drawing.Point(215, 5);
            this.headerIconFlatMode.Margin = new System.Windows.Forms.Padding(5);
            this.headerIconFlatMode.Name = "headerIconFlatMode";
            this.headerIconFlatMode.Size = new System.Drawing.Size(32, 32);
            this.headerIconFlatMode.TabIndex = 6;
            this.headerIconFlatMode.TabStop = false;
            this.headerIconFlatMode.Click += new System.EventHandler(this.headerIconFlatMode_Click);
            // 
            // headerIconPhongMode
            // 
            this.headerIconPhongMode.BackColor = System.Drawing.Color.DimGray;
            this.headerIconPhongMode.BackgroundImage = global::SceneControlExtension.Properties.Resources.icecube;
            this.headerIconPhongMode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.headerIconPhongMode.Location = new System.Drawing.Point(257, 5);
            this.headerIconPhongMode.Margin = new System.Windows.Forms.Padding(5);
            this.headerIconPhongMode.Name = "headerIconPhongMode";
            this.headerIconPhongMode.Size = new System.Drawing.Size(32, 32);
            this.headerIconPhongMode.TabIndex = 7;
            this.headerIconPhongMode.TabStop = false;
            this.headerIconPhongMode.Click += new System.EventHandler(this.headerIconGouraudMode_Click);
            // 
            // headerIconRayTracingMode
            // 
            this.headerIconRayTracingMode.BackColor = System.Drawing.Color.DimGray;
            this.headerIconRayTracingMode.BackgroundImage = global::SceneControlExtension.Properties.Resources.raytrace;
            this.headerIconRayTracingMode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.headerIconRayTracingMode.Location = new System.Drawing.Point(299, 5);
            this.headerIconRayTracingMode.Margin = new System.Windows.Forms.Padding(5);
            this.headerIconRayTracingMode.Name = "headerIconRayTracingMode";
            this.headerIconRayTracingMode.Size = new System.Drawing.Size(32, 32);
            this.headerIconRayTracingMode.TabIndex = 8;
            this.headerIconRayTracingMode.TabStop = false;
            this.headerIconRayTracingMode.Click += new System.EventHandler(this.headerIconRayTracingMode_Click);
            // 
            // headerIconPathTracingMode
            // 
            this.headerIconPathTracingMode.BackColor = System.Drawing.Color.DimGray;
            this.headerIconPathTracingMode.BackgroundImage = global::SceneControlExtension.Properties.Resources.pathtrace;
            this.headerIconPathTracingMode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.headerIconPathTracingMode.Location = new System.Drawing.Point(341, 5);
            this.headerIconPathTracingMode.Margin = new System.Windows.Forms.Padding(5);
            this.headerIconPathTracingMode.Name = "headerIconPathTracingMode";
            this.headerIconPathTracingMode.Size = new System.Drawing.Size(32, 32);
            this.headerIconPathTracingMode.TabIndex = 9;
            this.headerIconPathTracingMode.TabStop = false;
            this.headerIconPathTracingMode.Click += new System.EventHandler(this.headerIconPathTracingMode_Click);
            // 
            // headerIconISOLeftFront
            // 
            this.headerIconISOLeftFront.BackColor = System.Drawing.Color.DimGray;
            this.headerIconISOLeftFront.BackgroundImage = global::SceneControlExtension.Properties.Resources.cube_molecule_view1;
            this.headerIconISOLeftFront.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.headerIconISOLeftFront.Location = new System.Drawing.Point(383, 5);
            this.headerIconISOLeftFront.Margin = new System.Windows.Forms.Padding(5);
            this.headerIconISOLeftFront.Name = "headerIconISOLeftFront";
            this.headerIconISOLeftFront.Size = new System.Drawing.Size(32, 32);
            this.headerIconISOLeftFront.TabIndex = 10;
            this.headerIconISOLeftFront.TabStop = false;
            this.headerIconISOLeftFront.Click += new System.EventHandler(this.headerIconISOLeftFront_Click);
            // 
            // headerIconISOLeftBack
            // 
            this.headerIconISOLeftBack.BackColor = System.Drawing.Color.DimGray;
            this.headerIconISOLeftBack.BackgroundImage = global::SceneControlExtension.Properties.Resources.cube_molecule_view3;
            this.headerIconISOLeftBack.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.headerIconISOLeftBack.Location = new System.Drawing.Point(425, 5);
            this.headerIconISOLeftBack.Margin = new System.Windows.Forms.Padding(5);
            this.headerIconISOLeftBack.Name = "headerIconISOLeftBack";
            this.headerIconISOLeftBack.Size = new System.Drawing.Size(32, 32);
            this.headerIconISOLeftBack.TabIndex = 11;
            this.headerIconISOLeftBack.TabStop = false;
            this.headerIconISOLeftBack.Click += new System.EventHandler(this.headerIconISOLeftBack_Click);
            // 
            // headerIconISORightFront
            // 
            this.headerIconISORightFront.BackColor = System.Drawing.Color.DimGray;
            this.headerIconISORightFront.BackgroundImage = global::SceneControlExtension.Properties.Resources.cube_molecule_view2;
            this.headerIconISORightFront.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.headerIconISORightFront.Location = new System.Drawing.Point(467, 5);
            this.headerIconISORightFront.Margin = new System.Windows.Forms.Padding(5);
            this.headerIconISORightFront.Name = "headerIconISORightFront";
            this.headerIconISORightFront.Size = new System.Drawing.Size(32, 32);
            this.headerIconISORightFront.TabIndex = 12;
            this.headerIconISORightFront.TabStop = false;
            this.headerIconISORightFront.Click += new System.EventHandler(this.headerIconISORightFront_Click);
            // 
            // headerIconISORightBack
            // 
            this.headerIconISORightBack.BackColor = System.Drawing.Color.DimGray;
            this.headerIconISORightBack.BackgroundImage = global::SceneControlExtension.Properties.Resources.cube_molecule_view4;
            this.headerIconISORightBack.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.headerIconISORightBack.Location = new System.Drawing.Point(509, 5);
            this.headerIconISORightBack.Margin = new System.Windows.Forms.Padding(5);
            this.headerIconISORightBack.Name = "headerIconISORightBack";
            this.headerIconISORightBack.Size = new System.Drawing.Size(32, 32);
            this.headerIconISORightBack.TabIndex = 13;
            this.headerIconISORightBack.TabStop = false;
            this.headerIconISORightBack.Click += new System.EventHandler(this.headerIconISORightBack_Click);
            // 
            // labelInformation
            // 
            this.labelInformation.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.labelInformation.BackColor = System.Drawing.Color.DimGray;
            this.labelInformation.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.labelInformation.ForeColor = System.Drawing.Color.White;
            this.labelInformation.Location = new System.Drawing.Point(2, 622);
            this.labelInformation.Margin = new System.Windows.Forms.Padding(5);
            this.labelInformation.Name = "labelInformation";
            this.labelInformation.Size = new System.Drawing.Size(478, 18);
            this.labelInformation.TabIndex = 14;
            this.labelInformation.Text = "Ready";
            // 
            // labelMousePositionXY
            // 
            this.labelMousePositionXY.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.labelMousePositionXY.BackColor = System.Drawing.Color.DimGray;
            this.labelMousePositionXY.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.labelMousePositionXY.ForeColor = System.Drawing.Color.White;
            this.labelMousePositionXY.Location = new System.Drawing.Point(89, 622);
            this.labelMousePositionXY.Margin = new System.Windows.Forms.Padding(5);
            this.labelMousePositionXY.Name = "labelMousePositionXY";
            this.labelMousePositionXY.Size = new System.Drawing.Size(551, 18);
            this.labelMousePositionXY.TabIndex = 15;
            this.labelMousePositionXY.Text = "X = 0000   |   Y = 0000 ";
            this.labelMousePositionXY.TextAlign = System.Drawing.ContentAlignment.TopRight;
            // 
            // SceneControlExtension
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.DimGray;
            this.Controls.Add(this.labelMousePositionXY);
            this.Controls.Add(this.labelInformation);
            this.Controls.Add(this.headerIconISORightBack);
            this.Controls.Add(this.headerIconISORightFront);
            this.Controls.Add(this.headerIconISOLeftBack);
            this.Controls.Add(this.headerIconISOLeftFront);
            this.Controls.Add(this.headerIconPathTracingMode);
            this.Controls.Add(this.headerIconRayTracingMode);
            this.Controls.Add(this.headerIconPhongMode);
            this.Controls.Add(this.headerIconFlatMode);
            this.Controls.Add(this.headerIconWireframeMode);
            this.Controls.Add(this.headerIconSideView);
            this.Controls.Add(this.headerIconTopView);
            this.Controls.Add(this.headerIconFrontView);
            this.Controls.Add(this.headerIconFitToScreen);
            this.Controls.Add(this.SceneControl);
            this.Name = "SceneControlExtension";
            this.Size = new System.Drawing.Size(640, 640);
            this.Resize += new System.EventHandler(this.SceneControlExtension_Resize);
            ((System.ComponentModel.ISupportInitialize)(this.SceneControl)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconFitToScreen)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconFrontView)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconTopView)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconSideView)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconWireframeMode)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconFlatMode)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconPhongMode)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconRayTracingMode)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconPathTracingMode)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconISOLeftFront)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconISOLeftBack)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconISORightFront)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerIconISORightBack)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.PictureBox headerIconFitToScreen;
        private System.Windows.Forms.PictureBox headerIconFrontView;
        private System.Windows.Forms.PictureBox headerIconTopView;
        private System.Windows.Forms.PictureBox headerIconSideView;
        private System.Windows.Forms.PictureBox headerIconWireframeMode;
        private System.Windows.Forms.PictureBox headerIconFlatMode;
        private System.Windows.Forms.PictureBox headerIconPhongMode;
        private System.Windows.Forms.PictureBox headerIconRayTracingMode;
        private System.Windows.Forms.PictureBox headerIconPathTracingMode;
        private System.Windows.Forms.PictureBox headerIconISOLeftFront;
        private System.Windows.Forms.PictureBox headerIconISOLeftBack;
        private System.Windows.Forms.PictureBox headerIconISORightFront;
        private System.Windows.Forms.PictureBox headerIconISORightBack;
        private System.Windows.Forms.Label labelInformation;
        private System.Windows.Forms.Label labelMousePositionXY;

        /// <summary>
        /// Sets the footer visibility.
        /// </summary>
        /// <param name="value">if set to <c>true</c> [value].</param>
        public void SetFooterVisibility(bool value)
        {
            labelInformation.Visible = value;
            labelMousePositionXY.Visible = value;
        }

        /// <summary>
        /// Front view clicked
        /// </summary>
        private void headerIconFrontView_Click(object sender, EventArgs e)
        {
            SetFrontView();
        }

        public void SetFrontView()
        {
            if (SceneRenderingIsRunning)
            {
                CancelAllBackgroundWorker();
                _sceneRendererType = SceneRendererType.None;
            }

            Vertex min = GetMinimalSceneVertex();
            Vertex max = GetMaximalSceneVertex();

            double height = SceneControl.Size.Height;
            double width = SceneControl.Size.Width;

            OrthographicCamera orthographic = new OrthographicCamera
            {
                IsEnabled = true,
                Left = min.X,
                Right = max.X,
                Top = max.Z,
                Bottom = min.Z,
                Position = new Vertex(0, 0, 1)
            };

            if (width > height)
            {
                _orthoCameraSettings.AspectRatio = height/ width;
                orthographic.Left /= _orthoCameraSettings.AspectRatio;
                orthographic.Right /= _orthoCameraSettings.AspectRatio;
            }
            else
            {
                _orthoCameraSettings.AspectRatio = width / height;
                orthographic.Top /= _orthoCameraSettings.AspectRatio;
                orthographic.Bottom /= _orthoCameraSettings.AspectRatio;
            }

            SceneControl.Scene.CurrentCamera = orthographic;

            _orthoCameraSettings.Left = min.X;
            _orthoCameraSettings.Right = max.X;
            _orthoCameraSettings.Top = max.Z;
            _orthoCameraSettings.Bottom = min.Z;
            _orthoCameraSettings.Mode = Enumerations.OrthoCameraMode.Front;

            // clear any transformations : but don't clear the OpenGLAttributesEffect
            SceneControl.Scene.SceneContainer.RemoveEffect(_orthoCameraSettings.Transformation);

            // create a transformation to rotate the camera
            _orthoCameraSettings.Transformation = new LinearTransformationEffect()
            {
                LinearTransformation =
                    {
                        RotateX = -90.0f,
                        RotateY = 0.0f,
                        RotateZ = 0.0f
                    }
            };

            SceneControl.Scene.SceneContainer.AddEffect(_orthoCameraSettings.Transformation);
        }

        /// <summary>
        /// Left view from left clicked
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
        private void headerIconSideLeftView_Click(object sender, EventArgs e)
        {
            SetSideViewLeft();
        }

        public void SetSideViewLeft()
        {
            if (SceneRenderingIsRunning)
            {
                CancelAllBackgroundWorker();
                _sceneRendererType = SceneRendererType.None;
            }

            Vertex min = GetMinimalSceneVertex();
            Vertex max = GetMaximalSceneVertex();

            double height = SceneControl.Size.Height;
            double width = SceneControl.Size.Width;
            OrthographicCamera orthographic = new OrthographicCamera
            {
                IsEnabled = true,
                Left = min.Y,
                Right = max.Y,
                Top = max.Z,
                Bottom = min.Z,
                Position = new Vertex(0, 0, 1)
            };

            if (width > height)
            {
                _orthoCameraSettings.AspectRatio = height / width;
                orthographic.Left /= _orthoCameraSettings.AspectRatio;
                orthographic.Right /= _orthoCameraSettings.AspectRatio; 
            }
            else
            {
                _orthoCameraSettings.AspectRatio = width / height;
                orthographic.Top /= _orthoCameraSettings.AspectRatio;
                orthographic.Bottom /= _orthoCameraSettings.AspectRatio;
            }

            SceneControl.Scene.CurrentCamera = orthographic;

            _orthoCameraSettings.Left = min.Y;
            _orthoCameraSettings.Right = max.Y;
            _orthoCameraSettings.Top = max.Z;
            _orthoCameraSettings.Bottom = min.Z;
            _orthoCameraSettings.Mode = Enumerations.OrthoCameraMode.Left;

            // clear any transformations : but don't clear the OpenGLAttributesEffect
            SceneControl.Scene.SceneContainer.RemoveEffect(_orthoCameraSettings.Transformation);

            // create a transformation to rotate the camera
            _orthoCameraSettings.Transformation = new LinearTransformationEffect()
            {
                LinearTransformation =
                    {
                        RotateX = -90.0f,
                        RotateY = 0.0f,
                        RotateZ = 90.0f
                    }
            };

            SceneControl.Scene.SceneContainer.AddEffect(_orthoCameraSettings.Transformation);
        }

        /// <summary>
        /// Top view clicked
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
        private void headerIconTopView_Click(object sender, EventArgs e)
        {
            SetTopView();
        }

        public void SetTopView()
        {
            if (SceneRenderingIsRunning)
            {
                CancelAllBackgroundWorker();
                _sceneRendererType = SceneRendererType.None;
            }

            Vertex min = GetMinimalSceneVertex();
            Vertex max = GetMaximalSceneVertex();

            double height = SceneControl.Size.Height;
            double width = SceneControl.Size.Width;
            OrthographicCamera orthographic = new OrthographicCamera
            {
                IsEnabled = true,
                Left = min.X,
                Right = max.X,
                Top = max.Y,
                Bottom = min.Y,
                Position = new Vertex(0, 0, 1)
            };

            if (width > height)
            {
                _orthoCameraSettings.AspectRatio = height / width;
                orthographic.Left /= _orthoCameraSettings.AspectRatio;
                orthographic.Right /= _orthoCameraSettings.AspectRatio;
            }
            else
            {
                _orthoCameraSettings.AspectRatio = width / height;
                orthographic.Top /= _orthoCameraSettings.AspectRatio;
                orthographic.Bottom /= _orthoCameraSettings.AspectRatio;
            }

            SceneControl.Scene.CurrentCamera = orthographic;

            _orthoCameraSettings.Left = min.X;
            _orthoCameraSettings.Right = max.X;
            _orthoCameraSettings.Top = max.Y;
            _orthoCameraSettings.Bottom = min.Y;
            _orthoCameraSettings.Mode = Enumerations.OrthoCameraMode.Top;

            // clear any transformations : but don't clear the OpenGLAttributesEffect
            SceneControl.Scene.SceneContainer.RemoveEffect(_orthoCameraSettings.Transformation);

            // create a transformation to rotate the camera
            _orthoCameraSettings.Transformation = new LinearTransformationEffect()
            {
                LinearTransformation =
                    {
                        RotateX = 0.0f,
                        RotateY = 0.0f,
                        RotateZ = 0.0f
                    }
            };

            SceneControl.Scene.SceneContainer.AddEffect(_orthoCameraSettings.Transformation);
        }

        /// <summary>
        /// Sets the header visibility.
        /// </summary>
        /// <param name="value">if set to <c>true</c> [value].</param>
        public void SetHeaderVisibility(bool value)
        {
            headerIconFitToScreen.Visible = value;
            headerIconFlatMode.Visible = value;
            headerIconFrontView.Visible = value;
            headerIconPathTracingMode.Visible = value;
            headerIconISOLeftBack.Visible = value;
            headerIconISOLeftFront.Visible = value;
            headerIconISORightBack.Visible = value;
            headerIconISORightFront.Visible = value;
            headerIconPhongMode.Visible = value;
            headerIconRayTracingMode.Visible = value;
            headerIconSideView.Visible = value;
            headerIconTopView.Visible = value;
            headerIconWireframeMode.Visible = value;

            if (!value)
            {
                SceneControl.Dock = DockStyle.Fill;
            }
            else
            {
                SceneControl.Dock = DockStyle.None;
            }
        }

        /// <summary>
        /// Fits the scene into the current screen
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
        private void HeaderIconFitToScreen_Click(object sender, EventArgs e)
        {
            FitToScreen();
        }
        public void FitToScreen()
        {
            ResetCamera();
            CancelAllBackgroundWorker();
        }

        /// <summary>
        /// Reset camera
        /// </summary>
        private void ResetCamera()
        {
            if (SceneRenderingIsRunning)
            {
                CancelAllBackgroundWorker();
                _sceneRendererType = SceneRendererType.None;
            }

            switch (SceneControl.Scene.CurrentCamera)
            {
                case LookAtCamera camera:
                    Vertex min = GetMinimalSceneVertex();
                    Vertex max = GetMaximalSceneVertex();
                    SceneControl.Scene.CurrentCamera = new LookAtCamera
                    {
                        Position = new Vertex(min.X, min.Y, max.Z),
                        Target = new Vertex(0, 0, 0),
                        UpVector = new Vertex(0, 0, 1),
                        FieldOfView = 60.0,
                        IsEnabled = true,
                        Near = 0.1f,
                        Far = max.X * 10
                    };
                    break;
                case OrthographicCamera camera:
                    switch (_orthoCameraSettings.Mode)
                    {
                        case Enumerations.OrthoCameraMode.Front:
                            headerIconFrontView_Click(new object(), new EventArgs());
                            break;
                        case Enumerations.OrthoCameraMode.Left:
                            headerIconSideLeftView_Click(new object(), new EventArgs());
                            break;
                        case Enumerations.OrthoCameraMode.Top:
                            headerIconTopView_Click(new object(), new EventArgs());
                            break;
                    }

                    break;
            }
        }

        /// <summary>
        /// Iso left from front clicked
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
        private void headerIconISOLeftFront_Click(object sender, EventArgs e)
        {
            SetIsoFrontLeft();
        }
        public void SetIsoFrontLeft()
        {
            if (SceneRenderingIsRunning)
            {
                CancelAllBackgroundWorker();
                _sceneRendererType = SceneRendererType.None;
            }

            if (!(SceneControl.Scene.CurrentCamera is LookAtCamera))
            {
                return;
            }
            Vertex min = GetMinimalSceneVertex();
            Vertex max = GetMaximalSceneVertex();
            LookAtCamera camera = SceneControl.Scene.CurrentCamera as LookAtCamera;
            camera.Position = new Vertex(min.X, -max.X, max.Z);
            camera.Target = new Vertex(max.X / 2, 0, 0);
        }

        /// <summary>
        /// Iso left from behind clicked
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
        private void headerIconISOLeftBack_Click(object sender, EventArgs e)
        {
            SetIsoBackLeft();
        }
        private void SetIsoBackLeft()
        {
            if (SceneRenderingIsRunning)
            {
                CancelAllBackgroundWorker();
                _sceneRendererType = SceneRendererType.None;
            }

            if (!(SceneControl.Scene.CurrentCamera is LookAtCamera))
            {
                return;
            }
            Vertex max = GetMaximalSceneVertex();
            LookAtCamera camera = SceneControl.Scene.CurrentCamera as LookAtCamera;
            camera.Position = new Vertex(max.X, max.X, max.Z);
            camera.Target = new Vertex(max.X / 2, 0, 0);
        }

        /// <summary>
        /// Iso right from front clicked
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
        private void headerIconISORightFront_Click(object sender, EventArgs e)
        {
            SetIsoFrontRight();
        }
        private void SetIsoFrontRight()
        {
            if (SceneRenderingIsRunning)
            {
                CancelAllBackgroundWorker();
                _sceneRendererType = SceneRendererType.None;
            }

            if (!(SceneControl.Scene.CurrentCamera is LookAtCamera))
            {
                return;
            }
            Vertex max = GetMaximalSceneVertex();
            LookAtCamera camera = SceneControl.Scene.CurrentCamera as LookAtCamera;
            camera.Position = new Vertex(max.X, -max.X, max.Z);
            camera.Target = new Vertex(max.X / 2, 0, 0);
        }

        /// <summary>
        /// Iso right from behind clicked
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
        private void headerIconISORightBack_Click(object sender, EventArgs e)
        {
            SetIsoBackRight();
        }
        private void SetIsoBackRight()
        {
            if (SceneRenderingIsRunning)
            {
                CancelAllBackgroundWorker();
                _sceneRendererType = SceneRendererType.None;
            }

            if (!(SceneControl.Scene.CurrentCamera is LookAtCamera))
            {
                return;
            }

            Vertex min = GetMinimalSceneVertex();
            Vertex max = GetMaximalSceneVertex();
            LookAtCamera camera = SceneControl.Scene.CurrentCamera as LookAtCamera;
            camera.Position = new Vertex(min.X, max.X, max.Z);
            camera.Target = new Vertex(max.X / 2, 0, 0);
        }

        /// <summary>
        /// Checks if OpenGL graphics used by Sharp GL is NVIDIA or not
        /// because settings must be changed if it is not an NVIDIA
        /// </summary>
        /// <returns></returns>
        private bool IsNvidiaGraphicCard()
        {
            try
            {
                string description = string.Empty;
                using (var searcher = new ManagementObjectSearcher("SELECT * FROM Win32_DisplayConfiguration"))
                using (var results = searcher.Get())
                {
                    foreach (var process in results)
                    {
                        foreach (var pro in process.Properties)
                        {
                            if (pro.Name == "Description")
                            {
                                description = pro.Value.ToString();
                            }
                        }
                    }
                }

                if (description.ToLower().Contains("nvidia") || description.ToLower().Contains("geforce") || description.ToLower().Contains("quadro") || description.ToLower().Contains("titan"))
                {
                    return true;
                }
                return false;
            }
            catch(Exception ex)
            {
                _logger.Debug(ex, "Failed to swtich to software renderer for AMD/ATI grpahics");
            }
            return false;
        }

        private void DisableOpenGLSettings()
        {
            SceneControl.OpenGL.Disable(OpenGL.GL_LIGHTING);
            SceneControl.OpenGL.Disable(OpenGL.GL_LINE_SMOOTH);
            SceneControl.OpenGL.Disable(OpenGL.GL_POINT_SMOOTH);
            SceneControl.OpenGL.Disable(OpenGL.GL_POLYGON_SMOOTH);
            SceneControl.OpenGL.Disable(OpenGL.GL_BLEND);
            SceneControl.OpenGL.Disable(OpenGL.GL_COLOR_MATERIAL);
            SceneControl.OpenGL.Disable(OpenGL.GL_DEPTH_TEST);
            SceneControl.OpenGL.Disable(OpenGL.GL_NORMALIZE);
            SceneControl.OpenGL.Disable(OpenGL.GL_TEXTURE_2D);
            SceneControl.OpenGL.Disable(OpenGL.GL_CULL_FACE);
        }
        /// <summary>
        /// Set mode wireframe
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
        private void headerIconWireframeMode_Click(object sender, EventArgs e)
        {
            SetModeWireframe();
        }

        public void SetModeWireframe()
        {
            if (SceneRenderingIsRunning)
            {
                CancelAllBackgroundWorker();
                _sceneRendererType = SceneRendererType.None;
            }
            DisableOpenGLSettings();

            SceneControl.OpenGL.PolygonMode(OpenGL.GL_FRONT_AND_BACK, OpenGL.GL_LINE);

            // light
            foreach (Light light in GetAllSceneLights())
            {
                light.On = false;
            }

            // smooth shading
            SceneControl.OpenGL.ShadeModel(OpenGL.GL_SMOOTH);

            // point, line
            SceneControl.OpenGL.Enable(OpenGL.GL_LINE_SMOOTH);
            SceneControl.OpenGL.Enable(OpenGL.GL_POINT_SMOOTH);

            // anti aliasing
            if (!IsNvidiaGraphicCard())
            {
                SceneControl.OpenGL.Enable(OpenGL.GL_POLYGON_SMOOTH);
                SceneControl.OpenGL.Enable(OpenGL.GL_POLYGON_SMOOTH_HINT, OpenGL.GL_NICEST);
            }

            // blend mode
            SceneControl.OpenGL.Enable(OpenGL.GL_BLEND);
            SceneControl.OpenGL.BlendFunc(OpenGL.GL_SRC_ALPHA, OpenGL.GL_ONE_MINUS_SRC_ALPHA);
        }

        /// <summary>
        /// Set mode flat shading
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
        private void headerIconFlatMode_Click(object sender, EventArgs e)
        {
            SetModeFlatShading();
        }

        public void SetModeFlatShading()
        {
            if (SceneRenderingIsRunning)
            {
                CancelAllBackgroundWorker();
                _sceneRendererType = SceneRendererType.None;
            }
            DisableOpenGLSettings();

            SceneControl.OpenGL.Enable(OpenGL.GL_COLOR_MATERIAL);
            SceneControl.OpenGL.PolygonMode(OpenGL.GL_FRONT, OpenGL.GL_FILL);
            SceneControl.OpenGL.Enable(OpenGL.GL_CULL_FACE);
            SceneControl.OpenGL.CullFace(OpenGL.GL_BACK);
            SceneControl.OpenGL.Enable(OpenGL.GL_LIGHTING);
            SceneControl.OpenGL.LightModel(OpenGL.GL_LIGHT_MODEL_TWO_SIDE, 1.0f);
            SceneControl.OpenGL.LightModel(OpenGL.GL_LIGHT_MODEL_AMBIENT, SceneSettings.GlobalAmbientLight);

            // light
            foreach (Light light in GetAllSceneLights())
            {
                light.On = true;
            }

            // point, line
            SceneControl.OpenGL.Enable(OpenGL.GL_LINE_SMOOTH);
            SceneControl.OpenGL.Enable(OpenGL.GL_POINT_SMOOTH);

            // anti aliasing
            if (!IsNvidiaGraphicCard())
            {
                SceneControl.OpenGL.Enable(OpenGL.GL_POLYGON_SMOOTH);
                SceneControl.OpenGL.Enable(OpenGL.GL_POLYGON_SMOOTH_HINT, OpenGL.GL_NICEST);
            }

            // flat shading
            SceneControl.OpenGL.ShadeModel(OpenGL.GL_FLAT);

            // enables OpenGL depth test
            SceneControl.OpenGL.Enable(OpenGL.GL_DEPTH_TEST);

            // normalize normals
            SceneControl.OpenGL.Enable(OpenGL.GL_NORMALIZE);

            // texture
            SceneControl.OpenGL.Enable(OpenGL.GL_TEXTURE_2D);

            // blend mode
            SceneControl.OpenGL.Enable(OpenGL.GL_BLEND);
            SceneControl.OpenGL.BlendFunc(OpenGL.GL_SRC_ALPHA, OpenGL.GL_ONE_MINUS_SRC_ALPHA);
        }

        /// <summary>
        /// Set mode gouraud shading
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
        private void headerIconGouraudMode_Click(object sender, EventArgs e)
        {
            SetModeGouraudShading();
        }

        public void SetModeGouraudShading()
        {
            if (SceneRenderingIsRunning)
            {
                CancelAllBackgroundWorker();
                _sceneRendererType = SceneRendererType.None;
            }
            DisableOpenGLSettings();

            SceneControl.OpenGL.PolygonMode(OpenGL.GL_FRONT, OpenGL.GL_FILL);
            SceneControl.OpenGL.Enable(OpenGL.GL_CULL_FACE);
            SceneControl.OpenGL.CullFace(OpenGL.GL_BACK);
            SceneControl.OpenGL.Enable(OpenGL.GL_LIGHTING);
            SceneControl.OpenGL.LightModel(OpenGL.GL_LIGHT_MODEL_TWO_SIDE, 1.0f);
            SceneControl.OpenGL.LightModel(OpenGL.GL_LIGHT_MODEL_AMBIENT, SceneSettings.GlobalAmbientLight);
            foreach (Light light in GetAllSceneLights())
            {
                light.On = true;
            }

            // smooth shading
            SceneControl.OpenGL.ShadeModel(OpenGL.GL_SMOOTH);

            // enables OpenGL depth test
            SceneControl.OpenGL.Enable(OpenGL.GL_DEPTH_TEST);

            // normalize normals
            SceneControl.OpenGL.Enable(OpenGL.GL_NORMALIZE);

            // texture
            SceneControl.OpenGL.Enable(OpenGL.GL_TEXTURE_2D);

            // point, line
            SceneControl.OpenGL.Enable(OpenGL.GL_LINE_SMOOTH);
            SceneControl.OpenGL.Enable(OpenGL.GL_POINT_SMOOTH);

            // anti aliasing
            if (!IsNvidiaGraphicCard())
            {
                SceneControl.OpenGL.Enable(OpenGL.GL_POLYGON_SMOOTH);
                SceneControl.OpenGL.Enable(OpenGL.GL_POLYGON_SMOOTH_HINT, OpenGL.GL_NICEST);
            }

            // blend mode
            SceneControl.OpenGL.Enable(OpenGL.GL_BLEND);
            SceneControl.OpenGL.BlendFunc(OpenGL.GL_SRC_ALPHA, OpenGL.GL_ONE_MINUS_SRC_ALPHA);
        }

        /// <summary>
        /// Ray tracer clicked
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
        private void headerIconRayTracingMode_Click(object sender, EventArgs e)
        {
            var mouseEvent = e as MouseEventArgs;
            if (mouseEvent != null && mouseEvent.Button == MouseButtons.Right)
            {
                if (SceneRenderingIsRunning)
                {
                    CancelAllBackgroundWorker();
                    _sceneRendererType = SceneRendererType.None;
                }
                else
                {
                    headerIconRayTracingMode.BackgroundImage = Resources.pathtraceCont;
                    headerIconPathTracingMode.BackgroundImage = Resources.pathtrace;
                    _sceneRendererType = SceneRendererType.ContinuousRayTracer;
                    RayTrace(true, SceneControl.Width, SceneControl.Height);
                    return;
                }
            }
            else if (SceneRenderingIsRunning)
            {
                CancelAllBackgroundWorker();
                _sceneRendererType = SceneRendererType.None;
            }
            else
            {
                _sceneRendererType = SceneRendererType.SingleRayTracer;
                RayTrace(true, SceneControl.Width, SceneControl.Height);
            }

            headerIconPathTracingMode.BackgroundImage = Resources.pathtrace;
            headerIconRayTracingMode.BackgroundImage = Resources.raytrace;
        }

        public void RayTracePreview(int width, int height)
        {
            _logger.Info("Raytrace preview STARTED from OpenGL Framework");

            if (SceneRenderingIsRunning)
            {
                _logger.Info("Raytracing is running already - rendering and background workers will be STOPPED");

                CancelAllBackgroundWorker();
                _sceneRendererType = SceneRendererType.None;
            }
            else
            {
                 int backupMultiSampling = SceneSettings.MultiSampling;
                int backupImageHeight = SceneSettings.RayTracingImageHeight;
                int backupImageWidth = SceneSettings.RayTracingImageWidth;
                SceneSettings.MultiSampling = SceneSettings.PreviewMultiSampling;
                _sceneRendererType = SceneRendererType.SingleRayTracer;
                _logger.Info("Initialized raytracer settings and called raytracing method");

                RayTrace(true, width, height);

                SceneSettings.MultiSampling = backupMultiSampling;
                SceneSettings.RayTracingImageHeight = backupImageHeight;
                SceneSettings.RayTracingImageWidth = backupImageWidth;
            }
        }



        /// <summary>
        /// Path tracer clicked
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
        private void headerIconPathTracingMode_Click(object sender, EventArgs e)
        {
            var mouseEvent = e as MouseEventArgs;
            if (mouseEvent != null && mouseEvent.Button == MouseButtons.Right)
            {
                if (SceneRenderingIsRunning)
                {
                    CancelAllBackgroundWorker();
                    _sceneRendererType = SceneRendererType.None;
                }
                else
                {
                    headerIconPathTracingMode.BackgroundImage = Resources.pathtraceCont;
                    headerIconRayTracingMode.BackgroundImage = Resources.raytrace;
                    _sceneRendererType = SceneRendererType.ContinuousPathTracer;
                    PathTrace();
                    return;
                }
            }
            else if (SceneRenderingIsRunning)
            {
                CancelAllBackgroundWorker();
                _sceneRendererType = SceneRendererType.None;
            }
            else
            {
                _sceneRendererType = SceneRendererType.SinglePathTracer;
                PathTrace();
            }
            headerIconPathTracingMode.BackgroundImage = Resources.pathtrace;
            headerIconRayTracingMode.BackgroundImage = Resources.raytrace;
        }

        public bool MouseMovedCamera { get; set; }
        private DateTime _lastMouseMove = DateTime.Now;
        private int _samples = 24;

        /// <summary>
        /// The mouse start position
        /// </summary>
        private int _mouseStartX;
        private int _mouseStartY;

        /// <summary>
        /// Outline only the plane of the hovered element
        /// </summary>
        private const bool OutlinePlaneOnly = false;

        /// <summary>
        /// The string value of the element which was hit last time
        /// </summary>
        /// <value>
        /// The last hit scene element.
        /// </value>
        public string LastHitSceneElement { get; private set; }
        public bool IsRenderingToFile { get; set; }
        /// <summary>
        /// scene control mouse up
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="MouseEventArgs"/> instance containing the event data.</param>
        private void sceneControl_MouseUp(object sender, MouseEventArgs e)
        {
            if (_sceneRendererType == SceneRendererType.ContinuousPathTracer)
            {
                PathTrace();
            }
            else if (_sceneRendererType == SceneRendererType.ContinuousRayTracer)
            {
                RayTrace(true, SceneControl.Width, SceneControl.Height);
            }

            MouseMovedCamera = true;
        }

        /// <summary>
        /// scene control mouse move
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="MouseEventArgs"/> instance containing the event data.</param>
        private void sceneControl_MouseMove(object sender, MouseEventArgs e)
        {
            if (IsRenderingToFile)
            {
                return;
            }

            // get the different of the mouse and last mouse positions
            float dx = _mouseStartX - e.X;
            float dy = _mouseStartY - e.Y;
            Vertex offset = new Vertex();

            // update the camera if using a look at camera
            if (SceneControl.Scene.CurrentCamera is LookAtCamera camera)
            {
                // get the vector from the target to the position
                LookAtCamera dirVec = new LookAtCamera();
                dirVec.Position = new Vertex(camera.Position.X, camera.Position.Y, camera.Position.Z) -
                                  new Vertex(camera.Target.X, camera.Target.Y, camera.Target.Z);

                dirVec.Target = new Vertex(0, 0, 0);

                // for rotation
                if (e.Button == MouseButtons.Left)
                {
                    dx /= -SceneSettings.MouseCameraRotationZaxisExponent;
                    dy /= -SceneSettings.MouseCameraRotationXYaxisExponent;

                    // restrict angle
                    float angle1 = dy % 360.0f;
                    float angle2 = dx % 360.0f;

                    // first : perform rotation around x axis
                    dirVec.Position = new Vertex(dirVec.Position.X,
                        (float)(dirVec.Position.Y * Math.Cos(angle1) + dirVec.Position.Z * Math.Sin(angle1)),
                        (float)(-dirVec.Position.Y * Math.Sin(angle1) + dirVec.Position.Z * Math.Cos(angle1)));

                    // second : perform rotation around y axis
                    dirVec.Position = new Vertex(
                        (float)(dirVec.Position.X * Math.Cos(angle2) + dirVec.Position.Y * Math.Sin(angle2)),
                        (float)(-dirVec.Position.X * Math.Sin(angle2) + dirVec.Position.Y * Math.Cos(angle2)),
                        dirVec.Position.Z);

                    // finally update camera position
                    camera.Position = new Vertex(
                        dirVec.Position.X + camera.Target.X,
                        dirVec.Position.Y + camera.Target.Y,
                        dirVec.Position.Z + camera.Target.Z);
                }

                // for panning
                if (e.Button == MouseButtons.Right)
                {
                    dy /= SceneSettings.MouseCameraPanZaxisExponent;
                    dx /= SceneSettings.MouseCameraPanXYaxisExponent;

                    // restrict angle
                    float angle1 = dx % 360.0f;
                    float angle2 = dy % 360.0f;

                    // first : perform rotation around z axis
                    LookAtCamera zAxisPan = new LookAtCamera();

                    zAxisPan.Position = new Vertex(dirVec.Position.X, dirVec.Position.Y, dirVec.Position.Z);
                    zAxisPan.Position = new Vertex(zAxisPan.Position.X,
                        (float)(zAxisPan.Position.Y * Math.Cos(angle2) + zAxisPan.Position.Z * Math.Sin(angle2)),
                        (float)(-zAxisPan.Position.Y * Math.Sin(angle2) + zAxisPan.Position.Z * Math.Cos(angle2)));

                    // second : perform rotation around x axis
                    zAxisPan.Position = new Vertex(
                        (float)(zAxisPan.Position.X * Math.Cos(angle1) + zAxisPan.Position.Y * Math.Sin(angle1)),
                        (float)(-zAxisPan.Position.X * Math.Sin(angle1) + zAxisPan.Position.Y * Math.Cos(angle1)),
                        zAxisPan.Position.Z);

                    offset = dirVec.Position - zAxisPan.Position;
                    camera.Position += offset;
                    camera.Target = camera.Target + offset;
                }

                UpdateCameraLightPosition();

                _mouseStartX = e.X;
                _mouseStartY = e.Y;
            }

            labelMousePositionXY.Text = "X = " + e.X + " | Y = " + (SceneControl.Height - e.Y) + " | offset = " + offset;
        }

        /// <summary>
        /// scene control mouse down
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="MouseEventArgs"/> instance containing the event data.</param>
        private void sceneControl_MouseDown(object sender, MouseEventArgs e)
        {
            if (IsRenderingToFile)
            {
                return;
            }

            DeactivateSceneRenderEvents();
            if (SceneRenderingIsRunning)
            {
                CancelAllBackgroundWorker();
            }

            // set the mouse start position
            _mouseStartX = e.X;
            _mouseStartY = e.Y;
        }

        /// <summary>
        /// Scene control mouse double click.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="MouseEventArgs"/> instance containing the event data.</param>
        private void sceneControl_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            if (IsRenderingToFile)
            {
                return;
            }
        }

        /// <summary>
        /// Does a hit test by using the ray tracer.
        /// </summary>
        /// <returns></returns>
        public SceneElement DoHitTestWithRayTracer(int x, int y)
        {
            RayTracer rayTracer = new RayTracer(SceneControl.Width, SceneControl.Height, 1, 1, SceneControl.Scene.SceneContainer, SceneControl.Scene.CurrentCamera, SceneSettings.GlobalAmbientLight, SceneSettings.RayTracingBackColor);

            SceneElement result = rayTracer.DoHitTest(x, y);
            return result;
        }

        public string DoDeepBBoxHitTestWithRayTracer(int x, int y)
        {
            RayTracer rayTracer = new RayTracer(SceneControl.Width, SceneControl.Height, 1, 1, SceneControl.Scene.SceneContainer, SceneControl.Scene.CurrentCamera, SceneSettings.GlobalAmbientLight, SceneSettings.RayTracingBackColor);

            string result = rayTracer.DoBBoxHitTest(x, y);
            return result;
        }

        public string GetIdUsingHitTestWithRayTracer(int x, int y)
        {
            SceneElement element = DoHitTestWithRayTracer(x, y);
            if (element == null)
            {
                return string.Empty;
            }

            try
            {
                return element.Name;
            }
            catch(Exception)
            {
                return string.Empty;
            }
        }

        public string DoHitTest(MouseEventArgs e)
        {
            var hittedElements = SceneControl.Scene.DoHitTest(e.X, e.Y);
            double smallestDistance = Double.MaxValue;

            foreach (var element in hittedElements)
            {
                if (element is PolygonContainer container)
                {
                    foreach (var polygon in container.Polygons)
                    {
                        foreach (var vertex in polygon.Vertices)
                        {
                            double distance = Math.Sqrt(
                                Math.Pow(SceneControl.Scene.CurrentCamera.Position.X - vertex.X, 2) +
                                Math.Pow(SceneControl.Scene.CurrentCamera.Position.Y - vertex.Y, 2) +
                                Math.Pow(SceneControl.Scene.CurrentCamera.Position.Z - vertex.Z, 2));
                            if (distance < smallestDistance)
                            {
                                smallestDistance = distance;
                                LastHitSceneElement = container.Name;
                            }
                        }
                    }
                }
                else if (element is PolygonExtension polygon)
                {
                    foreach (var vertex in polygon.Vertices)
                    {
                        double distance = Math.Sqrt(
                            Math.Pow(SceneControl.Scene.CurrentCamera.Position.X - vertex.X, 2) +
                            Math.Pow(SceneControl.Scene.CurrentCamera.Position.Y - vertex.Y, 2) +
                            Math.Pow(SceneControl.Scene.CurrentCamera.Position.Z - vertex.Z, 2));
                        if (distance < smallestDistance)
                        {
                            smallestDistance = distance;
                            LastHitSceneElement = polygon.Name;
                        }
                    }
                }
            }

            return LastHitSceneElement;
        }

        /// <summary>
        /// scene control mouse wheel
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="MouseEventArgs"/> instance containing the event data.</param>
        private void sceneControl_MouseWheel(object sender, MouseEventArgs e)
        {
            if (IsRenderingToFile)
            {
                return;
            }
            CancelAllBackgroundWorker();

            double scrollValue = e.Delta / (double)SceneSettings.MouseCameraWheelExponent;

            if (SceneControl.Scene.CurrentCamera is LookAtCamera cameraPerspective)
            {
                Vertex offset = new Vertex((float)scrollValue, (float)scrollValue, (float)scrollValue);
                cameraPerspective.Position = cameraPerspective.Position +
                                             offset * (cameraPerspective.Target - cameraPerspective.Position);
            }

            if (_sceneRendererType == SceneRendererType.ContinuousRayTracer)
            {
                if (!_rayTracingWorker.IsBusy || !_rayTracingWorker.CancellationPending)
                {
                    RayTrace(true, SceneControl.Width, SceneControl.Height);
                }
            }
            else if (_sceneRendererType == SceneRendererType.ContinuousPathTracer)
            {
                if (!_pathTracingWorker.IsBusy || !_pathTracingWorker.CancellationPending)
                {
                    PathTrace();
                }
            }

            // update glow light to middle/center of the trackball
            UpdateCameraLightPosition();

            MouseMovedCamera = true;

            return;
        }
        
        private readonly TimeSpan _hitTestInterval = new TimeSpan(0, 0, 0, 0, 100);

        /// <summary>
        /// Handles the MouseMove event of the SceneControlExtension control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="MouseEventArgs"/> instance containing the event data.</param>
        public void OnMouseMove(object sender, MouseEventArgs e)
        {
            // when pressing the left mouse button, use the performance for camera to look around
            if (e.Button == MouseButtons.Left)
            {
                return;
            }

            // when pressing the right mouse button, use the performance for moving the camera
            if (e.Button == MouseButtons.Right)
            {
                return;
            }

            if (IsRenderingToFile)
            {
                return;
            }

            if (SceneRenderingIsRunning)
            {
                return;
            }

            // if not, check if a hit occured, if so then do hittest
            if (HoveredElement == null)
            {
                return;
            }

            if (DateTime.Now - _lastMouseMove < _hitTestInterval)
            {
                return;
            }

            _lastMouseMove = DateTime.Now;

            SceneElement hitElement = DoHitTestWithRayTracer(e.X, e.Y);

            HoveredElement.Children.Clear();

            if (hitElement == null)
            {
                return;
            }

            if (hitElement is PolygonContainer || hitElement is PolygonExtension)
            {
                // change name for matching with the models tree view node
                string matchingElementName = hitElement.Name;

                if (matchingElementName.Contains("_Top"))
                {
                    matchingElementName = matchingElementName.Substring(0, matchingElementName.Length - 4);
                }
                else if (matchingElementName.Contains("_Bottom"))
                {
                    matchingElementName = matchingElementName.Substring(0, matchingElementName.Length - 7);
                }
                else if (matchingElementName.Contains("_Edge"))
                {
                    matchingElementName = matchingElementName.Substring(0, matchingElementName.Length - 5);
                }
                // change name for obj files with matrix "1234:toplevelname" for matching with models tree view node
                else if (matchingElementName.Contains("obj:") && matchingElementName.Split(':').Length > 3)
                {
                    matchingElementName = matchingElementName.Split(':').ElementAt(3);
                }

                // PLANES - MOD: outline plane AND plane for textured planes which must be triangulated because 
                // of having a non convex shapes
                PolygonExtension element = hitElement as PolygonExtension;
                if (element != null && element.IsTriangulated)
                {
                    SetHoveredElementOutlineTriangulated(element);
                }
                else
                {
                    SetHoveredElementOutline(element);
                }
            }
            else if (hitElement is SphereExtension)
            {
                // get original unchanged name from hitelement 
                SphereExtension sphere = GetSphereExtensionByName(hitElement.Name);
                SetHoveredElementOutline(sphere);
            }
            else if (hitElement is ObjContainer)
            {
                // get original unchanged name from hitelement 
                ObjContainer objContainer = GetObjContainerByName(hitElement.Name);
            }
        }

        /// <summary>
        /// Gets the sphere extension by.
        /// </summary>
        /// <param name="name">The name.</param>
        /// <returns></returns>
        public SphereExtension GetSphereExtensionByName(string name)
        {
            foreach (var element in SceneControl.Scene.SceneContainer.Traverse<SphereExtension>())
            {
                SphereExtension sphere = element as SphereExtension;
                if (sphere != null && sphere.Name == name)
                {
                    return sphere;
                }
            }

            return null;
        }

        /// <summary>
        /// Gets the obj container by.
        /// </summary>
        /// <param name="name">The name.</param>
        /// <returns></returns>
        public ObjContainer GetObjContainerByName(string name)
        {
            foreach (var element in SceneControl.Scene.SceneContainer.Traverse<ObjContainer>())
            {
                ObjContainer objContainer = element as ObjContainer;
                if (objContainer != null && objContainer.Name == name)
                {
                    return objContainer;
                }
            }

            return null;
        }

        /// <summary>
        /// Sets the hovered element outline.
        /// </summary>
        /// <param name="polygon">The polygon.</param>
        private void SetHoveredElementOutline(PolygonExtension polygon)
        {
            if (polygon == null)
            {
                return;
            }

            // first: draw the mesh itself
            for (int i = 0; i < polygon.Vertices.Count - 1; i++)
            {
                Line line = new Line
                {
                    Start = polygon.Vertices.ElementAt(i),
                    End = polygon.Vertices.ElementAt(i + 1),
                    LineWidth = 1,
                    Color = new GLColor(1.0f, 0, 0, 1.0f)
                };

                line.IsEnabled = true;
                line.Name = "HitOutline";
                Line outlineLine = line;
                HoveredElement.AddChild(outlineLine);
            }

            // not forgetting to draw the line between the first and last points
            Line lastOutlineLine = new Line {Start = polygon.Vertices.Last(), End = polygon.Vertices.First(), LineWidth = 1, Color = new GLColor(1.0f, 0, 0, 1.0f)};
            lastOutlineLine.IsEnabled = true;
            lastOutlineLine.Name = "HitOutline";
            HoveredElement.AddChild(lastOutlineLine);

            // restore DefaultTexture because surface has been destroyed : race condition between loading scene and textures
            // need dummy texture because otherwise animation of acrylic won't work anymore
            ForcePushingDefaultTexture();
        }

        /// <summary>
        /// Sets the hovered element mesh.
        /// </summary>
        /// <param name="sphere">The sphere.</param>
        private void SetHoveredElementOutline(SphereExtension sphere)
        {
            Vertex[] vertices = sphere.GetSphereVertices();

            // first: draw the sphere as round mesh itself
            for (int i = 0; i < vertices.Count() - 1; i++)
            {
                Line line = new Line
                {
                    Start = vertices.ElementAt(i),
                    End = vertices.ElementAt(i + 1),
                    LineWidth = 0.1f,
                    Color = new GLColor(1.0f, 0, 0, 1.0f)
                };

                line.IsEnabled = true;
                line.Name = "HitOutline";
                Line outlineLine = line;
                HoveredElement.AddChild(outlineLine);
            }

            // restore DefaultTexture because surface has been destroyed : race condition between loading scene and textures
            // need dummy texture because otherwise animation of acrylic won't work anymore
            ForcePushingDefaultTexture();
        }

        /// <summary>
        /// Sets the hovered element outline triangulated.
        /// </summary>
        /// <param name="polygon">The polygon.</param>
        private void SetHoveredElementOutlineTriangulated(PolygonExtension polygon)
        {
            if (polygon.NonTriagulatedVertices == null)
            {
                return;
            }
            for (int i = 0; i < polygon.NonTriagulatedVertices.Count - 1; i++)
            {
                Line line = new Line
                {
                    Start = polygon.NonTriagulatedVertices.ElementAt(i),
                    End = polygon.NonTriagulatedVertices.ElementAt(i + 1),
                    LineWidth = 1,
                    Color = new GLColor(1.0f, 0, 0, 1.0f)
                };

                line.IsEnabled = true;
                line.Name = "HitOutline";
                Line outlineLine = line;
                HoveredElement.AddChild(outlineLine);
            }

            // not forgetting to draw the line between the first and last points
            Line lastOutlineLine = new Line { Start = polygon.NonTriagulatedVertices.Last(), End = polygon.NonTriagulatedVertices.First(), LineWidth = 1, Color = new GLColor(1.0f, 0, 0, 1.0f) };

            lastOutlineLine.IsEnabled = true;
            lastOutlineLine.Name = "HitOutline";
            HoveredElement.AddChild(lastOutlineLine);

            // restore DefaultTexture because surface has been destroyed : race condition between loading scene and textures
            // need dummy texture because otherwise animation of acrylic won't work anymore
            ForcePushingDefaultTexture();
        }
        #region Path Tracing

        /// <summary>
        /// display pixels
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="args">The <see cref="RenderEventArgs"/> instance containing the event data.</param>
        private void DisplayPathTracer(object sender, RenderEventArgs args)
        {
            SceneControl.OpenGL.DrawPixels(_pathTracerEffect.Width, _pathTracerEffect.Height, OpenGL.GL_RGB,
                _pathTracerImagePixels.Values.ToArray());
        }

        private PathTracer _pathTracerEffect;

        private BackgroundWorker _pathTracingWorker;

        private ConcurrentDictionary<int, byte> _pathTracerImagePixels;

        /// <summary>
        /// path tracing
        /// </summary>
        private void PathTrace()
        {
            SceneRenderingIsRunning = true;
            DeactivateSceneRenderEvents();

            _tracingCancellationTokenSource = new CancellationTokenSource();
            _tracingParallelOptions.CancellationToken = _tracingCancellationTokenSource.Token;

            // stopwatch
            _renderingStopwatch.Restart();
            labelInformation.Text = "Path Tracer has started ...";

            _pathTracerEffect = new PathTracer(SceneControl.Width, SceneControl.Height, SceneSettings.MaxRecursionDepth,
                _samples, SceneControl.Scene.SceneContainer, SceneControl.Scene.CurrentCamera,
                PathTracer.RandomAlgorithmType.Jenkins96, SceneSettings.GlobalAmbientLight);

            int size = _pathTracerEffect.Width * _pathTracerEffect.Height * 3;
            _pathTracerImagePixels = new ConcurrentDictionary<int, byte>();

            for (int i = 0; i < size; i++)
            {
                byte addValue = 0x00;
                _pathTracerImagePixels.TryAdd(i, addValue);
            }

            // start parallel thread
            try
            {
                _pathTracingWorker.RunWorkerAsync();
            }
            catch (InvalidOperationException ex)
            {
                _logger.Info("Pathtracing background worker cannot be started - maybe previous process still running");
                _logger.Debug(ex, "Pathtracing background worker cannot be started - maybe previous process still running");
                return;
            }

            // set render event handler
            SceneControl.OpenGL.Enable(OpenGL.GL_BLEND);
            SceneControl.OpenGL.BlendFunc(OpenGL.GL_SRC_ALPHA, OpenGL.GL_ONE_MINUS_SRC_ALPHA);

            SceneControl.OpenGLDraw += DisplayPathTracer;
        }

        private void backgroundWorkerPathTracer_DoWork(object sender, DoWorkEventArgs e)
        {
            BackgroundWorker worker = sender as BackgroundWorker;

            if (SceneSettings.IsUsingMultiThreading)
            {
                try
                {
                    Parallel.For(0, _pathTracerEffect.Height, _tracingParallelOptions, i =>
                    {
                        if ((worker != null) && worker.CancellationPending)
                        {
                            e.Cancel = true;
                            return;
                        }

                        if (i >= _pathTracerEffect.Height)
                        {
                            return;
                        }

                        byte[] pixels = _pathTracerEffect.RenderLine(i);

                        int index = _pathTracerImagePixels.Count - 3 * _pathTracerEffect.Width * (i + 1);
                        for (int j = 0; j < _pathTracerEffect.Width * 3; j++)
                        {
                            _pathTracerImagePixels.TryUpdate(index + j, pixels[j], 0x00);
                        }
                    });
                }
                catch (OperationCanceledException)
                {
                }
            }
            else
            {
                for (int i = 0; i < _pathTracerEffect.Height; i++)
                {
                    if ((worker != null) && worker.CancellationPending)
                    {
                        e.Cancel = true;
                        return;
                    }

                    if (i >= _pathTracerEffect.Height)
                    {
                        return;
                    }

                    byte[] pixels = _pathTracerEffect.RenderLine(i);

                    int index = _pathTracerImagePixels.Count - 3 * _pathTracerEffect.Width * (i + 1);
                    for (int j = 0; j < _pathTracerEffect.Width * 3; j++)
                    {
                        _pathTracerImagePixels.TryUpdate(index + j, pixels[j], 0x00);
                    }
                }
            }
        }

        private void backgroundWorkerPathTracer_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            SceneRenderingIsRunning = false;
            _renderingStopwatch.Stop();
            labelInformation.Text = "Path Tracer is done | " + _renderingStopwatch.Elapsed;
        }

        #endregion

        #region Ray Tracing

        private BackgroundWorker _rayTracingWorker;

        /// <summary>
        /// Gets or sets a value indicating whether [scene is tracing].
        /// </summary>
        /// <value>
        ///   <c>true</c> if [scene is tracing]; otherwise, <c>false</c>.
        /// </value>
        public bool SceneRenderingIsRunning { get; set; }

        /// <summary>
        /// Number of lines rendered by the multithreaded ray tracer.
        /// </summary>
        public int RayTracingProgress = 0;

        private RayTracer _rayTracerEffect;

        public int RayTracerHeight => _rayTracerEffect.Height;

        /// <summary>
        /// display pixels
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="args">The <see cref="RenderEventArgs"/> instance containing the event data.</param>
        private void DisplayRayTracer(object sender, RenderEventArgs args)
        {
            SceneControl.OpenGL.DrawPixels(_rayTracerEffect.Width, _rayTracerEffect.Height, OpenGL.GL_RGB,
                _rayTracerImagePixels.Values.ToArray());
        }

        private ConcurrentDictionary<int, byte> _rayTracerImagePixels;

        /// <summary>
        /// Rays the tracing.
        /// </summary>
        /// <param name="useOpenGL">if set to <c>true</c> [use open gl].</param>
        /// <param name="width">The width.</param>
        /// <param name="height">The height.</param>
        public void RayTrace(bool useOpenGL, int width, int height)
        {
            SceneRenderingIsRunning = true;
            DeactivateSceneRenderEvents();
            // reset render progress bar
            RayTracingProgress = 0;
            _tracingCancellationTokenSource = new CancellationTokenSource();
            _tracingParallelOptions.CancellationToken = _tracingCancellationTokenSource.Token;

            // stopwatch
            _renderingStopwatch.Restart();
            labelInformation.Text = "Ray Tracer has started ...";

            // create ray tracer
            _logger.Info("Initialize RayTrayer object by using scene setting values");
            _rayTracerEffect = new RayTracer(width, height, SceneSettings.MaxRecursionDepth,
                SceneSettings.MultiSampling, SceneControl.Scene.SceneContainer, SceneControl.Scene.CurrentCamera, SceneSettings.GlobalAmbientLight, SceneSettings.RayTracingBackColor);
            _logger.Info("Initialize concurrent dictionary for image pixels and fill with byte");
            int size = _rayTracerEffect.Width * _rayTracerEffect.Height * 3;
            _rayTracerImagePixels = new ConcurrentDictionary<int, byte>();
            for (int i = 0; i < size; i++)
            {
                byte addValue = 0x00;
                _rayTracerImagePixels.TryAdd(i, addValue);
            }

            // start parallel thread
            _logger.Info("Run async raytracing background worker");
            if (_rayTracingWorker.CancellationPending)
            {
                labelInformation.Text = "Ray Tracer has started ... (stopping previous raytracing process)";
            }

            try
            {
                _rayTracingWorker.RunWorkerAsync();
            }
            catch (Exception ex)
            {
                _logger.Info("Raytracing background worker cannot be started - maybe previous process still running");
                _logger.Debug(ex, "Raytracing background worker cannot be started - maybe previous process still running");
                return;
            }

            // set render event handler
            _logger.Info("Add 'raytracing' eventhandler to OpenGLDraw method");
            if (useOpenGL)
            {
                PrepareRayTracingPreviewWithDefaultTexture();
                SceneControl.OpenGLDraw += DisplayRayTracer;
            }
        }

        /// <summary>
        /// Handles the DoWork event of the backgroundWorkerRayTracer control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="DoWorkEventArgs"/> instance containing the event data.</param>
        private void backgroundWorkerRayTracer_DoWork(object sender, DoWorkEventArgs e)
        {
            BackgroundWorker worker = sender as BackgroundWorker;

            if (SceneSettings.IsUsingMultiThreading)
            {
                try
                {
                    _logger.Info("Run async raytracing parallel FOR loop (multithreaded raytracing)");
                    Parallel.For(0, _rayTracerEffect.Height, _tracingParallelOptions, i =>
                    {
                        if ((worker != null) && worker.CancellationPending)
                        {
                            e.Cancel = true;
                            return;
                        }

                        if (i >= _rayTracerEffect.Height)
                        {
                            return;
                        }

                        // calculate Pixels and Update progress
                        byte[] pixels = _rayTracerEffect.RenderLine(i);
                        int index = _rayTracerImagePixels.Count - 3 * _rayTracerEffect.Width * (i + 1);
                        for (int j = 0; j < _rayTracerEffect.Width * 3; j++)
                        {
                            _rayTracerImagePixels.TryUpdate(index + j, pixels[j], 0x00);
                        }

                        Interlocked.Increment(ref RayTracingProgress);
                    });
                }
                catch (Exception ex)
                {
                    _logger.Info("Multithreaded raytracing did not complete - image file is not written");
                    _logger.Debug(ex, "Multithreaded raytracing did not complete - image file is not written");
                    return;
                }
            }
            else
            {
                _logger.Info("Run raytracing FOR loop (singlethreaded raytracing)");
                for (int i = 0; i < _rayTracerEffect.Height; i++)
                {
                    if ((worker != null) && worker.CancellationPending)
                    {
                        e.Cancel = true;
                        return;
                    }

                    if (i >= _rayTracerEffect.Height)
                    {
                        return;
                    }

                    // calculate Pixels and Update progress
                    byte[] pixels = _rayTracerEffect.RenderLine(i);
                    int index = _rayTracerImagePixels.Count - 3 * _rayTracerEffect.Width * (i + 1);
                    for (int j = 0; j < _rayTracerEffect.Width * 3; j++)
                    {
                        _rayTracerImagePixels.TryUpdate(index + j, pixels[j], 0x00);
                    }
                }
            }

            // save images to files
            SaveImageToFile(SceneSettings.RayTracingImage, _rayTracerEffect.Width, _rayTracerEffect.Height);
        }

        /// <summary>
        /// Backgrounds the worker ray tracer run worker completed.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="RunWorkerCompletedEventArgs"/> instance containing the event data.</param>
        private void backgroundWorkerRayTracer_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            _logger.Info("Raytracing background worker reports 'process COMPLETED'");
            SceneRenderingIsRunning = false;
            IsRenderingToFile = false;
            _renderingStopwatch.Stop();
            labelInformation.Text = "Ray Tracer is done | " + _renderingStopwatch.Elapsed;
        }

        /// <summary>
        /// save images
        /// </summary>
        private void SaveImageToFile(string filepath, int width, int height)
        {
            _logger.Info("Writing image file of raytracing result STARTED");
            try
            {
                // Create a Bitmap object from the data array.
                using (Bitmap image = new Bitmap(width, height))
                {
                    for (int y = 0; y < height; y++)
                    {
                        for (int x = 0; x < width; x++)
                        {
                            int index = 3 * width * y + 3 * x;
                            Color pixel = Color.FromArgb(_rayTracerImagePixels[index], _rayTracerImagePixels[index + 1],
                                _rayTracerImagePixels[index + 2]);
                            image.SetPixel(x, y, pixel);
                        }
                    }

                    image.RotateFlip(RotateFlipType.Rotate180FlipX);

                    // Add text
                    using (Graphics graphics = Graphics.FromImage(image))
                    {
                        graphics.DrawString(SceneSettings.TextOnImage, SceneSettings.TextOnImageFont,
                            SceneSettings.TextOnImageColor, SceneSettings.TextOnImageOffset);
                    }

                    // Save image to file
                    image.Save(filepath, SceneSettings.RayTracingImageFormat);
                }
            }
            catch (Exception ex)
            {
                _logger.Info("Writing image file of raytracing result FAILED");
                _logger.Debug(ex, "Writing image file of raytracing result FAILED");
            }

            _logger.Info("Writing image file of raytracing result COMPLETED");
        }

        /// <summary>
        /// Stop raytracing for called extern
        /// </summary>
        public void StopRaytracing()
        {
            CancelAllBackgroundWorker();
        }
        #endregion

    }
}
