// Stand-in for CoreExtension (the viewer's render engine): how its primitives draw themselves
// with OpenGL when the scene is drawn (plain immediate-mode polygons, lines and sphere strips,
// coloured by their material's diffuse colour and alpha).
using System.Collections.Generic;
using System.Drawing;
using CoreExtension.AssetsExtension;
using CoreExtension.CoreExtension;
using CoreExtension.PrimitivesExtension;
using SharpGL;
using SharpGL.SceneGraph;
using SharpGL.SceneGraph.Core;

namespace CoreExtension.CoreExtension
{
    internal static class GLDraw
    {
        public static void Colour(OpenGL gl, Color colour, int alpha)
        {
            gl.Color(colour.R / 255f, colour.G / 255f, colour.B / 255f, alpha / 255f);
        }

        public static void Polygons(OpenGL gl, IEnumerable<PolygonExtension> polygons)
        {
            foreach (var polygon in polygons)
            {
                var material = polygon.MaterialExt;
                if (!polygon.IsEnabled || (material != null && !material.Visibility)) continue;
                if (material != null) Colour(gl, material.Diffuse, material.AlphaChannelValue);
                var outline = polygon.OutlineVertices();
                var n = VertexExtension.Normal(outline);
                gl.Normal(n.X, n.Y, n.Z);
                gl.Begin(OpenGL.GL_POLYGON);
                foreach (var v in outline) gl.Vertex(v.X, v.Y, v.Z);
                gl.End();
            }
        }
    }
}

namespace CoreExtension.PrimitivesExtension
{
    public partial class PolygonContainer : IRenderable
    {
        public void Render(OpenGL gl, RenderMode renderMode)
        {
            GLDraw.Polygons(gl, Polygons);
        }
    }

    public partial class Line : IRenderable
    {
        public void Render(OpenGL gl, RenderMode renderMode)
        {
            gl.LineWidth(LineWidth);
            gl.Color(Color.R, Color.G, Color.B, Color.A);
            gl.Begin(OpenGL.GL_LINES);
            gl.Vertex(Start.X, Start.Y, Start.Z);
            gl.Vertex(End.X, End.Y, End.Z);
            gl.End();
        }
    }

    public partial class SphereExtension : IRenderable
    {
        public void Render(OpenGL gl, RenderMode renderMode)
        {
            if (MaterialExt != null)
            {
                if (!MaterialExt.Visibility) return;
                GLDraw.Colour(gl, MaterialExt.Diffuse, MaterialExt.AlphaChannelValue);
            }
            var points = GetSphereVertices();
            int ring = Slices + 1;
            for (int i = 0; i < Stacks; i++)
            {
                gl.Begin(OpenGL.GL_QUAD_STRIP);
                for (int j = 0; j <= Slices; j++)
                {
                    foreach (var p in new[] { points[i * ring + j], points[(i + 1) * ring + j] })
                    {
                        var n = p - Center;
                        gl.Normal(n.X, n.Y, n.Z);
                        gl.Vertex(p.X, p.Y, p.Z);
                    }
                }
                gl.End();
            }
        }
    }
}

namespace CoreExtension.ImportContainer
{
    public partial class ObjPolygonGroup : IRenderable
    {
        public void Render(OpenGL gl, RenderMode renderMode)
        {
            GLDraw.Polygons(gl, Polygons);
        }
    }
}
