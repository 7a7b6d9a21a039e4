// Stand-in for the devDept.Graphics part of the devDept.Eyeshot CAD control (not served by any
// registry): materials, background and light settings hold their values; the render-context types
// exist for entities that override drawing and do no drawing.
using System;
using System.Drawing;
using devDept.Geometry;

namespace devDept.Graphics
{
    public enum backgroundStyleType { Solid, LinearGradient, CubicGradient, GradientBottomTop, BiColor, TwoColors, Gradient }
    public enum colorThemeType { Auto, Light, OffWhite, Dark }
    public enum lightType { Directional, Point, Spot }
    public enum projectionType { Perspective, Orthographic, Parallel }
    public enum realisticShadowQualityType { Low, Medium, High }
    public enum shadowType { None, Flat, GroundShadow, Heavy, Mapped4, Realistic, ShadowMap, PlanarShadows, Simple, ProjectionMap }
    public enum primitiveType { TriangleList, LineList, PointList }
    public enum shaderType { VolumeRendering, VolumeRenderingPseudoColor, VolumeRenderingSelected, VolumeRenderingSelectedWithHalo }
    public enum textureFilteringFunctionType { Nearest, Linear }
    public enum backfaceColorMethodType { EntityColor, SingleColor }

    /// <summary>Named surface look: colours, shininess and an optional texture image.</summary>
    [Serializable]
    public class Material : ICloneable
    {
        public string Name;
        public Color Ambient = Color.Black, Diffuse = Color.Gray, Specular = Color.White, Emission = Color.Black;
        public float Shininess;
        public float Environment;
        public Bitmap TextureImage;
        public double Density;
        public double TextureLength;
        public massUnitsType MassUnits;
        public linearUnitsType LinearUnits;
        public TextureBase Texture;
        public Material() { }
        public Material(string name) { Name = name; }
        public Material(string name, Color diffuse) { Name = name; Diffuse = diffuse; }
        public Material(string name, Color diffuse, Color specular, double shininess, Image textureImage)
        {
            Name = name; Diffuse = diffuse; Specular = specular; Shininess = (float)shininess; TextureImage = textureImage as Bitmap ?? (textureImage == null ? null : new Bitmap(textureImage));
        }
        public Material(string name, Color ambient, Color diffuse, Color specular, float shininess, float environment)
        {
            Name = name; Ambient = ambient; Diffuse = diffuse; Specular = specular; Shininess = shininess; Environment = environment;
        }
        public object Clone() => MemberwiseClone();
        public override string ToString() => Name;
    }

    public class BackgroundSettings
    {
        public backgroundStyleType StyleMode;
        public Color TopColor, BottomColor, IntermediateColor;
        public colorThemeType ColorTheme;
        public BackgroundSettings() { }
        public BackgroundSettings(backgroundStyleType style, Color bottom, Color intermediate, Color top, params object[] rest)
        {
            StyleMode = style; BottomColor = bottom; IntermediateColor = intermediate; TopColor = top;
        }
    }

    public class LightSettings
    {
        public Vector3D Direction;
        public Color Color = Color.White, Specular = Color.White;
        public bool Active = true, Stationary, YieldShadow;
        public lightType Type;
        public Point3D Position;
        public double LinearAttenuation;
        public LightSettings() { }
        public LightSettings(Vector3D direction, Color color, Color specular, bool active, bool stationary, bool yieldShadow, lightType type, Point3D position, params object[] rest)
        {
            Direction = direction; Color = color; Specular = specular; Active = active; Stationary = stationary; YieldShadow = yieldShadow; Type = type; Position = position;
        }
    }

    /// <summary>Drawing context of the stand-in: textures and buffers are recorded, nothing is drawn.</summary>
    public class RenderContextBase
    {
        public static readonly Color selectionWithThickHaloColor = Color.FromArgb(255, 255, 200, 0);
        public ShaderTechnique CurrentShaderTechnique;
        public shaderType CurrentShader;
        public Color MaterialFrontDiffuse;
        public void CompileVBO(object drawData, Action<RenderContextBase, object> drawCommand, VBOParams vboParams, bool dynamic) { }
        public TextureBase CreateTexture1D(Color[] colors, textureFilteringFunctionType minFilter, textureFilteringFunctionType magFilter, bool clamp, bool mipmaps) => new TextureBase(colors);
        public TextureBase CreateTexture3D(byte[][] slices, textureFilteringFunctionType minFilter, textureFilteringFunctionType magFilter) => new TextureBase(slices);
        public void DrawIndexedTriangles(VBOParams p) { }
        public void SetShader(shaderType type) { CurrentShader = type; }
        public void SetMaterialFrontDiffuse(Color color, bool selected) { MaterialFrontDiffuse = color; }
    }

    public class ShaderTechnique { public ShaderBase Shader; }
    public class ShaderBase
    {
        public object Parameters;
        public void SetParameters(object parameters) { Parameters = parameters; }
    }

    public class TextureBase : IDisposable
    {
        public enum textureUnitType { VolumeTransfer, VolumeData }
        public object Data;
        public TextureBase(object data) { Data = data; }
        public void EnableTexture(RenderContextBase rc, textureUnitType unit) { }
        public void Dispose() { Data = null; }
    }

    public class VBOParams
    {
        public float[] vertices;
        public int[] indices;
        public float[] normals;
        public primitiveType primitiveMode;
    }

    public class BackfaceSettings
    {
        public backfaceColorMethodType ColorMethod; public Color Color;
        public BackfaceSettings(backfaceColorMethodType method, Color color) { ColorMethod = method; Color = color; }
    }

    public class VolumeRenderingShaderParameters
    {
        public VolumeRenderingShaderParameters(RenderContextBase rc) { }
        public Point3D CamPos;
        public float StepSize;
        public int TransferTexture, VolumeTexture;
        public float RgbDiscardTexture, AlphaDiscardTexture;
        public bool DoGamma;
        public float Gamma;
        public Point3D CubeMin, CubeMax;
        public float[] WorldToVolume, VolumeToWorld;
        public BackfaceSettings Backface;
    }
}
