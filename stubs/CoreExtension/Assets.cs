// Stand-in for CoreExtension (the viewer's render engine): the extended material a polygon
// carries (texture path and pixels, alpha, texture mapping).
using System;
using CoreExtension.CoreExtension;
using SharpGL.SceneGraph;
using SharpGL.SceneGraph.Assets;
using SharpGL.SceneGraph.Transformations;

namespace CoreExtension.AssetsExtension
{
    public class MaterialExtension : Material
    {
        private float _specularShininess;

        public MaterialExtension()
        {
            TexturePath = ".bmp";
            AlphaChannelValue = 255;
            Visibility = true;
            TransparentBackgroundRemovalValueRange = 0;
            MaxTextureVertex = new Vertex(0, 0, 0);
            MinTextureVertex = new Vertex(0, 0, 0);
            LinearTransformation = new LinearTransformation { ScaleX = 1, ScaleY = 1, ScaleZ = 1 };
            Ambient = System.Drawing.Color.White;
            Diffuse = System.Drawing.Color.White;
            Specular = System.Drawing.Color.Black;
            Emission = System.Drawing.Color.Black;
        }

        public string TexturePath { get; set; }
        public int AlphaChannelValue { get; set; }
        public bool Visibility { get; set; }
        public ImageDictionary Image { get; set; }
        public int ImageWidth { get; set; }
        public int ImageHeight { get; set; }
        public bool HasVaryingAlphaChannelValues { get; set; }
        public byte TransparentBackgroundRemovalValueRange { get; set; }
        public Vertex MaxTextureVertex { get; set; }
        public Vertex MinTextureVertex { get; set; }
        public bool IsMemberOfTextureGroup { get; set; }
        public float RefractionIndex { get; set; } = 1;

        /// <summary>
        /// Offset (TranslateX/Y), scale (ScaleX/Y) and rotation (RotateZ, degrees) of the texture.
        /// </summary>
        public LinearTransformation LinearTransformation { get; set; }

        public void SetSpecularShininess(float value)
        {
            _specularShininess = value;
            Shininess = value;
        }

        public float GetSpecularShininess()
        {
            return _specularShininess;
        }

        /// <summary>
        /// A copy with its own transformation and vertices; the pixels and GL texture are shared.
        /// </summary>
        public object Clone()
        {
            var copy = (MaterialExtension)MemberwiseClone();
            copy.MaxTextureVertex = new Vertex(MaxTextureVertex);
            copy.MinTextureVertex = new Vertex(MinTextureVertex);
            copy.LinearTransformation = new LinearTransformation
            {
                TranslateX = LinearTransformation.TranslateX,
                TranslateY = LinearTransformation.TranslateY,
                TranslateZ = LinearTransformation.TranslateZ,
                RotateX = LinearTransformation.RotateX,
                RotateY = LinearTransformation.RotateY,
                RotateZ = LinearTransformation.RotateZ,
                ScaleX = LinearTransformation.ScaleX,
                ScaleY = LinearTransformation.ScaleY,
                ScaleZ = LinearTransformation.ScaleZ
            };
            return copy;
        }
    }
}
