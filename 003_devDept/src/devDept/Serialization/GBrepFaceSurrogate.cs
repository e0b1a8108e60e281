/*
 * Captures a B-rep Face as plain public fields (surface, loops, sense, color and texture mapping)
 * and rebuilds a Face from them. CopyDataFromObject fills the fields from a live face.
 * ConvertToObject passes the surface, loops, sense and color to the Face constructor, then runs
 * CopyDataToObject to set sense, color and the four texture values. Surface and loops reach the
 * new face only through the constructor. The implicit operators let a face and its surrogate stand
 * in for each other, and both map null to null.
 */
using devDept.Geometry;
using devDept.Geometry.Entities.GBrep;
using System;

namespace devDept.Serialization
{
    public class GBrepFaceSurrogate : Surrogate<Face>
    {
        #region Constructors

        public GBrepFaceSurrogate(Face face)
            : base(face)
        {
        }

        #endregion

        #region Properties

        public AnalyticSurf Surface;
        public Loop[] Loops;
        public bool Sense;
        /// <summary>
        /// Nullable, so a null color on the face is stored and restored as null rather than as a
        /// default value.
        /// </summary>
        public int? ARGB;

        // Texture properties
        public float TextureOffsetU;
        public float TextureScaleU;
        public float TextureOffsetV;
        public float TextureScaleV;

        #endregion

        protected override Face ConvertToObject()
        {
            // A missing loop array becomes an empty one, so the constructor never receives null
            // loops.
            var face = new Face(Surface, Loops ?? Array.Empty<Loop>(), Sense, ARGB);
            CopyDataToObject(face);

            return face;
        }

        protected override void CopyDataToObject(Face face)
        {
            face.Sense = Sense;
            face.ARGB = ARGB;

            face.TextureOffsetU = TextureOffsetU;
            face.TextureScaleU = TextureScaleU;
            face.TextureOffsetV = TextureOffsetV;
            face.TextureScaleV = TextureScaleV;
        }

        protected override void CopyDataFromObject(Face face)
        {
            Surface = face.Surface;
            Loops = face.Loops;
            Sense = face.Sense;
            ARGB = face.ARGB;

            TextureOffsetU = face.TextureOffsetU;
            TextureScaleU = face.TextureScaleU;
            TextureOffsetV = face.TextureOffsetV;
            TextureScaleV = face.TextureScaleV;
        }

        #region Operators

        public static implicit operator Face(GBrepFaceSurrogate surrogate)
        {
            return surrogate?.ConvertToObject();
        }

        public static implicit operator GBrepFaceSurrogate(Face source)
        {
            return source?.ConvertToSurrogate();
        }

        #endregion
    }
}
