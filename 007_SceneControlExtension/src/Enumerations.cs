/*
 * Defines six named view directions for an orthographic camera mode.
 */
namespace SceneControlExtension
{
    public class Enumerations
    {
        public enum OrthoCameraMode 
        {
            Top,
            Bottom,
            Front,
            Back,
            Left,
            Right,
        }
    }
}
