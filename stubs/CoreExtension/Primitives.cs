// Stand-in for CoreExtension (the viewer's render engine): the scene primitives the viewer and
// the scene control use. Geometry, bounds and materials are held and computed for real; nothing
// here talks to OpenGL.
using System;
using System.Collections.Generic;
using System.Linq;
using CoreExtension.AssetsExtension;
using CoreExtension.CoreExtension;
using SharpGL;
using SharpGL.SceneGraph;
using SharpGL.SceneGraph.Core;
using SharpGL.SceneGraph.Lighting;
using SharpGL.SceneGraph.Primitives;
using SharpGL.SceneGraph.Transformations;

namespace CoreExtension.PrimitivesExtension
{
    /// <summary>
    /// A polygon with its own extended material. Its outline is held in Vertices and one face
    /// over all of them.
    /// </summary>
    public class PolygonExtension : Polygon
    {
        public PolygonExtension()
        {
            MaterialExt = new MaterialExtension();
        }

        /// <summary>
        /// Builds the polygon from an outline; the face indexes the vertices in order.
        /// </summary>
        public PolygonExtension(IEnumerable<Vertex> outline) : this()
        {
            AddFaceFromVertexData(outline.ToArray());
        }

        public MaterialExtension MaterialExt { get; set; }

        /// <summary>
        /// True when the polygon was split into triangles; NonTriagulatedVertices then holds
        /// the original outline.
        /// </summary>
        public bool IsTriangulated { get; set; }

        public List<Vertex> NonTriagulatedVertices { get; set; }

        /// <summary>
        /// The triangles a triangulated polygon is drawn with; each carries its own material.
        /// </summary>
        public List<PolygonExtension> Triangles { get; set; } = new List<PolygonExtension>();

        /// <summary>
        /// Which face of its container the polygon is.
        /// </summary>
        public FaceAlignment FaceAlignment { get; set; } = FaceAlignment.None;

        /// <summary>
        /// Recomputes the texture coordinates of every vertex from the material's mapping
        /// (planar on the main axis of the normal, then scale, rotation and offset).
        /// </summary>
        public void UpdateUVs()
        {
            UVs.Clear();
            var normal = Normal();
            foreach (var vertex in Vertices)
            {
                UVs.Add(VertexExtension.PlanarUV(vertex, normal, MaterialExt));
            }
            foreach (var face in Faces)
            {
                foreach (var index in face.Indices)
                {
                    index.UV = index.Vertex;
                }
            }
            foreach (var triangle in Triangles)
            {
                triangle.UpdateUVs();
            }
        }

        /// <summary>
        /// The outline in face order (the first face), or the plain vertex list.
        /// </summary>
        public List<Vertex> OutlineVertices()
        {
            if (Faces.Count > 0 && Faces[0].Indices.Count > 0)
            {
                return Faces[0].Indices.Select(i => Vertices[i.Vertex]).ToList();
            }
            return Vertices.ToList();
        }

        /// <summary>
        /// Unit normal of the outline (Newell's method); zero for a degenerate outline.
        /// </summary>
        public Vertex Normal()
        {
            return VertexExtension.Normal(OutlineVertices());
        }
    }

    /// <summary>
    /// The place of a polygon in its container.
    /// </summary>
    public enum FaceAlignment
    {
        None,
        ContainerBottom,
        ContainerTop,
        ContainerEdge
    }

    /// <summary>
    /// A named group of polygons forming one solid part (bottom, edges, top).
    /// </summary>
    public partial class PolygonContainer : SceneElement
    {
        public PolygonContainer()
        {
            Polygons = new List<PolygonExtension>();
        }

        public PolygonContainer(string name) : this()
        {
            Name = name;
        }

        public List<PolygonExtension> Polygons { get; set; }

        /// <summary>
        /// Free text the scene file gives the part.
        /// </summary>
        public object Tag { get; set; }

