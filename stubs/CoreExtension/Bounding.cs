// Stand-in for CoreExtension (the viewer's render engine): the bounding containers that group
// the scene's parts (the whole scene, a cabinet); their bounds are computed from the contents.
using System.Linq;
using CoreExtension.PrimitivesExtension;
using SharpGL;
using SharpGL.SceneGraph;
using SharpGL.SceneGraph.Core;

namespace CoreExtension.CoreExtension
{
    /// <summary>
    /// Which kind of elements a bounding container gathers.
    /// </summary>
    public enum BoundingContainerLevel
    {
        WholeSceneElements,
        CabinetElements,
        SingleElements
    }

    /// <summary>
    /// A named container whose bounds are those of every vertex below it.
    /// </summary>
    public class BoundingContainer : SceneElement
    {
        public BoundingContainer()
        {
        }

        public BoundingContainer(string name, BoundingContainerLevel level)
        {
            Name = name;
            Level = level;
        }

        public BoundingContainerLevel Level { get; set; }

        /// <summary>
        /// How far the contents have been moved from where they were loaded.
        /// </summary>
        public Vertex Offset { get; set; } = new Vertex(0, 0, 0);

        public Vertex MinVertex { get; private set; }
        public Vertex MaxVertex { get; private set; }

        /// <summary>
        /// Moves every vertex below the container so that its offset becomes the given one.
        /// </summary>
        public void MoveTo(Vertex offset, OpenGL gl)
        {
            Vertex delta = offset - Offset;
            VertexExtension.Translate(this, delta);
            Offset = new Vertex(offset);
            SetBoundingValues();
        }

        /// <summary>
        /// Recomputes MinVertex and MaxVertex from the contents.
        /// </summary>
        public void SetBoundingValues()
        {
            MinVertex = MinimalVertex();
            MaxVertex = MaximalVertex();
        }

        public Vertex MinimalVertex()
        {
            var all = VertexExtension.VerticesBelow(this).ToList();
            return all.Count == 0 ? new Vertex(0, 0, 0) : VertexExtension.GetMinVertexFromList(all);
        }

        public Vertex MaximalVertex()
        {
            var all = VertexExtension.VerticesBelow(this).ToList();
            return all.Count == 0 ? new Vertex(0, 0, 0) : VertexExtension.GetMaxVertexFromList(all);
        }
    }

    /// <summary>
    /// A group of parts (e.g. one cabinet) that may be switched off as a whole; it is not moved,
    /// and its bounds are kept in MinVertex and MaxVertex.
    /// </summary>
    public class ComplexBoundingContainer : SceneElement
    {
        public ComplexBoundingContainer()
        {
        }

        public ComplexBoundingContainer(string name)
        {
            Name = name;
        }

        public Vertex MinVertex { get; private set; }
        public Vertex MaxVertex { get; private set; }

        public void SetBoundingValues()
        {
            var all = VertexExtension.VerticesBelow(this).ToList();
            MinVertex = VertexExtension.GetMinVertexFromList(all);
            MaxVertex = VertexExtension.GetMaxVertexFromList(all);
        }
    }

}
