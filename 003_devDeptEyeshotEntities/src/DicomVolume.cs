/*
 * Builds a renderable entity for a 3D intensity volume from an array of byte slices. A
 * colour/opacity lookup, the transfer function, is built from byte-keyed control points. An
 * 8-corner box is compiled into a vertex buffer together with two textures: a 1D texture holding
 * 256 transfer colours and a 3D texture built from the slices. Every draw path binds those
 * textures and passes the box bounds and the world/volume matrices to the volume-rendering shader
 * before drawing. Setters mark the affected texture dirty and raise RegenMode to CompileOnly, so
 * Compile must run before any draw. Compile rebuilds only the textures that are missing or dirty.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Numerics;
using System.Runtime.Serialization;
using devDept.Geometry;
using devDept.Graphics;
using devDept.Serialization;

namespace devDept.Eyeshot.Entities
{
    /// <summary>
    /// Represents a DICOM volume in 3D space.
    /// </summary>
    [Serializable]
    public class DicomVolume : Entity
    {
        /// <summary>
        /// World-space xyz of the 8 box corners, stored as 24 floats, corner k at [3k..3k+2]. The
        /// corners run z-minus face first (0-3), then z-plus face (4-7). The same array is the VBO
        /// vertex data and the source for the _vertices built in Regen.
        /// </summary>
        private readonly float[] _cubeVertices;
        /// <summary>
        /// Half the box size along each axis, kept in volume space. The shader box spans
        /// -volumeExtent..+volumeExtent. For example, a size of (2,4,6) gives an extent of (1,2,3).
        /// </summary>
        internal readonly Point3D volumeExtent;
        /// <summary>
        /// Maps volume space (box centred at the origin) into world space. It starts as a
        /// translation to the centre, and TransformBy prepends each further transform to it.
        /// </summary>
        internal Transformation volumeToWorld;
        /// <summary>
        /// Kept as the inverse of volumeToWorld; every place that changes volumeToWorld recomputes
        /// it by copying and inverting.
        /// </summary>
        private Transformation _worldToVolume;
        /// <summary>
        /// GPU textures created lazily in InitTextures and released in Dispose; null means not yet
        /// created, which the dirty checks treat as dirty.
        /// </summary>
        private TextureBase _transferTexture;
        private TextureBase _volumeTexture;

        /// <summary>
        /// 36 indices forming 12 triangles, two per box face, over the corner order used by
        /// _cubeVertices and CreateVerticesArray.
        /// </summary>
        private static readonly int[] indices = new int[]
        {
            0, 1, 2, 0, 2, 3,
            4, 6, 5, 4, 7, 6,
            0, 5, 1, 0, 4, 5,
            3, 2, 6, 3, 6, 7,
            0, 3, 7, 0, 7, 4,
            1, 5, 6, 1, 6, 2
        };

        /// <summary>
        /// Holds the reference passed to the SliceData setter; only the copy constructor clones the
        /// slices.
        /// </summary>
        private byte[][] sliceData;
        /// <summary>
        /// Control points keyed by intensity 0-255. Key order is used by CreateTransferFunction to
        /// interpolate between neighbours. In each Color, A is the opacity.
        /// </summary>
        private SortedDictionary<byte, Color> transferFunctionKeys;
        private transferFunctionInterpolationType transferFunctionInterpolationMode;
        /// <summary>
        /// 256 samples of the shaping curve at x = i/255, read by Interpolate. They are created and
        /// filled by SetInterpolationFunction, cloned by the copy constructor and serialized with
        /// the entity.
        /// </summary>
        internal double[] curveSamples;
        /// <summary>
        /// Set by the property setters and SetInterpolationFunction, cleared in InitTextures after
        /// the texture is rebuilt.
        /// </summary>
        private bool _volumeTextureIsDirty;
        private bool _transferTextureIsDirty;

        /// <summary>
        /// The Default* statics only feed the instance property initializers, so changing them
        /// affects volumes created afterwards. The copy and deserializing constructors then
        /// overwrite the values with the stored ones.
        /// </summary>
        private static float defaultStepSize = 0.005f;
        private static float defaultRgbDiscard = 0.001F;
        private static float defaultAlphaDiscard = 0.001F;
        private static bool defaultApplyGammaCorrection = false;
        private static float defaultGamma = 2.2f;

        /// <summary>
        /// Gets or sets the default step size used by DicomVolume instances unless overridden by the StepSize property.
        /// </summary>
        public static float DefaultStepSize
        {
            get { return defaultStepSize; }
            set { defaultStepSize = value; }
        }

        /// <summary>
        /// Gets or sets the default RGB discard threshold applied to volume sampling for DicomVolume instances.
        /// </summary>
        public static float DefaultRgbDiscard
        {
            get { return defaultRgbDiscard; }
            set { defaultRgbDiscard = value; }
        }

        /// <summary>
        /// Gets or sets the default alpha threshold for discarding volume samples at this class level.
        /// </summary>
        public static float DefaultAlphaDiscard
        {
            get { return defaultAlphaDiscard; }
            set { defaultAlphaDiscard = value; }
        }

        /// <summary>
        /// Gets or sets whether gamma correction should be applied by default for newly created DicomVolume instances.
        /// </summary>
        public static bool DefaultApplyGammaCorrection
        {
            get { return defaultApplyGammaCorrection; }
            set { defaultApplyGammaCorrection = value; }
        }

        /// <summary>
        /// Gets or sets the default gamma value used when gamma correction is enabled for new DicomVolume instances.
        /// </summary>
        public static float DefaultGamma
        {
            get { return defaultGamma; }
            set { defaultGamma = value; }
        }

        /// <summary>
        /// Gets or sets the step size used during volume sampling.
        /// </summary>
        public float StepSize { get; set; } = DefaultStepSize;

        /// <summary>
        /// Gets or sets the RGB discard threshold applied to volume samples.
        /// </summary>
        public float RgbDiscard { get; set; } = DefaultRgbDiscard;

        /// <summary>
        /// Gets or sets the alpha threshold for discarding volume samples.
        /// </summary>
        public float AlphaDiscard { get; set; } = DefaultAlphaDiscard;

        /// <summary>
        /// Gets or sets whether gamma correction is applied during rendering.
        /// </summary>
        public bool ApplyGammaCorrection { get; set; } = DefaultApplyGammaCorrection;

        /// <summary>
        /// Gets or sets the gamma value used when gamma correction is enabled.
        /// </summary>
        public float Gamma { get; set; } = DefaultGamma;

        /// <summary>
        /// Initializes a new instance of the DicomVolume class.
        /// </summary>
        /// <param name="sliceData">2D list containing the slices of the DICOM volume.</param>
        /// <param name="transferFunctionKeys">The control points of the transfer function, mapping intensities to colors.</param>
        /// <param name="volumeSize">The size of the volume.</param>
        /// <param name="center">The center of the volume.</param>
        /// <param name="transferFunctionInterpolationMode">Specifies how the transfer function is shaped between control points.</param>
        /// <param name="customCurve">Custom interpolation curve used only when transferFunctionInterpolationMode is transferFunctionInterpolationType.Custom.</param>
        public DicomVolume(byte[][] sliceData, SortedDictionary<byte, Color> transferFunctionKeys, Size3D volumeSize = null, Point3D center = null, transferFunctionInterpolationType transferFunctionInterpolationMode = transferFunctionInterpolationType.Linear, InterpolationCurve customCurve = null)
            : base(entityNatureType.Volume)
        {
            // Both setters flag their textures dirty and raise RegenMode, so the first Compile
            // builds both textures.
            this.SliceData = sliceData;
            this.TransferFunctionKeys = transferFunctionKeys;

            // A missing size gives a 1x1x1 box, and a missing centre puts it at the origin.
            Size3D inputVolumeSize = volumeSize ?? new Size3D(1, 1, 1);
            Point3D inputCenter = center ?? Point3D.Origin;

            // With size (2,4,6) and centre (1,0,0), corner 0 is (0,-2,-3) and corner 6 is (2,2,3).
            _cubeVertices = CreateCubeFloatVertices(inputVolumeSize, inputCenter);

            volumeExtent = new Point3D(inputVolumeSize.X * 0.5, inputVolumeSize.Y * 0.5, inputVolumeSize.Z * 0.5);

            // The initial mapping is a pure translation, so the inverse is built directly by
            // negating the centre instead of inverting a matrix.
            volumeToWorld = Transformation.CreateTranslation(inputCenter.AsVector);
            _worldToVolume = Transformation.CreateTranslation(new Vector3D(-inputCenter.X, -inputCenter.Y, -inputCenter.Z));

            // curveSamples is still null here, so the sampling table is always allocated and
            // filled. A Custom mode without a curve throws at this point.
            this.SetInterpolationFunction(transferFunctionInterpolationMode, customCurve);
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DicomVolume"/> class using a predefined transfer function preset.
        /// </summary>
        /// <param name="sliceData">2D list containing the slices of the DICOM volume.</param>
        /// <param name="transferFunctionMode">The predefined transfer function preset to use.</param>
        /// <param name="volumeSize">The size of the volume.</param>
        /// <param name="center">The center of the volume.</param>
        /// <param name="transferFunctionInterpolationMode">Specifies how the transfer function is shaped between control points.</param>
        /// <param name="customCurve">Custom interpolation curve used only when transferFunctionInterpolationMode is transferFunctionInterpolationType.Custom.</param>
        public DicomVolume(byte[][] sliceData, transferFunctionType transferFunctionMode = transferFunctionType.Default, Size3D volumeSize = null, Point3D center = null, transferFunctionInterpolationType transferFunctionInterpolationMode = transferFunctionInterpolationType.Linear, InterpolationCurve customCurve = null)
            : this(sliceData, GetDefaultTransferFunction(transferFunctionMode), volumeSize, center, transferFunctionInterpolationMode, customCurve)
        {
        }

        /// <summary>
        /// Initializes a new instance of the DicomVolume class.
        /// </summary>
        /// <param name="another">The DicomVolume to copy.</param>
        /// <param name="keepTessellation">Whether the tessellation is kept.</param>
        protected DicomVolume(DicomVolume another, bool keepTessellation = false) : base(another, keepTessellation)
        {
            // Each slice array is cloned so the copy can be changed independently. Null slices
            // stay null.
            if (another.SliceData != null)
            {
                SliceData = new byte[another.SliceData.Length][];
                for (int i = 0; i < SliceData.Length; i++)
                    SliceData[i] = another.SliceData[i] != null ? (byte[])another.SliceData[i].Clone() : null;
            }

            // The texture fields are not copied, so they stay null on the new instance. Its first
            // Compile therefore creates its own textures, and disposing one instance never
            // releases the other's.
            TransferFunctionKeys = another.TransferFunctionKeys != null
                ? new SortedDictionary<byte, Color>(another.TransferFunctionKeys)
                : null;

            StepSize = another.StepSize;
            RgbDiscard = another.RgbDiscard;
            AlphaDiscard = another.AlphaDiscard;
            ApplyGammaCorrection = another.ApplyGammaCorrection;
            Gamma = another.Gamma;
            transferFunctionInterpolationMode = another.transferFunctionInterpolationMode;
            if (another.curveSamples != null)
            {
                curveSamples = (double[])another.curveSamples.Clone();
            }

            // _cubeVertices, volumeExtent and both transforms are deep copied, because TransformBy
            // changes _cubeVertices in place and would otherwise affect the source.
            _cubeVertices = (float[])another._cubeVertices.Clone();

            volumeExtent = (Point3D)another.volumeExtent.Clone();
            volumeToWorld = new Transformation(another.volumeToWorld.Matrix);
            _worldToVolume = new Transformation(another._worldToVolume.Matrix);
        }

        /// <summary>
        /// As part of the serialization, initializes a new instance of the <see cref="DicomVolume"/> class from the given surrogate.
        /// </summary>
        /// <param name="surrogate">The surrogate object from which to initialize the new instance of <see cref="DicomVolume"/>.</param>
        protected internal DicomVolume(DicomVolumeSurrogate surrogate) : base(entityNatureType.Volume)
        {
            this.SliceData = surrogate.SliceData;
            this.TransferFunctionKeys = surrogate.GetTransferFunctionKeys();

            this.StepSize = surrogate.StepSize;
            this.RgbDiscard = surrogate.RgbDiscard;
            this.AlphaDiscard = surrogate.AlphaDiscard;
            this.ApplyGammaCorrection = surrogate.ApplyGammaCorrection;
            this.Gamma = surrogate.Gamma;
            transferFunctionInterpolationMode = (transferFunctionInterpolationType)surrogate.TransferFunctionInterpolation;
            // The sampling table is taken as stored rather than recomputed, because a Custom curve
            // cannot be rebuilt from the mode alone.
            curveSamples = surrogate.CurveSamples;

            volumeExtent = surrogate.VolumeExtent;
            // A surrogate without a transform gets identity, which places the box centred at the
            // world origin.
            volumeToWorld = surrogate.VolumeToWorld != null ? surrogate.VolumeToWorld : Transformation.CreateIdentity();
            // The inverse is derived by copying and inverting rather than stored, so the two
            // matrices cannot drift apart.
            _worldToVolume = new Transformation(volumeToWorld.Matrix);
            _worldToVolume.Invert();

            // Corners are rebuilt from the extent and the transform rather than stored. Any
            // transforms applied by TransformBy are already folded into volumeToWorld.
            _cubeVertices = CreateVerticesArray(volumeExtent, volumeToWorld);

            // _vertices is taken from the surrogate, whereas Regen would rebuild it from
            // _cubeVertices.
            _vertices = surrogate.Vertices;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DicomVolume"/> class, with serialized data.
        /// </summary>
        /// <param name="info">The serialization data.</param>
        /// <param name="ctxt">The streaming context.</param>
        public DicomVolume(SerializationInfo info, StreamingContext ctxt)
            : base(info, ctxt)
        {
            // Entry names and types must match those written by GetObjectData. The interpolation
            // mode is read back as a byte because that is how it was stored.
            SliceData = (byte[][])info.GetValue(nameof(SliceData), typeof(byte[][]));

            TransferFunctionKeys = (SortedDictionary<byte, Color>)info.GetValue(nameof(TransferFunctionKeys), typeof(SortedDictionary<byte, Color>));
            StepSize = info.GetSingle(nameof(StepSize));
            RgbDiscard = info.GetSingle(nameof(RgbDiscard));
            AlphaDiscard = info.GetSingle(nameof(AlphaDiscard));
            ApplyGammaCorrection = info.GetBoolean(nameof(ApplyGammaCorrection));
            Gamma = info.GetSingle(nameof(Gamma));
            transferFunctionInterpolationMode = (transferFunctionInterpolationType)info.GetByte(nameof(transferFunctionInterpolationMode));
            curveSamples = (double[])info.GetValue(nameof(curveSamples), typeof(double[]));

            volumeExtent = (Point3D)info.GetValue(nameof(volumeExtent), typeof(Point3D));
            volumeToWorld = (Transformation)info.GetValue(nameof(volumeToWorld), typeof(Transformation));
            // As in the surrogate path, the inverse and the 24 corner floats are derived from the
            // deserialized volumeToWorld and extent.
            _worldToVolume = new Transformation(volumeToWorld.Matrix);
            _worldToVolume.Invert();

            _cubeVertices = CreateVerticesArray(volumeExtent, volumeToWorld);
        }

        /// <summary>
        /// Gets or sets the slices of the DICOM volume.
        /// </summary>
        public byte[][] SliceData
        {
            get { return sliceData; }
            set
            {
                sliceData = value;
                // Only the 3D texture is flagged, so a slice change does not rebuild the transfer
                // texture.
                SetVolumeTextureDirty(true);

                // RegenMode is raised only from NotNeeded, so a pending stronger mode such as
                // RegenAndCompile is not downgraded.
                if (RegenMode == regenType.NotNeeded)
                {
                    RegenMode = regenType.CompileOnly;
                }
            }
        }

        /// <summary>
        /// Gets or sets the control points of the transfer function, mapping intensities to colors.
        /// </summary>
        public SortedDictionary<byte, Color> TransferFunctionKeys
        {
            get { return transferFunctionKeys; }
            set
            {
                transferFunctionKeys = value;
                SetTransferTextureDirty(true);

                if (RegenMode == regenType.NotNeeded)
                {
                    RegenMode = regenType.CompileOnly;
                }
            }
        }

        /// <summary>
        /// Gets the transfer function interpolation mode.
        /// </summary>
        public transferFunctionInterpolationType TransferFunctionInterpolationMode
        {
            get { return transferFunctionInterpolationMode; }
        }

        private void SetTransferFunctionInterpolationMode(transferFunctionInterpolationType value)
        {
            transferFunctionInterpolationMode = value;
        }

        /// <summary>
        /// Configures how the transfer function modifies opacity/color between control points.
        /// </summary>
        /// <param name="transferFunctionInterpolationMode">Interpolation mode to apply.</param>
        /// <param name="customInterpolationCurve">Custom curve used only when transferFunctionInterpolationType.Custom is selected.</param>
        public void SetInterpolationFunction(transferFunctionInterpolationType transferFunctionInterpolationMode, InterpolationCurve customInterpolationCurve = null)
        {
            // The argument is validated before any state changes, so a failed call leaves the
            // current table and mode untouched.
            if (transferFunctionInterpolationMode == transferFunctionInterpolationType.Custom && customInterpolationCurve == null)
            {
                throw new ArgumentNullException(nameof(customInterpolationCurve), "Custom interpolation must be defined when transferFunctionInterpolationMode is transferFunctionInterpolationType.Custom.");
            }

            // The table is allocated on first use. After that, re-selecting the current non-Custom
            // mode returns early without resampling or dirtying the texture. Custom always
            // resamples, because the passed curve may differ from the previous one.
            if (curveSamples == null)
            {
                curveSamples = new double[256];
            }
            else if (transferFunctionInterpolationMode == TransferFunctionInterpolationMode && transferFunctionInterpolationMode != transferFunctionInterpolationType.Custom)
            {
                return;
            }

            InterpolationCurve curve;

            switch (transferFunctionInterpolationMode)
            {
                case transferFunctionInterpolationType.Linear:
                    // The four simplest curves are cached in static fields shared by all
                    // instances. The others are built anew on each call.
                    curve = linearCurve ?? (linearCurve = new InterpolationCurve(x => x));
                    break;
                case transferFunctionInterpolationType.Smoothstep:
                    // Smoothstep is 3x^2 - 2x^3: 0 at x=0, 0.5 at x=0.5 and 1 at x=1, with zero
                    // slope at both ends.
                    curve = smoothstepCurve ?? (smoothstepCurve = new InterpolationCurve(x => x * x * (3.0 - 2.0 * x)));
                    break;
                case transferFunctionInterpolationType.EaseIn:
                    curve = easeInCurve ?? (easeInCurve = new InterpolationCurve(x => x * x * x));
                    break;
                case transferFunctionInterpolationType.EaseOut:
                    curve = easeOutCurve ?? (easeOutCurve = new InterpolationCurve(x => 1.0 - Math.Pow(1 - x, 3)));
                    break;
                case transferFunctionInterpolationType.EaseInOut:
                    // The two halves meet at x=0.5. For example, 4*0.125 = 0.5 and 1 - 1^3*0.5 =
                    // 0.5.
                    curve = new InterpolationCurve(x => x < 0.5 ? 4.0 * x * x * x : 1.0 - Math.Pow(-2.0 * x + 2.0, 3) * 0.5);
                    break;
                case transferFunctionInterpolationType.Exponential:
                    // 2^(10(x-1)) gives 1 at x=1 and 2^-5 = 0.03125 at x=0.5. Values below Epsilon
                    // are forced to 0, because the formula alone would give about 0.00098 at x=0.
                    curve = new InterpolationCurve(x => x < Utility.Epsilon ? 0.0 : Math.Pow(2.0, 10.0 * (x - 1.0)));
                    break;
                case transferFunctionInterpolationType.Sigmoid:
                    // The logistic function is evaluated on x in [-5,5], then rescaled by its
                    // values at -5 and +5. That makes t=0 map exactly to 0 and t=1 exactly to 1.
                    double sigmoidMin = 1.0 / (1.0 + Math.Exp(5.0));
                    double sigmoidMax = 1.0 / (1.0 + Math.Exp(-5.0));
                    double sigmoidRange = sigmoidMax - sigmoidMin;
                    curve = new InterpolationCurve(t =>
                    {
                        double x = 10.0 * (t - 0.5);
                        double y = 1.0 / (1.0 + Math.Exp(-x));
                        return (y - sigmoidMin) / sigmoidRange;
                    });
                    break;
                case transferFunctionInterpolationType.Custom:
                    // A Custom curve is sampled as given, without clamping, so its outputs end up
                    // directly as Lerp factors in CreateTransferFunction.
                    curve = customInterpolationCurve;
                    break;
                default:
                    throw new ArgumentOutOfRangeException();
            }

            // The table is sampled at x = i/255. For example, i=51 gives x=0.2, and with the
            // linear curve the sample is 0.2.
            for (int i = 0; i < 256; i++)
            {
                curveSamples[i] = curve((double)i / 255);
            }

            // The mode is stored only after sampling succeeds, so a throwing custom curve leaves
            // the previous mode recorded.
            SetTransferFunctionInterpolationMode(transferFunctionInterpolationMode);
            SetTransferTextureDirty(true);

            if (RegenMode == regenType.NotNeeded)
            {
                RegenMode = regenType.CompileOnly;
            }
        }

        /// <summary>
        /// Also true when no texture exists yet, which covers fresh, copied and deserialized
        /// instances as well as a disposed one.
        /// </summary>
        private bool VolumeTextureDirty()
        {
            return _volumeTexture == null || _volumeTextureIsDirty;
        }

        private void SetVolumeTextureDirty(bool value)
        {
            _volumeTextureIsDirty = value;
        }

        private bool TransferTextureDirty()
        {
            return _transferTexture == null || _transferTextureIsDirty;
        }

        private void SetTransferTextureDirty(bool value)
        {
            _transferTextureIsDirty = value;
        }

        public override void Regen(RegenParams data)
        {
            // The corners are rebuilt on each Regen from the current _cubeVertices, so they follow
            // earlier TransformBy calls.
            int floatIndex = 0;

            _vertices = new Point3D[8];
            for (int i = 0; i < _vertices.Length; i++)
            {
                // C# evaluates arguments left to right, so each triple of post-increments reads X,
                // Y, Z in order, and eight corners consume exactly 24 floats.
                _vertices[i] = new Point3D(_cubeVertices[floatIndex++], _cubeVertices[floatIndex++], _cubeVertices[floatIndex++]);
            }

            base.Regen(data);
        }

        public override void Compile(CompileParams data)
        {
            // The buffer carries positions only, with no normals. The shader works from the box
            // bounds and matrices passed in runWithProperShader.
            InitGraphicsData(data.RenderContext);

            VBOParams vboParams = new VBOParams()
            {
                vertices = _cubeVertices,
                indices = indices,
                normals = null,
                primitiveMode = primitiveType.TriangleList,
            };

            // DrawCommand later receives this VBOParams instance as objectToDraw and issues the
            // indexed triangle draw.
            data.RenderContext.CompileVBO(drawData, DrawCommand, vboParams, false);

            // Textures are rebuilt after the buffer, and only if they are missing or dirty. A
            // slice change therefore does not redo the transfer lookup, and vice versa.
            InitTextures(data.RenderContext);

            // Resetting RegenMode here is what the setters rely on when they raise it back to
            // CompileOnly.
            RegenMode = regenType.NotNeeded;
        }

        private void InitTextures(RenderContextBase rc)
        {
            if (TransferTextureDirty())
            {
                // The old texture is released before its replacement is created, so rebuilding
                // repeatedly does not accumulate GPU textures.
                _transferTexture?.Dispose();
                // The 256 colours from CreateTransferFunction become a 1D lookup with linear
                // filtering in both directions.
                _transferTexture = rc.CreateTexture1D(CreateTransferFunction(), textureFilteringFunctionType.Linear, textureFilteringFunctionType.Linear, true, false);
                SetTransferTextureDirty(false);
            }

            if (VolumeTextureDirty())
            {
                _volumeTexture?.Dispose();
                // The 3D texture is built from the current SliceData reference. The dirty flag is
                // cleared only after creation returns.
                _volumeTexture = rc.CreateTexture3D(this.SliceData, textureFilteringFunctionType.Linear, textureFilteringFunctionType.Linear);
                SetVolumeTextureDirty(false);
            }
        }

        private void DrawCommand(RenderContextBase rc, object objectToDraw)
        {
            rc.DrawIndexedTriangles((VBOParams)objectToDraw);
        }

        protected internal override void SetShader(DrawParams data)
        {
            // The plain volume shader is the default for this entity; selection and highlight
            // paths switch to their own variants.
            data.RenderContext.SetShader(shaderType.VolumeRendering);
        }

        /// <summary>
        /// This override and the two below draw nothing, so the volume does not appear in the
        /// shadow, depth or silhouette passes.
        /// </summary>
        protected internal override void DrawForShadow(RenderParams data)
        {
        }

        protected internal override void DrawForDepthPass(DrawParams data)
        {
        }

        protected internal override void DrawSilhouettes(DrawSilhouettesParams data)
        {
        }

        protected internal override void DrawForSelection(DrawForSelectionParams data)
        {
            // Selection uses a pseudo-colour variant of the volume shader, then runs through the
            // same texture and parameter setup as a normal draw.
            data.RenderContext.SetShader(shaderType.VolumeRenderingPseudoColor);
            runWithProperShader<DrawForSelectionParams>(base.DrawFlat, data);
        }

        protected internal override void DrawSelected(DrawParams data)
        {
            // Whether the highlight is thick depends on both the selection colour and whether the
            // halo itself is being drawn. That choice picks both the shader variant and whether
            // base.Draw or base.DrawFlat runs.
            bool thick = data.SelectionColor == RenderContextBase.selectionWithThickHaloColor && !data.IsDrawingForHalo;
            data.RenderContext.SetMaterialFrontDiffuse(data.SelectionColor, true);
            data.RenderContext.SetShader(thick ? shaderType.VolumeRenderingSelected : shaderType.VolumeRenderingSelectedWithHalo);
            runWithProperShader(thick ? new Action<DrawParams>(base.Draw) : new Action<DrawParams>(base.DrawFlat), data);
        }

        protected internal override void DrawFlatSelected(DrawParams drawParams)
        {
            // Flat and shaded selected drawing share one path.
            this.DrawSelected(drawParams);
        }

        protected internal override void DrawFlat(DrawParams data)
        {
            data.RenderContext.SetShader(shaderType.VolumeRendering);
            runWithProperShader<DrawParams>(base.DrawFlat, data);
        }

        protected internal override void Draw(DrawParams data)
        {
            // Draw and Render do not set a shader here; they only add the texture binding and
            // shader parameters around the base call.
            runWithProperShader<DrawParams>(base.Draw, data);
        }

        protected internal override void Render(RenderParams data)
        {
            runWithProperShader<RenderParams>(base.Render, data);
        }

        private void runWithProperShader<T>(Action<T> action, T data) where T : DrawParams
        {
            // Both textures must already exist, which means Compile has run since construction or
            // Dispose; otherwise these calls have no texture to bind.
            _transferTexture.EnableTexture(data.RenderContext, TextureBase.textureUnitType.VolumeTransfer);
            _volumeTexture.EnableTexture(data.RenderContext, TextureBase.textureUnitType.VolumeData);

            // Without an extra draw transformation, the stored inverse is used as is.
            Transformation worldToVolume = _worldToVolume;
            if (data.Transformation != null)
            {
                Transformation worldToWorld = new Transformation(data.Transformation.Matrix);
                worldToWorld.Invert();

                // World points are first taken back through the inverse draw transformation, then
                // into volume space. The product order matters for that mapping.
                worldToVolume = _worldToVolume * worldToWorld;
            }

            // The box is given in volume space, centred on the origin with half-size volumeExtent.
            // Both matrices are flattened column by column into float arrays.
            data.RenderContext.CurrentShaderTechnique?.Shader?.SetParameters(new VolumeRenderingShaderParameters(data.RenderContext)
            {
                CamPos = data.ShaderParams.Camera.Location,
                StepSize = StepSize,
                TransferTexture = 5,
                VolumeTexture = 6,
                RgbDiscardTexture = RgbDiscard,
                AlphaDiscardTexture = AlphaDiscard,
                DoGamma = ApplyGammaCorrection,
                Gamma = Gamma,
                CubeMin = new Point3D(-volumeExtent.X, -volumeExtent.Y, -volumeExtent.Z),
                CubeMax = volumeExtent,
                WorldToVolume = worldToVolume.MatrixAsVectorByColumn.ToFloatArray(),
                VolumeToWorld = volumeToWorld.MatrixAsVectorByColumn.ToFloatArray(),
                Backface = new BackfaceSettings(backfaceColorMethodType.EntityColor, Color.Black),
            });

            // The base draw runs only after the textures are bound and the parameters are set, so
            // the shader sees them for this draw.
            action(data);
        }

        public override EntitySurrogate ConvertToSurrogate()
        {
            // The surrogate path stores the fields the surrogate constructor reads back. That
            // constructor rebuilds the inverse matrix and the corner floats instead of storing
            // them.
            return new DicomVolumeSurrogate(this);
        }

        /// <summary>
        /// Populates a SerializationInfo with the data needed to serialize the target object.
        /// </summary>
        /// <param name="info">The serialization data to populate.</param>
        /// <param name="ctxt">The streaming context.</param>
        public override void GetObjectData(SerializationInfo info, StreamingContext ctxt)
        {
            // Textures and _cubeVertices are not written. The deserializing constructor rebuilds
            // the corners, and the next Compile rebuilds the textures.
            base.GetObjectData(info, ctxt);

            info.AddValue(nameof(SliceData), SliceData);

            info.AddValue(nameof(TransferFunctionKeys), TransferFunctionKeys);
            info.AddValue(nameof(StepSize), StepSize);
            info.AddValue(nameof(RgbDiscard), RgbDiscard);
            info.AddValue(nameof(AlphaDiscard), AlphaDiscard);
            info.AddValue(nameof(ApplyGammaCorrection), ApplyGammaCorrection);
            info.AddValue(nameof(Gamma), Gamma);
            // The enum is stored as a byte; the deserializing constructor reads it back with
            // GetByte.
            info.AddValue(nameof(transferFunctionInterpolationMode), (byte)transferFunctionInterpolationMode);
            info.AddValue(nameof(curveSamples), curveSamples);

            info.AddValue(nameof(volumeExtent), volumeExtent);
            info.AddValue(nameof(volumeToWorld), volumeToWorld);
        }

        /// <summary>
        /// Produces corners in the same order as CreateVerticesArray, but directly from size and
        /// centre, with no rotation.
        /// </summary>
        private static float[] CreateCubeFloatVertices(Size3D size, Point3D center)
        {
            float halfWidth = (float)(size.X * 0.5);
            float halfHeight = (float)(size.Y * 0.5);
            float halfDepth = (float)(size.Z * 0.5);
            float cx = (float)center.X;
            float cy = (float)center.Y;
            float cz = (float)center.Z;

            return new float[]
            {
                cx - halfWidth, cy - halfHeight, cz - halfDepth,
                cx + halfWidth, cy - halfHeight, cz - halfDepth,
                cx + halfWidth, cy + halfHeight, cz - halfDepth,
                cx - halfWidth, cy + halfHeight, cz - halfDepth,

                cx - halfWidth, cy - halfHeight, cz + halfDepth,
                cx + halfWidth, cy - halfHeight, cz + halfDepth,
                cx + halfWidth, cy + halfHeight, cz + halfDepth,
                cx - halfWidth, cy + halfHeight, cz + halfDepth,
            };
        }

        /// <summary>
        /// Builds the ±extent box corners in volume space, maps each one through the given
        /// transform, and flattens them into 24 floats in corner order.
        /// </summary>
        private static float[] CreateVerticesArray(Point3D volumeExtent, Transformation transformation)
        {
            int cornerIndex;
            var xPos = volumeExtent.X;
            var yPos = volumeExtent.Y;
            var zPos = volumeExtent.Z;
            Point3D[] volumeCubeVertices = new Point3D[]{
                    new Point3D(-xPos, -yPos, -zPos),
                    new Point3D(xPos, -yPos, -zPos),
                    new Point3D(xPos, yPos, -zPos),
                    new Point3D(-xPos, yPos, -zPos),

                    new Point3D(-xPos, -yPos, zPos),
                    new Point3D(xPos, -yPos, zPos),
                    new Point3D(xPos, yPos, zPos),
                    new Point3D(-xPos, yPos, zPos),
            };

            float[] cubeVertices = new float[8 * 3];

            for (cornerIndex = 0; cornerIndex < 8; cornerIndex++)
            {
                // Each corner is a new Point3D created above, so transforming it in place does not
                // change volumeExtent.
                volumeCubeVertices[cornerIndex].TransformBy(transformation);
                cubeVertices[cornerIndex * 3] = (float)volumeCubeVertices[cornerIndex].X;
                cubeVertices[cornerIndex * 3 + 1] = (float)volumeCubeVertices[cornerIndex].Y;
                cubeVertices[cornerIndex * 3 + 2] = (float)volumeCubeVertices[cornerIndex].Z;
            }

            return cubeVertices;
        }

        /// <summary>
        /// Defines the volume bounding box as well as the actual box to be rendered.
        /// </summary>
        /// <param name="blocks">The blocks collection.</param>
        /// <param name="layers">The layers collection.</param>
        /// <returns>The minimum and maximum corners of the bounding box.</returns>
        public override Point3D[] EstimateBoundingBox(BlockKeyedCollection blocks, LayerKeyedCollection layers)
        {
            // The corners are recomputed from the extent and volumeToWorld, so the box reflects
            // rotations as well. For example, a unit cube rotated 45 degrees about Z gets an X and
            // Y range of about ±0.707 instead of ±0.5.
            float[] cubeVertices = CreateVerticesArray(volumeExtent, volumeToWorld);
            int i;
            float minX = cubeVertices[0];
            float minY = cubeVertices[1];
            float minZ = cubeVertices[2];
            float maxX = minX;
            float maxY = minY;
            float maxZ = minZ;
            float coordX;
            float coordY;
            float coordZ;

            // Corner 0 seeds both min and max, so the loop starts at the second corner.
            for (i = 3; i < cubeVertices.Length; i += 3)
            {
                coordX = cubeVertices[i];
                coordY = cubeVertices[i + 1];
                coordZ = cubeVertices[i + 2];

                // The else-if never skips a needed update: max starts equal to min, so any value
                // below min cannot also be above max.
                if (coordX < minX)
                    minX = coordX;
                else if (coordX > maxX)
                    maxX = coordX;

                if (coordY < minY)
                    minY = coordY;
                else if (coordY > maxY)
                    maxY = coordY;

                if (coordZ < minZ)
                    minZ = coordZ;
                else if (coordZ > maxZ)
                    maxZ = coordZ;
            }

            // Returns an axis-aligned box as the [min, max] corner pair.
            return new Point3D[]
            {
                new Point3D(minX, minY, minZ),
                new Point3D(maxX, maxY, maxZ)
            };
        }

        /// <summary>
        /// Creates a new instance of the <see cref="DicomVolume"/> class that is a copy of the current instance.
        /// </summary>
        /// <returns>A clone copy of current item.</returns>
        public override object Clone()
        {
            // A plain clone never keeps tessellation.
            return new DicomVolume(this, false);
        }

        /// <summary>
        /// Creates a new entity that is a copy of the current instance, sharing the same tessellation unless regeneration is pending.
        /// </summary>
        /// <returns>A clone copy of current item.</returns>
        public override object CloneWithTessellation()
        {
            // Tessellation is kept unless a full regeneration is already pending, because keeping
            // it then would copy stale geometry.
            return new DicomVolume(this, RegenMode != regenType.RegenAndCompile);
        }

        /// <summary>
        /// Applies the specified transformation to the entity and updates the cube vertices.
        /// </summary>
        /// <param name="xform">The transformation to apply.</param>
        public override void TransformBy(Transformation xform)
        {
            // The base transform runs first; the corner floats and transforms specific to this
            // class are updated afterwards.
            base.TransformBy(xform);

            // Corners are transformed in double precision and written back as floats, in place in
            // the shared vertex array.
            for (int i = 0; i < _cubeVertices.Length; i += 3)
            {
                Point3D vertex = new Point3D(_cubeVertices[i], _cubeVertices[i + 1], _cubeVertices[i + 2]);
                vertex.TransformBy(xform);
                _cubeVertices[i] = (float)vertex.X;
                _cubeVertices[i + 1] = (float)vertex.Y;
                _cubeVertices[i + 2] = (float)vertex.Z;
            }

            // The new transform is prepended, so it acts after everything already in
            // volumeToWorld, and the inverse is recomputed from it. volumeExtent stays unchanged
            // in volume space.
            volumeToWorld = xform * volumeToWorld;
            _worldToVolume = new Transformation(volumeToWorld.Matrix);
            _worldToVolume.Invert();
        }

        /// <summary>
        /// Releases resources held by the DicomVolume.
        /// </summary>
        public override void Dispose()
        {
            // Fields are nulled after disposal, so a second Dispose does nothing and a later
            // Compile sees missing textures and creates new ones.
            _volumeTexture?.Dispose();
            _volumeTexture = null;

            _transferTexture?.Dispose();
            _transferTexture = null;

            base.Dispose();
        }

        /// <summary>
        /// Generates the RGBA transfer function lookup table sampled at 256 intensity steps.
        /// </summary>
        /// <returns>An array of colors representing the interpolated transfer function.</returns>
        protected virtual Color[] CreateTransferFunction()
        {
            // Reads TransferFunctionKeys, which is enumerated and so must be set when this runs.
            // Intensities not covered between the lowest and highest key keep the zero Vector4,
            // which is fully transparent black.
            SortedDictionary<int, Vector4> materialKeys = GetMaterialKeys(TransferFunctionKeys);
            Vector4[] evaluated = new Vector4[256];

            bool first = true;
            int currentKey = 0;
            int previousKey = 0;
            Vector4 currentValue = default;
            Vector4 previousValue = default;

            // Keys arrive in ascending order. Each step fills the slots strictly between the
            // previous key and the current one, and writes the previous key's own slot.
            foreach (var material in materialKeys)
            {
                // The first key has no neighbour to interpolate from; its slot is written
                // directly.
                if (first)
                {
                    first = false;
                    currentKey = material.Key;
                    currentValue = material.Value;
                    previousValue = material.Value;
                    previousKey = material.Key;
                    evaluated[previousKey] = previousValue;
                    continue;
                }

                previousKey = currentKey;
                previousValue = currentValue;

                currentKey = material.Key;
                currentValue = material.Value;

                // The slots between two keys mix the neighbouring colours. The mixing factor comes
                // from curveSamples via Interpolate, rather than from the raw fraction.
                evaluated[previousKey] = previousValue;
                // Dictionary keys are distinct, so the divisor is never zero. Keys next to each
                // other, such as 3 and 4, leave the inner loop empty.
                float inv = 1.0f / (currentKey - previousKey);

                for (int i = previousKey + 1; i < currentKey; i++)
                {
                    // Example with the HotMetal preset, linear mode, i=128 between keys 85 and
                    // 170: t01 = 43/85 ≈ 0.506. The Lerp then gives alpha 128, red 255, green 129
                    // and blue 0.
                    float t01 = inv * (i - previousKey);
                    float interp01 = (float)Interpolate(t01);
                    evaluated[i] = Vector4.Lerp(previousValue, currentValue, interp01);
                }
            }

            // The loop only writes previous keys, so the last key's slot is written here. If there
            // are no keys, everything stays zero.
            if (!first)
                evaluated[currentKey] = currentValue;

            Color[] colors = new Color[evaluated.Length];
            for (int i = 0; i < evaluated.Length; i++)
            {
                Vector4 vec = evaluated[i];
                // Vector4 holds R,G,B,A in X,Y,Z,W, so W goes first as the alpha argument of
                // FromArgb. Each channel is scaled back from 0..1 and rounded to 0..255.
                colors[i] = Color.FromArgb(
                    (int)Math.Round(vec.W * 255f),
                    (int)Math.Round(vec.X * 255f),
                    (int)Math.Round(vec.Y * 255f),
                    (int)Math.Round(vec.Z * 255f)
                );
            }

            return colors;
        }

        private static SortedDictionary<int, Vector4> GetMaterialKeys(SortedDictionary<byte, Color> colors)
        {
            SortedDictionary<int, Vector4> materialKeys = new SortedDictionary<int, Vector4>();

            foreach (var color in colors)
            {
                var key = color.Key;
                var rgbaColor = color.Value;
                // Each channel is divided by 255, so a byte of 128 becomes about 0.502. The byte
                // key is widened to int so CreateTransferFunction can index and subtract with it.
                materialKeys[key] = new Vector4(rgbaColor.R / 255f, rgbaColor.G / 255f, rgbaColor.B / 255f, rgbaColor.A / 255f);
            }

            return materialKeys;
        }

        /// <summary>
        /// Reads the sampled curve with linear interpolation between table entries. Inputs at or
        /// beyond 0 and 1 are clamped to the first and last sample.
        /// </summary>
        private double Interpolate(double value01)
        {
            if (value01 <= 0.0)
                return curveSamples[0];
            if (value01 >= 1.0)
                return curveSamples[255];

            // Example: 0.5 maps to position 127.5, which reads entries 127 and 128 with weight 0.5
            // each. Inputs just below 1 cap the upper index at 255.
            var posF = value01 * 255.0;
            int lowIdx = (int)Math.Floor(posF);
            int highIdx = Math.Min(lowIdx + 1, 255);
            double frac = posF - lowIdx;

            double valueLow = curveSamples[lowIdx];
            double valueHigh = curveSamples[highIdx];

            return valueLow * (1.0 - frac) + valueHigh * frac;
        }

        /// <summary>
        /// Lazily created shared curves; they depend on no instance state, so all volumes can reuse
        /// them.
        /// </summary>
        private static InterpolationCurve linearCurve;
        private static InterpolationCurve smoothstepCurve;
        private static InterpolationCurve easeInCurve;
        private static InterpolationCurve easeOutCurve;

        /// <summary>
        /// Applies a predefined transfer function preset to the DicomVolume.
        /// </summary>
        /// <param name="transferFunctionMode">The predefined transfer function preset to apply.</param>
        public void ApplyTransferFunctionPreset(transferFunctionType transferFunctionMode)
        {
            // Assigning through the property marks the transfer texture dirty and raises
            // RegenMode, so the preset takes effect on the next Compile.
            TransferFunctionKeys = GetDefaultTransferFunction(transferFunctionMode);
        }

        private static SortedDictionary<byte, Color> GetDefaultTransferFunction(transferFunctionType transferFunction)
        {
            // A new dictionary is returned on each call, so changing one volume's keys never
            // affects another volume or a later preset.
            switch (transferFunction)
            {
                // In each preset, the first FromArgb argument is the opacity. Here the opacity
                // stays low (0 to 102), so dense values show through the other tissue.
                case transferFunctionType.Default: // CT scan
                    return new SortedDictionary<byte, Color>
                    {
                        { 0, Color.FromArgb(0, 0, 0, 0) },          // air / background
                        { 40, Color.FromArgb(3, 26, 26, 38) },      // soft tissue low density
                        { 80, Color.FromArgb(8, 51, 77, 102) },     // soft tissue / muscle
                        { 120, Color.FromArgb(20, 128, 153, 179) }, // denser soft tissue
                        { 160, Color.FromArgb(38, 230, 204, 153) }, // bone transition
                        { 200, Color.FromArgb(64, 255, 230, 179) }, // dense bone
                        { 255, Color.FromArgb(102, 255, 255, 230) } // very dense bone
                    };

                case transferFunctionType.Grayscale:
                    // The only two keys are the ends, so colour and opacity ramp together from
                    // transparent black to opaque white across all 256 intensities.
                    return new SortedDictionary<byte, Color>
                    {
                        { 0, Color.FromArgb(0, 0, 0, 0) },          // transparent, black
                        { 255, Color.FromArgb(255, 255, 255, 255) } // opaque, white
                    };

                case transferFunctionType.HotMetal:
                    return new SortedDictionary<byte, Color>
                    {
                        { 0, Color.FromArgb(0, 0, 0, 0) },          // transparent, black
                        { 85, Color.FromArgb(85, 255, 0, 0) },      // medium, red
                        { 170, Color.FromArgb(170, 255, 255, 0) },  // medium to high, yellow
                        { 255, Color.FromArgb(255, 255, 255, 255) } // opaque, white
                    };

                case transferFunctionType.Bone:
                    return new SortedDictionary<byte, Color>
                    {
                        { 0, Color.FromArgb(0, 30, 25, 20) },          // air / low density background
                        { 128, Color.FromArgb(128, 150, 130, 100) },   // soft tissue / mid intensity (bone-like tone)
                        { 255, Color.FromArgb(255, 255, 245, 220) }    // high-intensity dense bone
                    };

                case transferFunctionType.Rainbow:
                    return new SortedDictionary<byte, Color>
                    {
                        { 0, Color.FromArgb(0, 0, 0, 255) },         // blue
                        { 64, Color.FromArgb(64, 0, 255, 255) },     // cyan
                        { 128, Color.FromArgb(128, 0, 255, 0) },     // green
                        { 192, Color.FromArgb(192, 255, 255, 0) },   // yellow
                        { 255, Color.FromArgb(255, 255, 0, 0) },     // red
                    };

                // Any preset value not listed here throws, both from the constructor path and from
                // ApplyTransferFunctionPreset.
                default:
                    throw new ArgumentOutOfRangeException();
            }
        }
    }
}
