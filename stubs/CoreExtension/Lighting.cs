// Stand-in for CoreExtension (the viewer's render engine): a point light with an intensity and a
// shadow switch, used by the ray tracer.
using System;
using System.Drawing;
using SharpGL.SceneGraph;
using SharpGL.SceneGraph.Lighting;

namespace CoreExtension.LightingExtension
{
    public class LightExtension : Light
    {
        public LightExtension()
        {
            Name = "Light";
            Intensity = 1000;
            ResultsShadow = false;
            On = true;
        }

        private float _intensity;

        /// <summary>
        /// Strength in millimetres: a light lights fully up to this distance (Intensity / 100
        /// scene units, a scene unit being 100 mm) and falls off beyond it. For OpenGL drawing
        /// the light's diffuse colour is the matching grey (5000 and more is white).
        /// </summary>
        public float Intensity
        {
            get => _intensity;
            set
            {
                _intensity = value;
                int grey = (int)Math.Round(255 * Math.Max(0, Math.Min(1, value / 5000f)));
                Diffuse = Color.FromArgb(grey, grey, grey);
                Specular = Color.Black;
            }
        }

        /// <summary>
        /// Whether the light casts shadows in the ray tracer.
        /// </summary>
        public bool ResultsShadow { get; set; }

        public int Id { get; set; }
    }
}
