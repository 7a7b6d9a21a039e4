/*
 * Drives ray-traced output for the form. UI handlers pick the render resolution, multisampling,
 * threading, output folder and file name, write them into SceneControlExtension.SceneSettings and
 * AppSettings, and start or stop a live preview. Stereo output runs on background workers. Each
 * one renders a left image, shifts the camera sideways by the gap, renders a right image, and
 * restores the camera and settings. It then merges the pair into an anaglyph, or into two fisheye
 * views joined side by side. The shared flags IsRenderingToFile and _previewRenderingIsRunning
 * gate the preview and resolution handlers, and the workers render at the _stereoscopicWidth and
 * _stereoscopicHeight that SwitchScreenFormat last stored.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Threading.Tasks;
using System.Windows.Forms;
using CoreExtension.ImageFilter;
using static CoreExtension.ImageFilter.Anaglyph;
using SharpGL;
using SharpGL.SceneGraph;
using SharpGL.SceneGraph.Cameras;
using Point = System.Drawing.Point;

namespace PelvaTor
{
  public partial class PelvaTor : Form
  {
    /// <summary>
    /// Lets the user pick one logo image. On OK the path is kept in _companyLogoPath and the logo
    /// switch is turned on; Cancel leaves both untouched.
    /// </summary>
    private void buttonSelectCompanyLogo_Click(object sender, EventArgs e)
    {
      var f = new OpenFileDialog {
        Multiselect = false, Filter = "Image files(*.jpg, *.jpeg, *.png) | *.jpg; *.jpeg; *.png"
      };
      if (f.ShowDialog() == DialogResult.OK) {
        _companyLogoPath = f.FileName;
        switchButtonCompanyLogoOnImage.Value = true;
      }
    }

    /// <summary>
    /// Starts a file render through the given camera at the size held in SceneSettings.
    /// IsRenderingToFile is raised first, so the preview and resolution handlers refuse to act from
    /// then on. The workers wait on SceneRenderingIsRunning after this returns. _currentHeight
    /// takes the output height here, while the preview uses the control height instead.
    /// </summary>
    private void RaytraceToFile(Camera currentCamera)
    {
      SceneControlExtension.IsRenderingToFile = true;
      SceneControlExtension.SceneControl.Scene.CurrentCamera = currentCamera;

      _currentHeight = SceneControlExtension.SceneSettings.RayTracingImageHeight;
      SceneControlExtension.RayTrace(false,
        SceneControlExtension.SceneSettings.RayTracingImageWidth,
        SceneControlExtension.SceneSettings.RayTracingImageHeight);
    }


    /// <summary>
    /// Starts the interactive preview ray tracing, or stops it if it is already running.
    /// </summary>
    private void buttonQuickPreview_Click(object sender, EventArgs e)
    {
      // A preview may neither start nor stop while a file render holds the scene.
      if (SceneControlExtension.IsRenderingToFile) return;
      _logger.Info(MultiLang.ml.ml_string(327, "Button 'quick preview' event recognized"));

      //synchronize the two rendering states
      if (!SceneControlExtension.SceneRenderingIsRunning) _previewRenderingIsRunning = false;
      // A preview that ended by itself leaves the flag set. The line above clears it, so this
      // click starts a new preview instead of stopping one that has already finished.
      if (_previewRenderingIsRunning) {
        //to stop a running preview rendering process, simply call StopRaytracing()
        SceneControlExtension.StopRaytracing();
        _previewRenderingIsRunning = false;
      } else {
        ProcessMessageOnFooterPanel(MultiLang.ml.ml_string(170, "Preview Rendering is running"));
        _previewRenderingIsRunning = true;
        _logger.Info(MultiLang.ml.ml_string(328, "Raytrace preview STARTED from PelvaTor user interface"));
        SceneControlExtension.ForcePushingDefaultTexture();

        // The preview renders at the control's own pixel size, so that height becomes the current
        // height.
        _currentHeight = SceneControlExtension.Height;

        SceneControlExtension.RayTracePreview(SceneControlExtension.Width,
          SceneControlExtension.Height);
      }
    }

    /// <summary>
    /// Returns false and does nothing while a file render runs, which callers treat as "leave the
    /// scene alone". Otherwise it stops a running preview and a running benchmark. It returns true
    /// even when nothing was running.
    /// </summary>
    private bool StopPreviewRendering()
    {
      if (SceneControlExtension.IsRenderingToFile) return false;
      if (_previewRenderingIsRunning) {
        _logger.Info(MultiLang.ml.ml_string(329, "Preview rendering process STOPPED"));
        SceneControlExtension.StopRaytracing();
        _previewRenderingIsRunning = false;
      }

      if (_benchmarkIsRunning) StopBenchmark();
      return true;
    }

    private void switchButtonUseMulticore_ValueChanged(object sender, EventArgs e)
    {
      SceneControlExtension.SceneSettings.IsUsingMultiThreading = switchButtonUseMulticore.Value;
    }

    private void comboBoxMultisampleValue_SelectedIndexChanged(object sender, EventArgs e)
    {
      // Items are matched by reference against the five known combo items. Any other selection
      // leaves MultiSampling at its previous value.
      if (comboBoxMultisampleValue.SelectedItem == comboItemAAOff)
        SceneControlExtension.SceneSettings.MultiSampling = 1;
      else if (comboBoxMultisampleValue.SelectedItem == comboItemAA2x)
        SceneControlExtension.SceneSettings.MultiSampling = 2;
      else if (comboBoxMultisampleValue.SelectedItem == comboItemAA4x)
        SceneControlExtension.SceneSettings.MultiSampling = 4;
      else if (comboBoxMultisampleValue.SelectedItem == comboItemAA8x)
        SceneControlExtension.SceneSettings.MultiSampling = 8;
      else if (comboBoxMultisampleValue.SelectedItem == comboItemAA16x)
        SceneControlExtension.SceneSettings.MultiSampling = 16;
    }

    /// <summary>
    /// A resolution change first stops any preview or benchmark, and is ignored entirely during a
    /// file render. The sender check lets only the render resolution combo re-lay out the view.
    /// </summary>
    private void comboBoxImageResolution_SelectedIndexChanged(object sender, EventArgs e)
    {
      if (!StopPreviewRendering()) return;
      if (!sender.Equals(comboBoxRenderResolution)) return;
      SwitchScreenFormat();
    }

    /// <summary>
    /// Sizes and centres the scene control inside panel3DContent for the chosen format, and stores
    /// the output and stereo sizes. Dock is cleared first because a docked control's size follows
    /// its parent. Width and height are then reset to the panel's, so an unmatched item leaves the
    /// control at panel size, undocked.
    /// </summary>
    private void SwitchScreenFormat()
    {
      SceneControlExtension.Dock = DockStyle.None;
      SceneControlExtension.Height = panel3DContent.Height;
      SceneControlExtension.Width = panel3DContent.Width;

      #region view preview size

      // In preview mode the output size equals the on-screen size. With Cardboard the control
      // takes half the panel width and stays centred and undocked; otherwise it fills the panel.
      // Example: a 1000x600 panel with Cardboard gives width 500 at x 250.
      if (comboBoxRenderResolution.SelectedItem == comboItemSizePreview) {
        SceneControlExtension.Width = checkBoxActiveCardboard.Checked
          ? (int)(panel3DContent.Width * 0.5)
          : panel3DContent.Width;
        SceneControlExtension.Location = new Point((panel3DContent.Width - SceneControlExtension.Width) / 2, 0);
        SceneControlExtension.Dock = checkBoxActiveCardboard.Checked ? DockStyle.None : DockStyle.Fill;

        // Only AppSettings receives the output size here, as in every branch below.
        AppSettings.RayTracingImageWidth = SceneControlExtension.Width;
        AppSettings.RayTracingImageHeight = SceneControlExtension.Height;

        _stereoscopicWidth = SceneControlExtension.Width;
        _stereoscopicHeight = SceneControlExtension.Height;
      }

      #endregion view preview size

      #region 3:4

      // The 4:3 branches derive width from the panel height using integer division. A height of
      // 600 gives 600/3*4 = 800, or 400 with Cardboard, and a panel width of 1000 centres it at x
      // 100. Height stays at the panel height. The stereo width is halved with Cardboard, so the
      // two eye images placed side by side by Combine make up the full output width.
      if (comboBoxRenderResolution.SelectedItem == comboItemSize800x640) {
        SceneControlExtension.Width = checkBoxActiveCardboard.Checked
          ? (int)(panel3DContent.Height / 3 * 4 * 0.5)
          : panel3DContent.Height / 3 * 4;
        SceneControlExtension.Location = new Point((panel3DContent.Width - SceneControlExtension.Width) / 2, 0);

        AppSettings.RayTracingImageWidth = 800;
        AppSettings.RayTracingImageHeight = 640;

        _stereoscopicWidth = checkBoxActiveCardboard.Checked ? 400 : 800;
        _stereoscopicHeight = 640;
      }

      if (comboBoxRenderResolution.SelectedItem == comboItemSize1280x1024) {
        SceneControlExtension.Width = checkBoxActiveCardboard.Checked
          ? (int)(panel3DContent.Height / 3 * 4 * 0.5)
          : panel3DContent.Height / 3 * 4;
        SceneControlExtension.Location = new Point((panel3DContent.Width - SceneControlExtension.Width) / 2, 0);

        AppSettings.RayTracingImageWidth = 1280;
        AppSettings.RayTracingImageHeight = 1024;

        _stereoscopicWidth = checkBoxActiveCardboard.Checked ? 640 : 1280;
        _stereoscopicHeight = 1024;
      }

      if (comboBoxRenderResolution.SelectedItem == comboItemSize1920x1440) {
        SceneControlExtension.Width = checkBoxActiveCardboard.Checked
          ? (int)(panel3DContent.Height / 3 * 4 * 0.5)
          : panel3DContent.Height / 3 * 4;
        SceneControlExtension.Location = new Point((panel3DContent.Width - SceneControlExtension.Width) / 2, 0);

        AppSettings.RayTracingImageWidth = 1920;
        AppSettings.RayTracingImageHeight = 1440;

        _stereoscopicWidth = checkBoxActiveCardboard.Checked ? 960 : 1920;
        _stereoscopicHeight = 1440;
      }

      if (comboBoxRenderResolution.SelectedItem == comboItemSize3840x2880) {
        SceneControlExtension.Width = checkBoxActiveCardboard.Checked
          ? (int)(panel3DContent.Height / 3 * 4 * 0.5)
          : panel3DContent.Height / 3 * 4;
        SceneControlExtension.Location = new Point((panel3DContent.Width - SceneControlExtension.Width) / 2, 0);

        AppSettings.RayTracingImageWidth = 3840;
        AppSettings.RayTracingImageHeight = 2880;

        _stereoscopicWidth = checkBoxActiveCardboard.Checked ? 1920 : 3840;
        _stereoscopicHeight = 2880;
      }

      #endregion 3:4

      #region 16:9

      // The 16:9 branches follow the same pattern, and division truncates before multiplying. A
      // height of 600 gives 600/9*16 = 66*16 = 1056, or 528 with Cardboard. With a 1000-wide panel
      // the centring then gives x = -28, so the control overhangs both edges.
      if (comboBoxRenderResolution.SelectedItem == comboItemSize800x450) {
        SceneControlExtension.Width = checkBoxActiveCardboard.Checked
          ? (int)(panel3DContent.Height / 9 * 16 * 0.5)
          : panel3DContent.Height / 9 * 16;
        SceneControlExtension.Location = new Point((panel3DContent.Width - SceneControlExtension.Width) / 2, 0);

        AppSettings.RayTracingImageWidth = 800;
        AppSettings.RayTracingImageHeight = 450;

        _stereoscopicWidth = checkBoxActiveCardboard.Checked ? 400 : 800;
        _stereoscopicHeight = 450;
      }

      if (comboBoxRenderResolution.SelectedItem == comboItemSize1280x720) {
        SceneControlExtension.Width = checkBoxActiveCardboard.Checked
          ? (int)(panel3DContent.Height / 9 * 16 * 0.5)
          : panel3DContent.Height / 9 * 16;
        SceneControlExtension.Location = new Point((panel3DContent.Width - SceneControlExtension.Width) / 2, 0);

        AppSettings.RayTracingImageWidth = 1280;
        AppSettings.RayTracingImageHeight = 720;

        _stereoscopicWidth = checkBoxActiveCardboard.Checked ? 640 : 1280;
        _stereoscopicHeight = 720;
      }

      if (comboBoxRenderResolution.SelectedItem == comboItemSize1920x1080) {
        SceneControlExtension.Width = checkBoxActiveCardboard.Checked
          ? (int)(panel3DContent.Height / 9 * 16 * 0.5)
          : panel3DContent.Height / 9 * 16;
        SceneControlExtension.Location = new Point((panel3DContent.Width - SceneControlExtension.Width) / 2, 0);

        AppSettings.RayTracingImageWidth = 1920;
        AppSettings.RayTracingImageHeight = 1080;

        _stereoscopicWidth = checkBoxActiveCardboard.Checked ? 960 : 1920;
        _stereoscopicHeight = 1080;
      }

      if (comboBoxRenderResolution.SelectedItem == comboItemSize3840x2160) {
        SceneControlExtension.Width = checkBoxActiveCardboard.Checked
          ? (int)(panel3DContent.Height / 9 * 16 * 0.5)
          : panel3DContent.Height / 9 * 16;
        SceneControlExtension.Location = new Point((panel3DContent.Width - SceneControlExtension.Width) / 2, 0);

        AppSettings.RayTracingImageWidth = 3840;
        AppSettings.RayTracingImageHeight = 2160;

        _stereoscopicWidth = checkBoxActiveCardboard.Checked ? 1920 : 3840;
        _stereoscopicHeight = 2160;
      }

      #endregion 16:9

      #region 2:1

      // In the 2:1 branches without Cardboard, the control spans the panel width and its height is
      // width/18*9. A width of 1000 gives 55*9 = 495, centred vertically at (600-495)/2 = 52. With
      // Cardboard it keeps the full panel height, and its width is height/9*18*0.5, so 600 gives
      // 66*18*0.5 = 594.
      if (comboBoxRenderResolution.SelectedItem == comboItemSize2160x1080) {
        SceneControlExtension.Width = checkBoxActiveCardboard.Checked
          ? (int)(panel3DContent.Height / 9 * 18 * 0.5)
          : panel3DContent.Width;
        SceneControlExtension.Height = checkBoxActiveCardboard.Checked
          ? panel3DContent.Height
          : panel3DContent.Width / 18 * 9;
        SceneControlExtension.Location = new Point((panel3DContent.Width - SceneControlExtension.Width) / 2,
          (panel3DContent.Height - SceneControlExtension.Height) / 2);

        AppSettings.RayTracingImageWidth = 2160;
        AppSettings.RayTracingImageHeight = 1080;

        _stereoscopicWidth = checkBoxActiveCardboard.Checked ? 1080 : 2160;
        _stereoscopicHeight = 1080;
      }

      // Same layout as 2160x1080; only the stored output and stereo sizes differ.
      if (comboBoxRenderResolution.SelectedItem == comboItemSize2880x1440) {
        SceneControlExtension.Width = checkBoxActiveCardboard.Checked
          ? (int)(panel3DContent.Height / 9 * 18 * 0.5)
          : panel3DContent.Width;
        SceneControlExtension.Height = checkBoxActiveCardboard.Checked
          ? panel3DContent.Height
          : panel3DContent.Width / 18 * 9;
        SceneControlExtension.Location = new Point((panel3DContent.Width - SceneControlExtension.Width) / 2,
          (panel3DContent.Height - SceneControlExtension.Height) / 2);

        AppSettings.RayTracingImageWidth = 2880;
        AppSettings.RayTracingImageHeight = 1440;

        _stereoscopicWidth = checkBoxActiveCardboard.Checked ? 1440 : 2880;
        _stereoscopicHeight = 1440;
      }

      #endregion 2:1
    } //private void SwitchScreenFormat()

    private void textBoxFilename_TextChanged(object sender, EventArgs e)
    {
      // A name containing invalid file-name characters is reverted to the last accepted one.
      // Assigning Text raises TextChanged again, and that nested call runs through with the
      // restored, valid text.
      if (textBoxFilename.Text.IndexOfAny(System.IO.Path.GetInvalidFileNameChars()) != -1)
        textBoxFilename.Text = _currentValidFilename;

      // The target path is built by concatenation. It relies on the folder ending in a separator,
      // as buttonSetOutputFolder stores it, and on RayTracingImageFormat serving as the extension
      // after the added dot.
      SceneControlExtension.SceneSettings.RayTracingImage = AppSettings.RayTracingImageFolder +
                                                            textBoxFilename.Text + "." + AppSettings.RayTracingImageFormat;
      _currentValidFilename = textBoxFilename.Text;
    }

    private void buttonSetOutputFolder_Click(object sender, EventArgs e)
    {
      var f = new FolderBrowserDialog();
      if (f.ShowDialog(this) == DialogResult.OK) {
        // A trailing separator is added because output paths are built by plain string
        // concatenation.
        AppSettings.RayTracingImageFolder = f.SelectedPath + System.IO.Path.DirectorySeparatorChar;
        // The path is recomputed at once, so the scene's target follows the new folder without the
        // file name being edited.
        SceneControlExtension.SceneSettings.RayTracingImage = AppSettings.RayTracingImageFolder +
                                                              textBoxFilename.Text + "." + AppSettings.RayTracingImageFormat;
      }
    }

    /// <summary>
    /// Each of the four mode buttons only stores the anaglyph type. It takes effect at the next
    /// stereoscopic job, when the worker passes it to CreateAnaglyphBitmap.
    /// </summary>
    private void buttonSetStereo3DMode_Color_Click(object sender, EventArgs e)
    {
      _anaglyphType = AnaglyphType.Color;
    }

    private void buttonSetStereo3DMode_HalfColor_Click(object sender, EventArgs e)
    {
      _anaglyphType = AnaglyphType.HalfColor;
    }

    private void buttonSetStereo3DMode_Mono_Click(object sender, EventArgs e)
    {
      _anaglyphType = AnaglyphType.Mono;
    }

    private void buttonSetStereo3DMode_Optimized_Click(object sender, EventArgs e)
    {
      _anaglyphType = AnaglyphType.OptimizedAnaglyph;
    }

    private void buttonOutputStereoscopicLR_Click(object sender, EventArgs e)
    {
      // The button's checked state flips on every click, whether the click aborts a render or
      // starts one.
      buttonOutputStereoscopicLR.Checked = !buttonOutputStereoscopicLR.Checked;

      // A click during rendering is an abort request. Yes stops the render and clears
      // IsRenderingToFile, so the preview and resolution handlers work again; No leaves it
      // running.
      if (SceneControlExtension.SceneRenderingIsRunning) {
        if (MessageBox.Show(MultiLang.ml.ml_string(167, "Abort Rendering Process"),
              MultiLang.ml.ml_string(168, "Abort"), MessageBoxButtons.YesNo) == DialogResult.Yes) {
          SceneControlExtension.StopRaytracing();
          SceneControlExtension.IsRenderingToFile = false;
        }
      } else {
        // The worker parses the gap (the Cardboard field) as an integer (Int16), so it is checked
        // here, before the worker starts, as for Cardboard output.
        if (!short.TryParse(textBoxOutputStereoscopicCameraGap.Text, out _)) {
          ProcessInfoMessageOnFooterPanel(MultiLang.ml.ml_string(595, "Cardboard camera gap is invalid"));
          return;
        }

        // The text drawn on the image is either the file name or empty, depending on the
        // description switch.
        SceneControlExtension.SceneSettings.TextOnImage = switchButtonDescriptionOnImage.Value
          ? textBoxFilename.Text
          : "";
        ProcessMessageOnFooterPanel(MultiLang.ml.ml_string(594, "Creating stereoscopic 3D images"));
        // The progress timer is enabled before the worker starts.
        timerUpdateRayTracingProgress.Enabled = true;
        backgroundWorkerStereoscopicLR.RunWorkerAsync();
      }
    }

    /// <summary>
    /// Same start and abort logic as the left/right button. Before starting, it also checks the
    /// distortion text and rejects the first resolution entry, and it does not flip its own checked
    /// state.
    /// </summary>
    private void buttonOutputCardboard_Click(object sender, EventArgs e)
    {
      if (SceneControlExtension.SceneRenderingIsRunning) {
        if (MessageBox.Show(MultiLang.ml.ml_string(167, "Abort Rendering Process"),
              MultiLang.ml.ml_string(168, "Abort"), MessageBoxButtons.YesNo) == DialogResult.Yes) {
          SceneControlExtension.StopRaytracing();
          SceneControlExtension.IsRenderingToFile = false;
        }
      } else {
        // Both text fields are checked here, before the worker starts, because the worker parses
        // them and would throw on bad input. The gap is later parsed as an integer (Int16), so it
        // is checked as one.
        if (!short.TryParse(textBoxOutputStereoscopicCameraGap.Text, out _)) {
          ProcessInfoMessageOnFooterPanel(MultiLang.ml.ml_string(595, "Cardboard camera gap is invalid"));
          return;
        }

        if (!FloatInputIsValid(textBoxOutputStereoscopicDisortion.Text)) {
          ProcessInfoMessageOnFooterPanel(MultiLang.ml.ml_string(596, "Cardboard distortion is invalid"));
          return;
        }

        // Index 0 of the resolution combo is refused for Cardboard output.
        if (comboBoxRenderResolution.SelectedIndex == 0) {
          ProcessInfoMessageOnFooterPanel(MultiLang.ml.ml_string(597, "Please choose a valid resolution"));
          return;
        }

        SceneControlExtension.SceneSettings.TextOnImage = switchButtonDescriptionOnImage.Value
          ? textBoxFilename.Text
          : "";
        ProcessMessageOnFooterPanel(MultiLang.ml.ml_string(598, "Creating Cardboard image"));
        timerUpdateRayTracingProgress.Enabled = true;
        backgroundWorkerCardboard.RunWorkerAsync();
      }
    }

    /// <summary>
    /// Runs on a background worker thread. It saves the output size and background, renders the
    /// left eye to a temporary file at the stereo size on black, and waits. It then shifts the
    /// camera right along X by gap/100 (for example "25" moves it 0.25) and renders the right eye.
    /// The same amount is subtracted afterwards, so the camera ends where it began. Size and colour
    /// are restored before the anaglyph is built.
    /// </summary>
    private void backgroundWorkerStereoscopicLR_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
    {
      try {
        _leftImageIsRendering = true;
        var previousTargetImageWidth =
          SceneControlExtension.SceneSettings.RayTracingImageWidth;
        var previousTargetImageHeight =
          SceneControlExtension.SceneSettings.RayTracingImageHeight;
        // The background is copied through its ARGB value, so the restore puts back the colour
        // exactly as it was.
        var previousBackgroundColor = Color.FromArgb(AppSettings.RayTracingBackColor.ToArgb());
        AppSettings.RayTracingBackColor = Color.Black;

        SceneControlExtension.SceneSettings.RayTracingImageWidth = _stereoscopicWidth;
        SceneControlExtension.SceneSettings.RayTracingImageHeight = _stereoscopicHeight;
        // Temporary eye images go to the application startup folder under fixed names, so each run
        // overwrites the files of the previous one.
        var tmpFile = System.IO.Path.Combine(Application.StartupPath, "StereoTmp_L." + AppSettings.RayTracingImageFormat);
        SceneControlExtension.SceneSettings.RayTracingImage = tmpFile;

        //Rendering image for left eye
        RaytraceToFile(SceneControlExtension.SceneControl.Scene.CurrentCamera);
        // This spin blocks the worker thread, not the UI thread, until the renderer reports it has
        // finished. The right eye must not start before the left file is complete.
        do { } while (SceneControlExtension.SceneRenderingIsRunning);
        _leftImageIsRendering = false;

        _rightImageIsRendering = true;
        //Move camera horizonally
        SceneControlExtension.SceneControl.Scene.CurrentCamera.Position =
          new Vertex(
            SceneControlExtension.SceneControl.Scene.CurrentCamera.Position.X + (float)Convert.ToInt16(textBoxOutputStereoscopicCameraGap.Text) / 100,
            SceneControlExtension.SceneControl.Scene.CurrentCamera.Position.Y,
            SceneControlExtension.SceneControl.Scene.CurrentCamera.Position.Z);

        //Rendering image for right eye
        var tmpFileR = System.IO.Path.Combine(Application.StartupPath, "StereoTmp_R." + AppSettings.RayTracingImageFormat);
        SceneControlExtension.SceneSettings.RayTracingImage = tmpFileR;
        RaytraceToFile(SceneControlExtension.SceneControl.Scene.CurrentCamera);
        do { } while (SceneControlExtension.SceneRenderingIsRunning);
        _rightImageIsRendering = false;

        _combiningLeftAndRightImages = true;

        //Move camera horizonally
        SceneControlExtension.SceneControl.Scene.CurrentCamera.Position =
          new Vertex(
            SceneControlExtension.SceneControl.Scene.CurrentCamera.Position.X - (float)Convert.ToInt16(textBoxOutputStereoscopicCameraGap.Text) / 100,
            SceneControlExtension.SceneControl.Scene.CurrentCamera.Position.Y,
            SceneControlExtension.SceneControl.Scene.CurrentCamera.Position.Z);

        // Settings are restored before the images are loaded, so a failure while combining still
        // leaves the user's size and background in place.
        SceneControlExtension.SceneSettings.RayTracingImageWidth = previousTargetImageWidth;
        SceneControlExtension.SceneSettings.RayTracingImageHeight = previousTargetImageHeight;
        AppSettings.RayTracingBackColor = Color.FromArgb(previousBackgroundColor.ToArgb());

        // A Bitmap built from a path keeps that file open until it is disposed.
        var bitmapLeft = new Bitmap(tmpFile);
        var bitmapRight = new Bitmap(tmpFileR);
        var combinedFile = AppSettings.RayTracingImageFolder +
                           textBoxFilename.Text + "_Stereo3D." + AppSettings.RayTracingImageFormat;
        var anaglyph = Anaglyph.CreateAnaglyphBitmap(bitmapLeft, bitmapRight, _anaglyphType);
        // The eye images are released at once, so the next run can overwrite the temporary files.
        bitmapLeft.Dispose();
        bitmapRight.Dispose();
        // The result is PNG-encoded, whatever extension RayTracingImageFormat puts after
        // "_Stereo3D.".
        anaglyph.Save(combinedFile, ImageFormat.Png);
        anaglyph.Dispose();

        _combiningLeftAndRightImages = false;
      } finally {
        // The finally block clears all three progress flags, so neither an exception nor an early
        // return leaves one set.
        _leftImageIsRendering = false;
        _rightImageIsRendering = false;
        _combiningLeftAndRightImages = false;
      }
    }

    /// <summary>
    /// Repeats the two-eye render, camera shift and restore of the left/right worker. It then
    /// applies a fisheye to each eye with strength distortion/10000 ("50" gives 0.005) and saves
    /// them as _L_Fisheye and _R_Fisheye in the output folder. Combine reads both files back and
    /// joins them side by side under the plain file name.
    /// </summary>
    private void backgroundWorkerCardboard_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
    {
      try {
        _leftImageIsRendering = true;
        var previousTargetImageWidth =
          SceneControlExtension.SceneSettings.RayTracingImageWidth;
        var previousTargetImageHeight =
          SceneControlExtension.SceneSettings.RayTracingImageHeight;
        var previousBackgroundColor = Color.FromArgb(AppSettings.RayTracingBackColor.ToArgb());
        AppSettings.RayTracingBackColor = Color.Black;

        SceneControlExtension.SceneSettings.RayTracingImageWidth =
          _stereoscopicWidth;
        SceneControlExtension.SceneSettings.RayTracingImageHeight =
          _stereoscopicHeight;
        var tmpFile = System.IO.Path.Combine(Application.StartupPath, "CardboardTmp_L." + AppSettings.RayTracingImageFormat);
        SceneControlExtension.SceneSettings.RayTracingImage = tmpFile;

        //Rendering image for left eye
        RaytraceToFile(SceneControlExtension.SceneControl.Scene.CurrentCamera);
        do { } while (SceneControlExtension.SceneRenderingIsRunning);
        _leftImageIsRendering = false;

        _rightImageIsRendering = true;
        //Move camera horizonally
        SceneControlExtension.SceneControl.Scene.CurrentCamera.Position =
          new Vertex(
            SceneControlExtension.SceneControl.Scene.CurrentCamera.Position.X + (float)Convert.ToInt16(textBoxOutputStereoscopicCameraGap.Text) / 100,
            SceneControlExtension.SceneControl.Scene.CurrentCamera.Position.Y,
            SceneControlExtension.SceneControl.Scene.CurrentCamera.Position.Z);

        //Rendering image for right eye
        var tmpFileR = System.IO.Path.Combine(Application.StartupPath, "CardboardTmp_R." + AppSettings.RayTracingImageFormat);
        SceneControlExtension.SceneSettings.RayTracingImage = tmpFileR;
        RaytraceToFile(SceneControlExtension.SceneControl.Scene.CurrentCamera);
        do { } while (SceneControlExtension.SceneRenderingIsRunning);
        _rightImageIsRendering = false;

        _combiningLeftAndRightImages = true;

        //Move camera horizonally
        SceneControlExtension.SceneControl.Scene.CurrentCamera.Position =
          new Vertex(
            SceneControlExtension.SceneControl.Scene.CurrentCamera.Position.X - (float)Convert.ToInt16(textBoxOutputStereoscopicCameraGap.Text) / 100,
            SceneControlExtension.SceneControl.Scene.CurrentCamera.Position.Y,
            SceneControlExtension.SceneControl.Scene.CurrentCamera.Position.Z);

        SceneControlExtension.SceneSettings.RayTracingImageWidth =
          previousTargetImageWidth;
        SceneControlExtension.SceneSettings.RayTracingImageHeight =
          previousTargetImageHeight;
        AppSettings.RayTracingBackColor = Color.FromArgb(previousBackgroundColor.ToArgb());

        //Create fisheye images
        var bitmap = new Bitmap(tmpFile);
        var fisheyeImageViewLeft = FishEye.Apply(bitmap,
          (float)Convert.ToDouble(textBoxOutputStereoscopicDisortion.Text) / 10000);
        // The source bitmap is disposed right after filtering; only the filtered image is kept and
        // saved.
        bitmap.Dispose();
        var fisheyeImageFilenameLeft = AppSettings.RayTracingImageFolder +
                                       textBoxFilename.Text + "_L_Fisheye." + AppSettings.RayTracingImageFormat;

        // A null result ends the job here, with no merged image. The finally block still clears
        // the flags, and size and background are already restored.
        if (fisheyeImageViewLeft == null) { return; }
        fisheyeImageViewLeft.Save(fisheyeImageFilenameLeft, AppSettings.RayTracingImageFormat);
        fisheyeImageViewLeft.Dispose();

        var bitmap2 = new Bitmap(tmpFileR);

        //Create fisheye image for other view
        var fisheyeImageViewRight = FishEye.Apply(bitmap2,
          (float)Convert.ToDouble(textBoxOutputStereoscopicDisortion.Text) / 10000);
        bitmap2.Dispose();
        var fisheyeImageFilenameRight = AppSettings.RayTracingImageFolder +
                                        textBoxFilename.Text + "_R_Fisheye." + AppSettings.RayTracingImageFormat;

        // If the right view comes back null, only the left fisheye file is left in the output
        // folder.
        if (fisheyeImageViewRight == null) { return; }
        fisheyeImageViewRight.Save(fisheyeImageFilenameRight, AppSettings.RayTracingImageFormat);
        fisheyeImageViewRight.Dispose();

        //merge both fisheye images
        var mergedBitmap = Combine(new[] {
          fisheyeImageFilenameLeft,
          fisheyeImageFilenameRight
        });

        // Combine reads the two fisheye files it was given from disk, so both saves above must
        // succeed first. The joined image is PNG-encoded.
        var mergedImage = AppSettings.RayTracingImageFolder +
                          textBoxFilename.Text + "." + AppSettings.RayTracingImageFormat;
        mergedBitmap.Save(mergedImage, ImageFormat.Png);
        mergedBitmap.Dispose();

        _combiningLeftAndRightImages = false;
      } finally {
        _leftImageIsRendering = false;
        _rightImageIsRendering = false;
        _combiningLeftAndRightImages = false;
      }
    }

    /// <summary>
    /// Loads each file in order and sizes the output to the sum of the widths and the tallest
    /// height. The canvas is cleared to black, so shorter images are padded at the bottom. Images
    /// are drawn left to right, then a separator is added. Two 400x640 files give 800x640 with the
    /// seam at x 400. Source bitmaps are always disposed; on failure the partial output is disposed
    /// and the exception rethrown. An empty array fails because a 0x0 Bitmap cannot be created.
    /// </summary>
    public static Bitmap Combine(string[] files)
    {
      var bitmaps = new List<Bitmap>();
      Bitmap output = null;
      try {
        int totalWidth = 0, maxHeight = 0;
        foreach (var image in files) {
          var img = new Bitmap(image);
          totalWidth += img.Width;
          maxHeight = (img.Height > maxHeight) ? img.Height : maxHeight;
          bitmaps.Add(img);
        }

        // A Bitmap created from a size alone is 32bpp ARGB, so AddSeparatorLine finds 4 bytes per
        // pixel.
        output = new Bitmap(totalWidth, maxHeight);
        using (var g = Graphics.FromImage(output)) {
          g.Clear(Color.Black);
          int offset = 0;
          foreach (var bitmapToAdd in bitmaps) {
            g.DrawImage(bitmapToAdd, new Rectangle(offset, 0, bitmapToAdd.Width, bitmapToAdd.Height));
            offset += bitmapToAdd.Width;
          }
        } // outputGraphics Finished

        AddSeparatorLine(output);
        return output;
      } catch (Exception) {
        if (output != null) output.Dispose();
        throw;
      } finally {
        foreach (var image in bitmaps) image.Dispose();
      }
    }

    /// <summary>
    /// Writes white bytes into the locked pixel memory in a band around the middle byte of every
    /// row. Rows run in parallel because each iteration touches only its own row. Example: width
    /// 800 at 4 bytes gives widthInBytes 3200, and x runs 1595..1604. Each step sets bytes x..x+2
    /// to 255, so bytes 1595..1606 turn white.
    /// </summary>
    private static unsafe void AddSeparatorLine(Bitmap bitmap32)
    {
      var bitmapData = bitmap32.LockBits(new Rectangle(0, 0, bitmap32.Width, bitmap32.Height),
        ImageLockMode.ReadWrite, bitmap32.PixelFormat);
      var bytesPerPixel = Image.GetPixelFormatSize(bitmap32.PixelFormat) / 8;
      var widthInBytes = bitmapData.Width * bytesPerPixel;
      var ptrFirstPixel = (byte*)bitmapData.Scan0;

      Parallel.For(0, bitmap32.Height, delegate(long y) {
        // Rows are stepped by Stride rather than by widthInBytes, because locked rows can be
        // padded.
        var currentLine = ptrFirstPixel + y * bitmapData.Stride;
        var separatorWidth = 10;
        for (var x = widthInBytes / 2 - separatorWidth / 2; x < widthInBytes / 2 + separatorWidth / 2; x++) {
          currentLine[x] = Color.White.B;
          currentLine[x + 1] = Color.White.G;
          currentLine[x + 2] = Color.White.R;
        }
      });
      // Unlocking writes the changes back into the bitmap. It comes after Parallel.For, which
      // returns only when all rows are done.
      bitmap32.UnlockBits(bitmapData);
    }
  }
}
