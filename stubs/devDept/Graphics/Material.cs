// Stand-in for the devDept CAD library, written from its callers (023_CAD): named materials of a workspace and
// the render context the drawing hooks draw with (it draws nothing).
using System.Drawing;
using devDept.Geometry;

namespace devDept.Graphics
{
    public class Material
    {
        public string Name { get; }
        public Color Ambient { get; set; }
        public Color Diffuse { get; set; }
        public Color Specular { get; set; }
        public float Shininess { get; set; }

        public Material(string name, Color diffuse) : this(name, diffuse, diffuse, Color.White, 0) { }

        public Material(string name, Color ambient, Color diffuse, Color specular, float shininess)
        {
            Name = name;
            Ambient = ambient;
            Diffuse = diffuse;
            Specular = specular;
            Shininess = shininess;
        }
    }

    public class RenderContextBase
    {
        /// <summary>Draws a line between each pair of points (the stand-in draws nothing).</summary>
        public void DrawLines(Point3D[] points) { }

        /// <summary>Draws the closed polyline through the points (the stand-in draws nothing).</summary>
        public void DrawLineLoop(Point3D[] points) { }
    }
}
