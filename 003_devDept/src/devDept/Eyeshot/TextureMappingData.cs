/*
 * Holds texture mapping settings: a mapping mode, X and Y scales, a Min/Max pair of points and an
 * optional transformation. The main constructor stores the objects it is given by reference. The
 * copy constructor, which Clone uses, gives the copy its own Min, Max and transformation.
 * ConvertToSurrogate wraps the instance in a TextureMappingDataSurrogate.
 */
using devDept.Geometry;
using devDept.Serialization;
using System;
using System.ComponentModel.Design.Serialization;

namespace devDept.Eyeshot
{
    [Serializable]
    public class TextureMappingData : ICloneable
    {
        /// <summary>
        /// The five-argument form leaves Transformation null.
        /// </summary>
        public TextureMappingData(textureMappingType mappingMode, double scaleX, double scaleY, Point3D min, Point3D max) : this(mappingMode, scaleX, scaleY, min, max, null)
        { }
        public TextureMappingData(textureMappingType mappingMode, double scaleX, double scaleY, Point3D min, Point3D max, Transformation transformation)
        {
            Max = max;
            Min = min;
            MappingMode = mappingMode;
            ScaleX = scaleX;
            ScaleY = scaleY;
            Transformation = transformation;
        }

        public TextureMappingData(TextureMappingData another)
        {
            ScaleX = another.ScaleX;
            ScaleY = another.ScaleY;
            Min = (Point3D)another.Min.Clone();
            Max = (Point3D)another.Max.Clone();
            MappingMode = another.MappingMode;
            // Min and Max must be non-null because they are cloned unconditionally; a null
            // Transformation stays null in the copy.
            if (another.Transformation != null)
                Transformation = (Transformation)another.Transformation.Clone();
        }

        
        public Transformation Transformation { get; set; }
        public Point3D Max { get; set; }
        public Point3D Min { get; set; }
        public textureMappingType MappingMode { get; set; }
        public double ScaleX { get; set; }
        public double ScaleY { get; set; }


        public virtual object Clone()
        {
            return new TextureMappingData(this);
        }

        public TextureMappingDataSurrogate ConvertToSurrogate()
        {
            return new TextureMappingDataSurrogate(this);
        }
    }
}
