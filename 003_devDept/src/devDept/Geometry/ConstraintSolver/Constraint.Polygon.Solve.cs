/*
 * Builds the polygon residuals from the vertex array, where each side occupies a start-point and
 * end-point pair. When the array is missing or empty, it first rebuilds vertices from the
 * referenced entities. It then emits, in order, the joins between sides, the equal side lengths,
 * the turn angles and the two center terms.
 */
using System.Collections.Generic;
using System.Linq;
using devDept.Eyeshot.Translators;
using devDept.Geometry.ConstraintSolver.Utils;

namespace devDept.Geometry.ConstraintSolver
{
    public partial class PolygonConstraint
    {
        internal override IEnumerable<Exp> GetResiduals()
        {
            if (vertices == null || vertices.Length == 0)
            {
                _sidesLen = jug();
                SetSides(GetEntities().Cast<SketchLine>().ToArray());
            }

            // The array size is 4n - 2 for n sides: 2n join terms, n - 1 lengths, n - 3 angles and
            // 2 center terms. For a hexagon that is 12 + 5 + 3 + 2 = 22.
            Exp[] expressions = new Exp[4 * _sidesLen - 4 + 2];

            var index = 0;

            // the end point of each side coincides with the start point of the next side
            for (int v = 1; v < VertexCount() - 1; v += 2)
            {
                expressions[index] = vertices[v].kkg().x - vertices[v + 1].kkg().x;
                index++;
                expressions[index] = vertices[v].kkg().y - vertices[v + 1].kkg().y;
                index++;
            }

            // The closing join makes the end point of the last side meet the start point of the
            // first side.
            expressions[index] = vertices[VertexCount() - 1].kkg().x - vertices[0].kkg().x;
            index++;

            expressions[index] = vertices[VertexCount() - 1].kkg().y - vertices[0].kkg().y;
            index++;

            // every other side has the same length as the last side
            var dist = (vertices.ElementAt(VertexCount() - 2).kkg() - vertices.ElementAt(VertexCount() - 1).kkg())
                .jzt();

            // Side i spans vertices 2i and 2i+1. Only sides 0 to n-2 get a term, because the last
            // side supplies the reference length.
            for (var i = 0; i < _sidesLen - 1; i++)
            {
                expressions[index] =
                    (vertices.ElementAt(2 * i).kkg() -
                     vertices.ElementAt(2 * i + 1).kkg())
                    .jzt() -
                    dist;
                index++;
            }

            // consecutive sides turn by the exterior angle 360 / number of sides
            var angle = Utility.DegToRad(360.0 / _sidesLen);

            for (var k = 0; k < _sidesLen - 3; k++)
            {
                var vec1 = vertices.ElementAt(2 * k).kkg() - vertices.ElementAt(2 * k + 1).kkg();

                var vec2 = vertices.ElementAt(2 * k + 2).kkg() - vertices.ElementAt(2 * k + 3).kkg();
                Exp pangle = SketchInternal.is3d ? DistanceMath.edi(vec1, vec2) : DistanceMath.edh(vec1, vec2, false);

                expressions[index] = pangle - angle;
                index++;
            }

            // the centroid of the start points coincides with the center point
            var sum = new ExpVector(0.0, 0.0, 0.0);

            for (int i1 = 0; i1 < _sidesLen; i1++)
            {
                var v = vertices[2 * i1];
                sum = sum + v.kkg();
            }

            // Averages only the n start points at even indices. For a square with starts (0,0),
            // (1,0), (1,1) and (0,1), the center is (0.5, 0.5); only x and y are compared.
            var center = sum / _sidesLen;

            expressions[index] = center.x - Center.x;
            expressions[index + 1] = center.y - Center.y;

            return expressions;
        }
    }
}