        public IEnumerable<Vertex> AllVertices()
        {
            return Polygons.SelectMany(p => p.Vertices);
        }

        public Vertex MinimalVertex()
        {
            return VertexExtension.GetMinVertexFromList(AllVertices().ToList());
        }

        public Vertex MaximalVertex()
        {
            return VertexExtension.GetMaxVertexFromList(AllVertices().ToList());
        }

        /// <summary>
        /// Frozen containers are drawn from a prepared list; without an OpenGL context this only
        /// records the state.
        /// </summary>
        public bool IsFrozen { get; private set; }

        public void Freeze(OpenGL gl)
        {
            IsFrozen = true;
        }

        public void Unfreeze(OpenGL gl)
        {
            IsFrozen = false;
        }
    }

    /// <summary>
    /// A line segment, used for outlines.
    /// </summary>
    public partial class Line : SceneElement
    {
        public Line()
        {
            Start = new Vertex();
            End = new Vertex();
            LineWidth = 1;
            Color = new GLColor(1, 1, 1, 1);
        }

        public Vertex Start { get; set; }
        public Vertex End { get; set; }
        public float LineWidth { get; set; }
        public GLColor Color { get; set; }
    }

    /// <summary>
    /// A sphere with an extended material.
    /// </summary>
    public partial class SphereExtension : SceneElement
    {
        public SphereExtension()
        {
            Center = new Vertex(0, 0, 0);
            Radius = 1;
            Slices = 24;
            Stacks = 12;
            MaterialExt = new MaterialExtension();
        }

        public Vertex Center { get; set; }
        public float Radius { get; set; }
        public int Slices { get; set; }
        public int Stacks { get; set; }
        public MaterialExtension MaterialExt { get; set; }

        /// <summary>
        /// Rotation of the sphere's texture about its centre.
        /// </summary>
        public LinearTransformation Transformation { get; set; } = new LinearTransformation();

        /// <summary>
        /// Id of the light placed inside the sphere (a lamp shade), 0 for none.
        /// </summary>
        public int ContainedLightId { get; set; }

        /// <summary>
        /// Texture coordinates per point of GetSphereVertices (longitude, latitude), turned by
        /// the rotation about Z.
        /// </summary>
        public List<UV> UVs { get; } = new List<UV>();

        public bool IsCreatedInContext { get; private set; }

        public bool CheckIfLightIsContained(Light light)
        {
            Vertex d = light.Position - Center;
            return d.Magnitude() < Radius;
        }

        public void CreateInContext(OpenGL gl)
        {
            IsCreatedInContext = true;
        }

        public void DestroyInContext(OpenGL gl)
        {
            IsCreatedInContext = false;
        }

        public void UpdateUVs()
        {
            UVs.Clear();
            float turn = (Transformation.RotateZ + (MaterialExt?.LinearTransformation.RotateZ ?? 0)) / 360f;
            for (int i = 0; i <= Stacks; i++)
            {
                for (int j = 0; j <= Slices; j++)
                {
                    UVs.Add(new UV((float)j / Slices + turn, (float)i / Stacks));
                }
            }
        }

        /// <summary>
        /// Points on the sphere, ring by ring from the top, each ring closed.
        /// </summary>
        public Vertex[] GetSphereVertices()
        {
            var list = new List<Vertex>();
            for (int i = 0; i <= Stacks; i++)
            {
                double phi = Math.PI * i / Stacks;
                for (int j = 0; j <= Slices; j++)
                {
                    double theta = 2 * Math.PI * j / Slices;
                    list.Add(new Vertex(
                        Center.X + (float)(Radius * Math.Sin(phi) * Math.Cos(theta)),
                        Center.Y + (float)(Radius * Math.Sin(phi) * Math.Sin(theta)),
                        Center.Z + (float)(Radius * Math.Cos(phi))));
                }
            }
            return list.ToArray();
        }
    }
}
