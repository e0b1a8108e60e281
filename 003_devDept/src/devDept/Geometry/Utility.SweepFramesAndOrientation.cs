/*
 * Geometry helpers for sweeps and curve chains. They trim or extend path pieces at joints where a
 * cut plane is found, compute the matching compensation translations, and build a sequence of
 * frames along a curve for a chosen sweep method. They also check a profile against a path, chain
 * and orient curves or B-rep edges, and compute bounds of control points and grids. The trimming
 * methods read the neighbours of compCurveArray[curveIndex], wrapping to the other end of the
 * array when the chain is closed. ComputeSweepFrames samples the curve once per control point and
 * hands the points and tangents to a single frame builder. OrientCurves tags each curve's
 * EntityData with its position, chains the curves greedily, then restores the data.
 */
using devDept.Eyeshot;
using devDept.Geometry.Entities;
using System;
using System.Collections.Generic;
using System.Linq;
using OrientedEdge = devDept.Geometry.Entities.GBrep.OrientedEdge;

namespace devDept.Geometry
{
    public partial class Utility
    {
        #region internal methods

        /// <summary>
        /// Builds the straight base piece for the line at curveIndex. Each end is moved by
        /// wallWidth where GetCutPlane reports a cut, and clones of curveToAttach and
        /// curveListToAttach are returned, moved together with the start. The previous and next
        /// neighbours come from compCurveArray; on a closed chain the first entry's previous is the
        /// last and the last entry's next is the first. Planes that are not found stay null.
        /// </summary>
        internal static void CreateTrimmedLine(IGCurve[] compCurveArray, int curveIndex, IGCurve curveToAttach, IList<IGCurve> curveListToAttach, double wallWidth, out GLine baseLine, out Plane startingPlane, out Plane endingPlane, out IGCurve offsetComponent, out IList<IGCurve> offsetCurveList, bool closed)
        {
            // The cast requires the entry at curveIndex to be a GLine.
            GLine line = (GLine)compCurveArray[curveIndex];

            // Without a cut at an end, the base line keeps the original end point there, so these
            // act as the defaults.
            Point3D offsetStart = line.StartPoint;
            Point3D offsetEnd = line.EndPoint;

            startingPlane = endingPlane = null;

            Vector3D t = line.Tangent;

            // The attached curves are cloned before any translation. With no start cut they come
            // back unmoved.
            offsetComponent = (IGCurve)curveToAttach.Clone();
            offsetCurveList = new List<devDept.Geometry.Entities.IGCurve>();

            // A null curveListToAttach yields an empty list, because the ?? 0 bound skips the
            // loop.
            for (int i = 0; i < (curveListToAttach?.Count ?? 0); i++)
                offsetCurveList.Add((IGCurve)curveListToAttach[i].Clone());

            if (curveIndex > 0)
            {
                // The previous curve's tangent, taken with flag true for its joint side, is tested
                // against this line's tangent to decide whether the start has a cut plane.
                Vector3D testVec = GetEndTangent(compCurveArray[curveIndex - 1], true);

                Vector3D pV;

                if (GetCutPlane(t, testVec, line.StartPoint, true, out startingPlane, out pV))
                {
                    // OffsetPoint gets the end point first and the start point second, and its
                    // result replaces offsetStart. The attached clones then move by the vector
                    // from the old start to the new one.
                    OffsetPoint(line.EndPoint, line.StartPoint, wallWidth, out offsetStart);
                    Vector3D translation = Vector3D.Subtract(offsetStart, line.StartPoint);

                    double angle = Vector3D.AngleBetween(t, testVec);
                    ((GEntity)offsetComponent).Translate(translation); // left offset

                    if (curveListToAttach != null)
                    {
                        // The clone list is replaced by an array here, so in this case the caller
                        // receives a fixed-size IList instead of a List.
                        offsetCurveList = new IGCurve[curveListToAttach.Count];

                        for (int i = 0; i < curveListToAttach.Count; i++)
                        {
                            offsetCurveList[i] = (IGCurve)curveListToAttach[i].Clone();
                            ((GEntity)offsetCurveList[i]).Translate(translation);
                        }
                    }
                }
            }

            // Because & binds tighter than ||, this reads curveIndex < last || (curveIndex == last
            // && closed). Every entry but the last has a next neighbour, and the last has one only
            // on a closed chain, where it is the first entry.
            if (curveIndex < compCurveArray.Length - 1 || curveIndex == compCurveArray.Length - 1 & closed)
            {
                Vector3D testVec;

                // On the wrap-around joint the first curve's tangent is read with flag false, the
                // same flag used for an ordinary following curve.
                if (closed && curveIndex == compCurveArray.Length - 1)
                {
                    testVec = GetEndTangent(compCurveArray[0], false);
                }
                else
                {
                    testVec = GetEndTangent(compCurveArray[curveIndex + 1], false);
                }

                Vector3D pV;

                // Only offsetEnd changes at the end joint; the attached clones are placed by the
                // start alone.
                if (GetCutPlane(t, testVec, line.EndPoint, false, out endingPlane, out pV))
                {
                    OffsetPoint(line.StartPoint, line.EndPoint, wallWidth, out offsetEnd);
                }
            }

            // On a closed chain the first line also has a start joint, shared with the last curve.
            // The curveIndex > 0 block above never handles this case.
            if (curveIndex == 0 & closed)
            {
                Vector3D testVec = GetEndTangent(compCurveArray[compCurveArray.Length - 1], true);
                Vector3D pV;

                // Here the neighbour is the last entry, tested with the same previous-curve flag
                // true.
                if (GetCutPlane(t, testVec, line.StartPoint, true, out startingPlane, out pV))
                {
                    OffsetPoint(line.EndPoint, line.StartPoint, wallWidth, out offsetStart);
                }

                // If no cut plane was found, offsetStart is still the line's start and
                // translation2 is the zero vector, so the fresh clones stay where they were.
                Vector3D translation2 = Vector3D.Subtract(offsetStart, line.StartPoint);

                // The attached results are cloned again from the originals rather than moving the
                // earlier clones.
                offsetComponent = (IGCurve)curveToAttach.Clone();
                ((GEntity)offsetComponent).Translate(translation2);

                if (curveListToAttach != null)
                {
                    offsetCurveList = new IGCurve[curveListToAttach.Count];

                    for (int i = 0; i < curveListToAttach.Count; i++)
                    {
                        offsetCurveList[i] = (IGCurve)curveListToAttach[i].Clone();
                        ((GEntity)offsetCurveList[i]).Translate(translation2);
                    }
                }
            }

            // The result runs from the possibly moved start to the possibly moved end, in the
            // line's own direction.
            baseLine = new GLine(offsetStart, offsetEnd);
        }

        /// <summary>
        /// Works for any curve type and does not alter the curve itself. It returns two straight
        /// stubs: baseLine1 leading into the curve's start and baseLine2 leaving its end, each
        /// extended by wallWidth times the tangent at that end when a cut plane is found. Without a
        /// cut, a stub collapses to a zero-length line at that end point. The attached clones
        /// follow the start offset only.
        /// </summary>
        internal static void CreateTrimmedLines(IGCurve[] compCurveArray, int curveIndex, IGCurve curveToAttach, IList<IGCurve> curveListToAttach, double wallWidth, out GLine baseLine1, out GLine baseLine2, out Plane startingPlane, out Plane endingPlane, out IGCurve offsetComponent, out IList<IGCurve> offsetCurveList, bool closed)
        {
            IGCurve component = compCurveArray[curveIndex];

            Vector3D t;
            Vector3D testVec;

            Point3D offsetStart = component.StartPoint;
            Point3D offsetEnd = component.EndPoint;

            startingPlane = endingPlane = null;

            // The start tangent serves the start-side joint; t is switched to the end tangent
            // before the end joint is handled.
            t = component.StartTangent;

            offsetComponent = (IGCurve)curveToAttach.Clone();
            offsetCurveList = new List<devDept.Geometry.Entities.IGCurve>();
            for (int i = 0; i < (curveListToAttach?.Count ?? 0); i++)
                offsetCurveList.Add((IGCurve)curveListToAttach[i].Clone());

            // For the first curve of a closed chain, the previous neighbour is the last entry of
            // compCurveArray.
            if (curveIndex == 0 & closed)
            {
                testVec = GetEndTangent(compCurveArray[compCurveArray.Length - 1], true);

                if (GetCutPlane(t, testVec, component.StartPoint, true, out startingPlane, out Vector3D pV))
                    offsetStart = component.StartPoint + (t * -wallWidth);


                // The start is pushed backwards along the start tangent. Start (0,0,0), tangent
                // (1,0,0) and wallWidth 2 give offsetStart (-2,0,0) and a translation of (-2,0,0)
                // for the clones.
                Vector3D translation3 = Vector3D.Subtract(offsetStart, component.StartPoint);
                offsetComponent = (IGCurve)curveToAttach.Clone();
                ((GEntity)offsetComponent).Translate(translation3);

                if (curveListToAttach != null)
                {
                    offsetCurveList = new IGCurve[curveListToAttach.Count];

                    for (int i = 0; i < curveListToAttach.Count; i++)
                    {
                        offsetCurveList[i] = (IGCurve)curveListToAttach[i].Clone();
                        ((GEntity)offsetCurveList[i]).Translate(translation3);
                    }
                }
            }


            // This block and the closed first-curve block are mutually exclusive, since one needs
            // curveIndex == 0 and the other curveIndex > 0.
            if (curveIndex > 0)
            {
                testVec = GetEndTangent(compCurveArray[curveIndex - 1], true);

                // Same backward push as above, using the previous entry as the neighbour. The
                // clones created at the top are translated directly.
                if (GetCutPlane(t, testVec, component.StartPoint, true, out startingPlane, out Vector3D pV))
                {
                    offsetStart = component.StartPoint + (t * -wallWidth);
                    Vector3D translation3 = Vector3D.Subtract(offsetStart, component.StartPoint);
                    ((GEntity)offsetComponent).Translate(translation3);

                    if (curveListToAttach != null)
                    {
                        offsetCurveList = new IGCurve[curveListToAttach.Count];

                        for (int i = 0; i < curveListToAttach.Count; i++)
                        {
                            offsetCurveList[i] = (IGCurve)curveListToAttach[i].Clone();
                            ((GEntity)offsetCurveList[i]).Translate(translation3);
                        }
                    }
                }
            }

            // From here t holds the end tangent, used both for the joint test and for the offset.
            t = component.EndTangent;

            // Same neighbour rule as in CreateTrimmedLine: & binds tighter than ||, so the last
            // curve has a next neighbour, the first entry, only when closed.
            if (curveIndex < compCurveArray.Length - 1 || curveIndex == compCurveArray.Length - 1 & closed)
            {

                if (closed && curveIndex == compCurveArray.Length - 1)
                {
                    // The wrap-around neighbour's tangent is read with flag false, as for any
                    // following curve.
                    testVec = GetEndTangent(compCurveArray[0], false);
                }
                else
                {
                    testVec = GetEndTangent(compCurveArray[curveIndex + 1], false);
                }

                Vector3D pV;

                if (GetCutPlane(t, testVec, component.EndPoint, false, out endingPlane, out pV))
                {
                    OffsetPoint(component.StartPoint, component.EndPoint, wallWidth, out offsetEnd);
                    // The stored end is the end point plus wallWidth times the end tangent, so end
                    // (5,0,0), tangent (0,1,0) and width 2 give (5,2,0).
                    offsetEnd = component.EndPoint + (t * wallWidth);
                }
            }

            // baseLine1 ends at the curve's start and baseLine2 begins at its end, so both stubs
            // follow the chain direction.
            baseLine1 = new GLine(offsetStart, component.StartPoint);
            baseLine2 = new GLine(component.EndPoint, offsetEnd);
        }

        /// <summary>
        /// Finds the cut planes at the start and end joints of the curve at curveIndex, plus one
        /// translation per cut: wallWidth back along the start tangent, or wallWidth forward along
        /// the end tangent. Neighbours follow the same wrap-around rule as the trimming methods
        /// when isCurveClosed is set. Any plane or translation whose cut is not found stays null,
        /// so callers must check each output separately.
        /// </summary>
        internal static void ComputeCutTransformations(IGCurve[] compCurveArray, int curveIndex, double wallWidth, bool isCurveClosed, out Plane startingPlane, out Plane endingPlane, out Transformation translationCompensationStart, out Transformation translationCompensationEnd)
        {
            Vector3D t, testVec;

            // The cast needs the entry to be a GCurve, not only an IGCurve.
            GCurve component = (GCurve)compCurveArray[curveIndex];

            startingPlane = endingPlane = null;

            // A clone is taken because Negate below changes t itself.
            t = (Vector3D)component.StartTangent.Clone();

            translationCompensationEnd = translationCompensationStart = null;

            // The first curve has a start joint only on a closed chain, where its neighbour is the
            // last entry.
            if (curveIndex > 0 || (curveIndex == 0 & isCurveClosed))
            {
                if (curveIndex > 0)
                {
                    testVec = GetEndTangent(compCurveArray[curveIndex - 1], true);
                }
                else
                {
                    testVec = GetEndTangent(compCurveArray[compCurveArray.Length - 1], true);
                }

                Vector3D pV;

                if (GetCutPlane(t, testVec, component.StartPoint, true, out startingPlane, out pV))
                {
                    // Negated and scaled, t becomes the start compensation. A tangent of (0,0,1)
                    // with wallWidth 3 gives a translation of (0,0,-3).
                    t.Negate();
                    t *= wallWidth;

                    Translation translationStart = new Translation(t.X, t.Y, t.Z);

                    translationCompensationStart = translationStart;
                }
            }

            if (curveIndex < compCurveArray.Length - 1 || (curveIndex == compCurveArray.Length - 1 & isCurveClosed))
            {
                // The end joint uses the end tangent without negation, so its translation points
                // forward past the end.
                t = component.EndTangent;

                if (isCurveClosed && (curveIndex == compCurveArray.Length - 1))
                {
                    testVec = GetEndTangent(compCurveArray[0], false);
                }
                else
                {
                    testVec = GetEndTangent(compCurveArray[curveIndex + 1], false);
                }

                Vector3D pV;

                // The end translation is created only when a cut plane exists at the end joint.
                if (GetCutPlane(t, testVec, component.EndPoint, false, out endingPlane, out pV))
                {
                    t *= wallWidth;

                    Translation translationEnd = new Translation(t.X, t.Y, t.Z);

                    translationCompensationEnd = translationEnd;
                }
            }
        }

        /// <summary>
        /// Returns a segment through start, parallel to the given axis, that passes beyond the box
        /// on both sides. For box (0,0,0)-(3,4,0) the diagonal is 5 and diag is 6, so Axis.X with
        /// start (1,2,0) gives a segment from (-6,2,0) to (9,2,0).
        /// </summary>
        internal static Segment3D CreateBoundingSegment(Point3D start, Axis direction, Point3D boxMin, Point3D boxMax, double rotation)
        {
            // Adding 1 keeps the overhang positive even for a degenerate box with zero diagonal.
            double diag = 1 + new Size3D(boxMin, boxMax).Diagonal;

            Point3D pEnd;
            GLine line;

            switch (direction)
            {
                case Axis.X:
                    pEnd = new Point3D(boxMax.X + diag, start.Y, start.Z);
                    line = new GLine(new Point3D(boxMin.X - diag, start.Y, start.Z), pEnd);

                    // A non-zero rotation turns the line about two axes through start. The ends' X
                    // coordinates are then set to one unit outside the box, while their other
                    // coordinates keep the rotated values.
                    if (rotation != 0)
                    {
                        line.Rotate(rotation, Vector3D.AxisZ, start);
                        line.Rotate(rotation, Vector3D.AxisY, start);

                        line.StartPoint.X = boxMin.X - 1;
                        line.EndPoint.X = boxMax.X + 1;
                    }

                    break;
                case Axis.Y:

                    pEnd = new Point3D(start.X, boxMax.Y + diag, start.Z);
                    line = new GLine(new Point3D(start.X, boxMin.Y - diag, start.Z), pEnd);

                    if (rotation != 0)
                    {
                        // The Y case rotates about X then Z and resets the Y coordinates in the
                        // same way.
                        line.Rotate(rotation, Vector3D.AxisX, start);
                        line.Rotate(rotation, Vector3D.AxisZ, start);
                        line.StartPoint.Y = boxMin.Y - 1;
                        line.EndPoint.Y = boxMax.Y + 1;
                    }

                    break;
                case Axis.Z:
                    pEnd = new Point3D(start.X, start.Y, boxMax.Z + diag);
                    line = new GLine(new Point3D(start.X, start.Y, boxMin.Z - diag), pEnd);

                    if (rotation != 0)
                    {
                        line.Rotate(rotation, Vector3D.AxisY, start);
                        line.Rotate(rotation, Vector3D.AxisX, start);

                        line.StartPoint.Z = boxMin.Z - 1;
                        line.EndPoint.Z = boxMax.Z + 1;
                    }

                    break;
                // Any other axis value is handled exactly like Axis.Z.
                default:
                    pEnd = new Point3D(start.X, start.Y, boxMax.Z + diag);
                    line = new GLine(new Point3D(start.X, start.Y, boxMin.Z - diag), pEnd);

                    if (rotation != 0)
                    {
                        line.Rotate(rotation, Vector3D.AxisY, start);
                        line.Rotate(rotation, Vector3D.AxisX, start);

                        line.StartPoint.Z = boxMin.Z - 1;
                        line.EndPoint.Z = boxMax.Z + 1;
                    }

                    break;
            }

            // The GLine is only a working object; the result is built from its two end points.
            return new Segment3D(line.StartPoint, line.EndPoint);
        }

        /// <summary>
        /// Turns a curve into one plane per control point for the chosen sweep method. Each case
        /// samples the curve through SampleCurveFrames, and only Frenet-Serret asks for second
        /// derivatives. A sweepMethod without a case leaves the result null.
        /// </summary>
        internal static Plane[] ComputeSweepFrames(GCurve curve, Plane prevPlane, sweepMethodType sweepMethod)
        {
            Plane[] vPlaneSequence = null;

            switch (sweepMethod)
            {
                case sweepMethodType.RotationMinimizingFrames:
                    // prevPlane is read only by the rotation-minimizing case and is cloned first.
                    // A null prevPlane makes the first frame come from the first point and tangent
                    // alone.
                    Plane prevPlaneClone = (Plane)prevPlane?.Clone();

                    SampleCurveFrames(curve, 1, out Point3D[] x, out Vector3D[] t, out Vector3D[] _);

                    vPlaneSequence = RotationMinimizingFrames(prevPlaneClone, x, t);

                    break;
                case sweepMethodType.FrenetSerret:
                    SampleCurveFrames(curve, 2, out x, out t, out Vector3D[] n);
                    vPlaneSequence = ComputeFrenetFrames(x, t, n);
                    break;
                // The road-like methods tie every frame to one fixed world axis: Z for top, Y for
                // front and X for right.
                case sweepMethodType.RoadlikeTop:
                    SampleCurveFrames(curve, 1, out x, out t, out _);
                    vPlaneSequence = ComputeRoadlikeFrames(x, t, new Vector3D(0, 0, 1));
                    break;
                case sweepMethodType.RoadlikeFront:
                    SampleCurveFrames(curve, 1, out x, out t, out _);
                    vPlaneSequence = ComputeRoadlikeFrames(x, t, new Vector3D(0, 1, 0));
                    break;
                case sweepMethodType.RoadlikeRight:
                    SampleCurveFrames(curve, 1, out x, out t, out _);
                    vPlaneSequence = ComputeRoadlikeFrames(x, t, new Vector3D(1, 0, 0));
                    break;
            }

            return vPlaneSequence;
        }

        /// <summary>
        /// Evaluates the curve at one parameter per control point. It returns points, unit tangents
        /// and, when derivateOrder is at least 2, unit second derivatives. The end parameters are
        /// the first and last of the valid knot range, and each interior one is the average of
        /// degree consecutive knots. For degree 2, knots {0,0,0,1,2,2,2} and four control points,
        /// the parameters are 0, 0.5, 1.5 and 2.
        /// </summary>
        private static void SampleCurveFrames(GCurve curve, int derivateOrder, out Point3D[] x, out Vector3D[] t, out Vector3D[] n)
        {
            int curveOrder = curve.degree;

            int nRefs = curve.GetControlPointsCount();

            double[] curveParameters = new double[nRefs];

            curveParameters[0] = curve.knots[curveOrder];
            curveParameters[nRefs - 1] = curve.knots[curve.knots.Length - curveOrder - 1];

            for (int i = 1; i < nRefs - 1; i++)
            {
                curveParameters[i] = 0;

                // j runs from knots[i+1] to knots[i+degree], so the sum has exactly degree terms
                // before the division.
                for (int j = i + 1; j < i + curveOrder + 1; j++)
                {
                    curveParameters[i] += curve.knots[j];
                }

                curveParameters[i] /= curveOrder;
            }

            x = new Point3D[nRefs];
            t = new Vector3D[nRefs];

            // n stays null for first-order sampling, and the loop below uses that to skip the
            // second derivative.
            if (derivateOrder >= 2)
                n = new Vector3D[nRefs];
            else
                n = null;

            for (int i = 0; i < nRefs; i++)
            {
                // The code reads entry 0 as the point, entry 1 as the tangent and entry 2 as the
                // second derivative, so derivateOrder must reach 2 before index 2 is read.
                Vector3D[] derivatives = curve.Evaluate(curveParameters[i], derivateOrder);

                x[i] = new Point3D(derivatives[0].ToArray());

                t[i] = derivatives[1];
                t[i].Normalize();

                if (n != null)
                {
                    n[i] = derivatives[2];
                    n[i].Normalize();
                }
            }
        }

        /// <summary>
        /// Builds one frame per sample. axisY = t × (a × t) keeps the part of the second derivative
        /// that is perpendicular to t, and t × axisY completes the set. For t = (1,0,0) and a =
        /// (1,1,0): a × t = (0,0,-1), so axisY is (0,1,0) and the third axis is (0,0,1).
        /// </summary>
        private static Plane[] ComputeFrenetFrames(Point3D[] positions, Vector3D[] tangents, Vector3D[] accelerations)
        {
            Plane[] stack = new Plane[positions.Length];

            for (int i = 0; i < positions.Length; i++)
            {
                Vector3D axisY = Vector3D.Cross(tangents[i], Vector3D.Cross(accelerations[i], tangents[i]));
                axisY.Normalize();

                stack[i] = new Plane(positions[i], axisY, Vector3D.Cross(tangents[i], axisY));
            }

            return stack;
        }

        /// <summary>
        /// Carries a frame from sample to sample with two reflections per step. First it reflects
        /// across the plane perpendicular to the chord x[i+1] - x[i]. Then it reflects across the
        /// plane perpendicular to the difference between the next tangent and the reflected old
        /// tangent. The doubly reflected X axis becomes the next frame's X axis, and the next
        /// tangent crossed with it gives the other axis.
        /// </summary>
        public static Plane[] RotationMinimizingFrames(Plane prevFrame, Point3D[] x, Vector3D[] t)
        {
            Plane[] stack = new Plane[x.Length];

            if (prevFrame == null)
            {
                // With no prevFrame the first frame comes straight from x[0] and t[0]. With one,
                // stack[0] is left null for the loop to fill.
                stack[0] = new Plane(x[0], t[0]);
            }


            for (int i = 0; i < x.Length - 1; i++)
            {
                // stack[0] is null here only when prevFrame was supplied. prevFrame's axes are
                // then reflected using the chord from x[0] to x[1] and the tangent t[0].
                if (i == 0 && stack[i] == null)
                {
                    Vector3D v1 = Vector3D.Subtract(x[i + 1], x[i]);

                    double c1 = v1 * v1;

                    Vector3D riL = prevFrame.AxisX;

                    // Reflection across the plane with normal v is r - (2/(v·v))(v·r)v, where *
                    // between two vectors is the dot product. For v = (2,0,0) and r = (1,1,0): v·v
                    // = 4 and v·r = 2, so r' = (-1,1,0).
                    Vector3D riL_ =
                        riL - (2 / c1) * (v1 * riL) * v1;

                    Vector3D tiL = prevFrame.AxisZ;
                    Vector3D tiL_ =
                        tiL - (2 / c1) * (v1 * tiL) * v1;

                    // v2 is the gap between the sample's own tangent and the reflected tangent.
                    // Reflecting across its plane maps the reflected tangent onto t[i] when both
                    // have unit length.
                    Vector3D v2 =
                        t[i] - tiL_;

                    double c2 = v2 * v2;

                    Vector3D ri_iL_ =
                      riL_ - (2 / c2) * (v2 * riL_) * v2;

                    // The other axis is the tangent crossed with the reflected X axis, so it is
                    // perpendicular to both.
                    Vector3D ti_iL_ = Vector3D.Cross(t[i], ri_iL_);

                    stack[i] = new Plane(x[i], ri_iL_, ti_iL_);

                }

                // Every step repeats the same two reflections on the frame just stored at i, so
                // the choice of the first frame carries through the whole sequence.
                Vector3D v1_ = Vector3D.Subtract(x[i + 1], x[i]);

                double c1_ = v1_ * v1_;

                Vector3D rL = stack[i].AxisX;

                Vector3D rL_ = rL - (2 / c1_) * (v1_ * rL) * v1_;

                Vector3D tL = stack[i].AxisZ;
                Vector3D tL_ = tL - (2 / c1_) * (v1_ * tL) * v1_;

                Vector3D n2 = t[i + 1] - tL_;

                double c2_ = n2 * n2;

                Vector3D ri1_i_ = rL_ - (2 / c2_) * (n2 * rL_) * n2;

                // As with the first frame, the next frame's second axis is t[i+1] crossed with the
                // reflected X axis.
                Vector3D ti1_i_ = Vector3D.Cross(t[i + 1], ri1_i_);

                stack[i + 1] = new Plane(x[i + 1], ri1_i_, ti1_i_);
            }

            return stack;
        }

        /// <summary>
        /// Road-like frames: n = t × axis is perpendicular to both the tangent and the fixed axis,
        /// and r = t × n lies in the plane of the tangent and the axis. For t = (1,0,0) and axis
        /// (0,0,1), n = (0,-1,0) and r = (0,0,-1). Neither vector is normalized, so their lengths
        /// depend on the angle between t and axis.
        /// </summary>
        private static Plane[] ComputeRoadlikeFrames(Point3D[] positions, Vector3D[] tangents, Vector3D axis)
        {
            Plane[] stack = new Plane[positions.Length];

            for (int i = 0; i < positions.Length; i++)
            {
                Vector3D n = Vector3D.Cross(tangents[i], axis);

                Vector3D r = Vector3D.Cross(tangents[i], n);

                stack[i] = new Plane(positions[i], n, r);
            }

            return stack;
        }

        /// <summary>
        /// Caps newDegree one below arcDegree: arcDegree 2 allows at most 1 and arcDegree 3 at most
        /// 2. arcDegree 1 throws, and any other arcDegree leaves newDegree unchanged.
        /// </summary>
        internal static void ClampDegree(int arcDegree, ref int newDegree)
        {
            if (arcDegree == 1)
                throw new EyeshotException("Linear element");


            if (arcDegree == 2 && newDegree > 1)
            {
                newDegree = 1;
                return;
            }

            if (arcDegree == 3 && newDegree > 2)
            {
                newDegree = 2;
            }
        }

        /// <summary>
        /// Only GLine and GArc entries are translated; curves of any other type stay where they
        /// are.
        /// </summary>
        internal static void TranslateCurves(IGCurve[] curves, Vector3D translation)
        {
            foreach (IGCurve curve in curves)
            {
                if (curve is GLine)
                {
                    ((GLine)curve).Translate(translation);
                }
                else if (curve is GArc)
                {
                    ((GArc)curve).Translate(translation);
                }
            }
        }

        /// <summary>
        /// Each entry is cast to GEntity, so every curve must be one.
        /// </summary>
        internal static void RotateCurves(IGCurve[] curves, double angle, Vector3D axis, Point3D center)
        {
            foreach (IGCurve curve in curves)
                ((GEntity)curve).Rotate(angle, axis, center);
        }

        /// <summary>
        /// Every curve moves by the vector from axis.StartPoint to axis.EndPoint. An axis from
        /// (0,0,0) to (0,0,5) lifts each curve by 5 along Z.
        /// </summary>
        internal static void TranslateCurvesByLine(IGCurve[] curves, GLine axis)
        {
            foreach (IGCurve curve in curves)
            {
                GEntity c = (GEntity)curve;

                c.Translate(Vector3D.Subtract(axis.EndPoint, axis.StartPoint));
            }
        }

        /// <summary>
        /// Throws an EyeshotException when the profile and path cannot be swept together and
        /// returns normally otherwise. Planarity is tested with ten times profileAlignmentTol. The
        /// path's first tangent must not sit within TOL3 of a right angle to the plane's Z axis.
        /// The path start must also lie within TOL3 of the plane.
        /// </summary>
        internal static void ValidateSweepProfile(IGCurve profile, IGCurve path, double profileAlignmentTol, bool capped, bool checkAlignment)
        {
            // A closed profile is demanded only when checkAlignment is set.
            if (checkAlignment && !profile.IsClosed)
            {
                throw new EyeshotException(GMesh.ExceptionMessage1);
            }

            Plane prof_plane;

            // A straight profile has no plane of its own. One is formed from the profile's start
            // tangent and the cross product of the path and profile start tangents, which fails
            // when the two are parallel.
            if (profile is GLine || profile.IsLinear(profileAlignmentTol * 10, out _))
            {
                Vector3D v = Vector3D.Cross(path.StartTangent, profile.StartTangent);

                if (v.Length < AngularTolerance)
                {
                    throw new EyeshotException("At path.startPoint profile.startTangent and path.startTangent are parellel to each other, adjust profile.startTangent");
                }

                prof_plane = new Plane(path.StartPoint, profile.StartTangent, v);
            }
            else if (!profile.IsPlanar(profileAlignmentTol * 10, out prof_plane))
            {
                throw new EyeshotException("Unable to determine plane from first path curve");
            }

            // The angle test uses only the first individual curve of the path.
            IGCurve[] pathCurves = path.GetIndividualCurves();

            if (Math.Abs(Math.Abs(Vector3D.AngleBetween(GetEndTangent(pathCurves[0], false), prof_plane.AxisZ)) - PI_2) < TOL3)
            {
                throw new EyeshotException("Profile Aligment issue - Profile.Tx is parallel to curve.");
            }

            if (Math.Abs(prof_plane.DistanceTo(path.StartPoint)) > TOL3)
            {
                throw new EyeshotException("Profile Aligment issue - Profile has not been translated to path.startPoint.");
            }
        }

        #endregion


        #region Public Methods

        #region ReorderAndOrientCurves

        /// <summary>
        /// Sorts a list of curves so that they form an end-to-end chain and orients
        /// the curves accordingly.
        /// </summary>
        /// <param name="curveList">A list containing the curves that have to be sorted and orientated</param>
        public static void SortAndOrient(IList<IGCurve> curveList)
        {
            // This overload chains the curves without the loop rotation done by OrientCurves. The
            // result therefore starts with whichever curve ChainCurves placed at the front. The
            // list copy holds the same curve objects, so reversed curves are reversed for the
            // caller too.
            int curveCount = curveList.Count;

            var compCurveList = ChainCurves(curveCount, curveList.ToList(), false);

            for (int i = 0; i < curveCount; i++)
                curveList[i] = compCurveList[i];
        }

        /// <summary>
        /// Sorts a list of curves so that they form an end-to-end chain and orients the curves.
        /// In addition to a standard reorder, this method can check if the curves make a 'closed' chain.
        /// </summary>
        /// <param name="curveList">A list containing the curves that need to be sorted.</param>
        /// <param name="closureTol">Tolerance that establishes if the curves makes a closed boundary.</param>
        public static void SortAndOrient(IList<IGCurve> curveList, double closureTol)
        {
            // closureTol only decides whether the chain counts as a loop; a loop is rotated so the
            // caller's first curve comes first again.
            OrientCurves(curveList, false, false, closureTol);
        }

        /// <summary>
        /// Sorts a list of curves so that they form an end-to-end chain and orients the curves.
        /// In addition to a standard reorder, this method can be forced to put the first curve in first position.
        /// </summary>
        /// <param name="curveList">A list containing the curves that need to be sorted.</param>
        /// <param name="assumeClosed">If true, the method will assume that the first curve in curveList is
        /// to be the first curve in the final list.</param>
        /// <param name="closureTol">Tolerance that establishes if the curves makes a closed boundary.</param>
        public static void SortAndOrient(IList<IGCurve> curveList, bool assumeClosed, double closureTol = 0)
        {
            // assumeClosed skips the distance test and always treats the chain as a loop. With the
            // default closureTol of 0, a loop is detected only when the chain's start and end
            // coincide exactly.
            OrientCurves(curveList, false, assumeClosed, closureTol);
        }

        /// <summary>
        /// Sorts a list of curves so that they form an end-to-end chain and orients
        /// the curves accordingly.
        /// </summary>
        /// <param name="curveList">A IList containing the curves that have to be sorted and orientated</param>
        /// <param name="assumeClosed">If true, the method will assume that the first curve in curveList is
        /// to be the first curve in the final list.</param>
        /// <param name="closureTol">Tolerance that establishes if the curves makes a closed boundary.</param>
        internal static void OrientCurves(IList<IGCurve> curveList, bool offset, bool assumeClosed, double closureTol)
        {
            int curveCount = curveList.Count;

            // An empty list returns before ChainCurves, which reads element 0 at once.
            if (curveCount == 0)
                return;

            // ToList copies references only, so the tags written below land on the caller's curves
            // and are removed again at the end.
            var localCurveList = curveList.ToList();

            // Each EntityData is wrapped with the curve's original index, so the original first
            // curve can be found after chaining. The old data is kept as Item2 and restored in the
            // last loop.
            for (int i = 0; i < curveCount; i++)
                ((GEntity)localCurveList[i]).EntityData = new Tuple<int, object>(i, ((GEntity)curveList[i]).EntityData);

            var unorientedCurveList = ChainCurves(curveCount, localCurveList, offset);

            // The chain is a loop when assumeClosed is set or when its first start point lies
            // within closureTol of its last end point.
            bool isLoop = assumeClosed || Point3D.Distance(unorientedCurveList[0].StartPoint, unorientedCurveList[unorientedCurveList.Count - 1].EndPoint) <= closureTol;


            var orientedCurveList = unorientedCurveList.ToArray();

            // ensures at index 0 there is the reference curve
            if (isLoop)
            {
                // Rotating left until the tag index is 0 brings the original first curve back to
                // the front while keeping the cyclic order. An open chain keeps the order
                // ChainCurves produced.
                while (((Tuple<int, object>)((GEntity)orientedCurveList[0]).EntityData).Item1 != 0)
                    RotateLeft(orientedCurveList);
            }

            for (int i = 0; i < curveList.Count; i++)
            {
                // Each position of curveList is replaced, then its EntityData is unwrapped so no
                // tag is left behind.
                curveList[i] = orientedCurveList[i];
                ((GEntity)curveList[i]).EntityData = ((Tuple<int, object>)((GEntity)curveList[i]).EntityData).Item2;
            }
        }

        /// <summary>
        /// Greedy chaining. It starts from the first curve and, while curves remain, finds the
        /// nearest remaining curve at both the chain's start and its end. The closer one is
        /// attached on its side, reversed first if FindNearestCurveIndex says so. Ties go to the
        /// end side because the comparison is strict. The input list is consumed.
        /// </summary>
        private static List<IGCurve> ChainCurves(int curveCount, List<IGCurve> curveList, bool offset)
        {
            var newCurveList = new List<IGCurve>(curveCount);

            newCurveList.Add(curveList[0]);
            curveList.RemoveAt(0);

            int iStart, iEnd;
            Point3D startPoint = newCurveList[0].StartPoint;
            Point3D endPoint = newCurveList[0].EndPoint;

            while (curveList.Count > 0)
            {
                double sDistance;
                bool sReverse;
                iStart = FindNearestCurveIndex(startPoint, curveList, true, out sDistance, out sReverse);

                double eDistance;
                bool eReverse;
                iEnd = FindNearestCurveIndex(endPoint, curveList, false, out eDistance, out eReverse);

                // Both candidates are searched on every pass, so the chain can grow in either
                // direction from the seed curve.
                if (sDistance < eDistance)
                {
                    if (sReverse)
                    {
                        ReverseCurve(curveList[iStart], offset);
                    }


                    newCurveList.Insert(0, curveList[iStart]);
                    curveList.RemoveAt(iStart);
                    // Only the side that grew has its open point updated; the other end of the
                    // chain is unchanged.
                    startPoint = newCurveList[0].StartPoint;
                }
                else
                {
                    if (eReverse)
                    {
                        ReverseCurve(curveList[iEnd], offset);
                    }


                    newCurveList.Add(curveList[iEnd]);
                    curveList.RemoveAt(iEnd);
                    endPoint = newCurveList[newCurveList.Count - 1].EndPoint;
                }
            }

            return newCurveList;
        }

        /// <summary>
        /// Reverses the curve in place. When offset is set, the curve is not a GTrimCurve and it
        /// has tempDropLoopsVertices, that array is reversed as well so it follows the new
        /// direction.
        /// </summary>
        internal static void ReverseCurve(IGCurve curve, bool offset)
        {
            curve.Reverse();

            GEntity ge = (GEntity)curve;

            if (ge.tempDropLoopsVertices != null & offset && !(curve is GTrimCurve))
            {
                Array.Reverse(ge.tempDropLoopsVertices);

                // When the first and last entries are PointTangent, every entry's tangent is
                // negated, because each point is now travelled the other way.
                if (ge.tempDropLoopsVertices[0] is PointTangent && ge.tempDropLoopsVertices[ge.tempDropLoopsVertices.Length - 1] is PointTangent)
                {
                    for (int i = 0; i < ge.tempDropLoopsVertices.Length; i++)
                    {
                        PointTangent pT = (PointTangent)ge.tempDropLoopsVertices[i];

                        pT.Tx = -pT.Tx;
                        pT.Ty = -pT.Ty;
                        pT.Tz = -pT.Tz;
                    }
                }
            }
        }

        #endregion

        /// <summary>
        /// True when the curve's tessellated bounds lie inside the box and match its size on every
        /// axis within twice tol, where tol is a thousandth of the box diagonal. For a box with
        /// diagonal 1000, tol is 1, the curve is tessellated with that tolerance, and each extent
        /// may differ by up to 2.
        /// </summary>
        internal static bool MatchesBoundingBox(IGCurve curve, Point3D boxMin, Point3D boxMax)
        {
            double tol = Point3D.Distance(boxMin, boxMax) / 1000;

            curve.ComputeTessellation(tol, out Point3D[] points);

            ComputeBoundingBox(points, out Point3D curveMin, out Point3D curveMax);

            Size3D curveSize = new Size3D(curveMin, curveMax);
            Size3D boxSize = new Size3D(boxMin, boxMax);

            // A min coordinate counts as inside when it is above the box's or within
            // RelativeTolerance of it; maxInside mirrors this for the upper corner.
            bool minInside = (boxMin.X < curveMin.X || Math.Abs(curveMin.X - boxMin.X) < RelativeTolerance) &&
                             (boxMin.Y < curveMin.Y || Math.Abs(curveMin.Y - boxMin.Y) < RelativeTolerance) &&
                             (boxMin.Z < curveMin.Z || Math.Abs(curveMin.Z - boxMin.Z) < RelativeTolerance);

            bool maxInside = (boxMax.X > curveMax.X || Math.Abs(curveMax.X - boxMax.X) < RelativeTolerance) &&
                             (boxMax.Y > curveMax.Y || Math.Abs(curveMax.Y - boxMax.Y) < RelativeTolerance) &&
                             (boxMax.Z > curveMax.Z || Math.Abs(curveMax.Z - boxMax.Z) < RelativeTolerance);

            // The size test catches curves that fit inside the box but do not reach its faces.
            bool sameSize = Math.Abs(boxSize.X - curveSize.X) <= tol * 2 &&
                            Math.Abs(boxSize.Y - curveSize.Y) <= tol * 2 &&
                            Math.Abs(boxSize.Z - curveSize.Z) <= tol * 2;

            if (!minInside || !maxInside || !sameSize)
                return false;

            return true;
        }

        /// <summary>
        /// All bounds are inclusive. The per-axis results are returned too, so callers can see
        /// which coordinates fell outside.
        /// </summary>
        internal static bool IsPointInBox(Point3D point, Point3D min, Point3D max, out bool insideX, out bool insideY, out bool insideZ)
        {
            insideX = min.X <= point.X && max.X >= point.X;
            insideY = min.Y <= point.Y && max.Y >= point.Y;
            insideZ = min.Z <= point.Z && max.Z >= point.Z;

            return insideX & insideY & insideZ;
        }

        /// <summary>
        /// Checks if a curves chain is closed.
        /// </summary>
        /// <param name="curveList">List of gemoetric curves (IGCurve instances, one for each chain segment) </param>
        /// <returns>bool value specifying if chain is closed.</returns>
        internal static bool IsContinuousChain(IList<IGCurve> curveList)
        {
            // Compares distances rather than testing gaps against a tolerance. Each curve's start
            // must be no farther from the previous curve's end than its own end is, and the same
            // test wraps from the last curve to the first. A single curve always passes. For
            // previous end (1,0,0) and a next curve (1,0,0)-(2,0,0), d is 0 and the end distance
            // is 1, so the pair passes.
            int len = curveList.Count;

            if (len == 1)
                return true;

            Point3D prevEndPoint = curveList[0].EndPoint;

            for (int i = 1; i < len; i++)
            {
                IGCurve curve = curveList[i];

                // Squared distances avoid square roots and do not change which of the two is
                // smaller.
                double d = Point3D.DistanceSquared(curve.StartPoint, prevEndPoint);

                if (Point3D.DistanceSquared(curve.EndPoint, prevEndPoint) < d)
                    return false;

                prevEndPoint = curve.EndPoint;
            }

            prevEndPoint = curveList[len - 1].EndPoint;

            IGCurve firstCurve = curveList[0];

            double firstD = Point3D.DistanceSquared(firstCurve.StartPoint, prevEndPoint);

            if (Point3D.DistanceSquared(firstCurve.EndPoint, prevEndPoint) < firstD)
                return false;

            return true;
        }

        /// <summary>
        /// Sorts and orientates a list of edges to make them a closed wire.
        /// </summary>
        /// <param name="edgeList">List of edges to sort</param>
        /// <param name="vertexList">Entire list of vertices in the model</param>
        /// <param name="edgeArray">Entire list of edges in the model</param>
        internal static void OrientEdges(IList<OrientedEdge> edgeList, Point3D[] vertexList, Entities.GBrep.Edge[] edgeArray)
        {
            // Chains the edges through a working copy and writes the result back, so edgeList
            // keeps its count but gets a new order and senses. vertexCount holds the number of
            // edges.
            int vertexCount = edgeList.Count;

            var newEdgeList = new List<OrientedEdge>(edgeList.Count);

            OrientedEdge edge;

            for (int i = 0; i < vertexCount; i++)
            {
                edge = edgeList[i];

                newEdgeList.Add(edge);
            }

            var orientedList = ChainEdges(vertexCount, newEdgeList, vertexList, edgeArray);

            for (int i = 0; i < vertexCount; i++)
                edgeList[i] = orientedList[i];
        }

        /// <summary>
        /// Grows the chain only at its front. Each step takes the edge with a vertex nearest to the
        /// chain's start vertex, flips its sense if needed and inserts it at index 0.
        /// </summary>
        private static List<OrientedEdge> ChainEdges(int vertexCount, List<OrientedEdge> edgeList, Point3D[] vertexList, Entities.GBrep.Edge[] edgeArray)
        {
            var newEdgeList = new List<OrientedEdge>(vertexCount);

            newEdgeList.Add(edgeList[0]);
            edgeList.RemoveAt(0);

            OrientedEdge v = newEdgeList[0];

            Point3D startPoint = v.GetStartVertex(vertexList, edgeArray);
            v = newEdgeList[0];

            Point3D endPoint = v.GetEndVertex(vertexList, edgeArray);


            while (edgeList.Count > 0)
            {
                double distanceFromEdgeEndPoints;

                bool reverse;

                int nextEdgeIndex;

                // With start true, FindNearestCurve requests a flip when the edge's start vertex
                // is the nearer one, so after the flip its end vertex meets the chain.
                nextEdgeIndex = FindNearestCurve(startPoint, edgeList, true, vertexList, edgeArray, out distanceFromEdgeEndPoints, out reverse);

                if (reverse)
                {
                    OrientedEdge curCurve = edgeList[nextEdgeIndex];

                    // Reversal replaces the OrientedEdge with one of opposite sense on the same
                    // curve index rather than touching the edge geometry.
                    edgeList[nextEdgeIndex] = new OrientedEdge(curCurve.CurveIndex, !curCurve.Sense);
                }

                newEdgeList.Insert(0, edgeList[nextEdgeIndex]);
                edgeList.RemoveAt(nextEdgeIndex);

                v = newEdgeList[0];

                startPoint = v.GetStartVertex(vertexList, edgeArray);
            }

            return newEdgeList;
        }

        /// <summary>
        /// Linear search over squared distances from p to each edge's two vertices, keeping the
        /// first edge with the smallest value because the test is strict. An empty list returns -1.
        /// At the chain start a flip is requested when the edge's start vertex is nearer, and at
        /// the end when its end vertex is nearer, so the touching vertex ends up on the correct
        /// side.
        /// </summary>
        private static int FindNearestCurve(Point3D p, IList<OrientedEdge> edgeList, bool start, Point3D[] vertexList, Entities.GBrep.Edge[] edgeArray, out double distanceFromEdgeEndPoints, out bool reverse)
        {
            reverse = false;

            distanceFromEdgeEndPoints = double.MaxValue;

            int nextCurveIndex = -1;

            for (int i = 0; i < edgeList.Count; i++)
            {
                OrientedEdge curCurve = edgeList[i];

                double ds = Point3D.DistanceSquared(p, curCurve.GetStartVertex(vertexList, edgeArray));

                double de = Point3D.DistanceSquared(p, curCurve.GetEndVertex(vertexList, edgeArray));

                double minDistance = Math.Min(ds, de);

                if (minDistance < distanceFromEdgeEndPoints)
                {
                    distanceFromEdgeEndPoints = minDistance;
                    nextCurveIndex = i;
                    reverse = false;

                    if (start)
                    { // Looking for previous curve index

                        if (ds < de)
                            reverse = true;
                    }
                    else
                    { // Looking for next curve index

                        if (ds > de)
                            reverse = true;
                    }
                }
            }

            return nextCurveIndex;
        }

        /// <summary>
        /// Same orientation test as IsContinuousChain, with vertex positions read through each
        /// OrientedEdge from vertexList and edgeArray.
        /// </summary>
        internal static bool IsContinuousEdgeChain(IList<OrientedEdge> edgeList, Point3D[] vertexList, Entities.GBrep.Edge[] edgeArray)
        {
            Point3D prevEndPoint;

            int len = edgeList.Count;

            if (len == 1)
                return true;

            OrientedEdge e = edgeList[0];

            prevEndPoint = e.GetEndVertex(vertexList, edgeArray);

            for (int i = 1; i < len; i++)
            {
                OrientedEdge curCurve = edgeList[i];

                double d = Point3D.DistanceSquared(curCurve.GetStartVertex(vertexList, edgeArray), prevEndPoint);

                if (Point3D.DistanceSquared(curCurve.GetEndVertex(vertexList, edgeArray), prevEndPoint) < d)
                    return false;

                e = curCurve;

                prevEndPoint = e.GetEndVertex(vertexList, edgeArray);
            }

            e = edgeList[len - 1];

            prevEndPoint = e.GetEndVertex(vertexList, edgeArray);

            OrientedEdge firstCurve = edgeList[0];

            double firstD = Point3D.DistanceSquared(firstCurve.GetStartVertex(vertexList, edgeArray), prevEndPoint);

            if (Point3D.DistanceSquared(firstCurve.GetEndVertex(vertexList, edgeArray), prevEndPoint) < firstD)
                return false;

            return true;
        }

        /// <summary>
        /// Returns the smallest extent above RelativeTolerance, skipping flat directions. Size
        /// (0,5,3) gives min2 = 5 once X is skipped, then 3; size (2,5,0) gives 2 because Z is
        /// skipped. If every extent is degenerate, the largest of them is returned.
        /// </summary>
        internal static double MinimumSizeDimension(Size3D size3D)
        {
            double min2 = Math.Min(size3D.X, size3D.Y);

            if (min2 < RelativeTolerance)
                min2 = Math.Max(size3D.X, size3D.Y);

            double min3 = Math.Min(min2, size3D.Z);

            if (min3 < RelativeTolerance)
                min3 = Math.Max(min2, size3D.Z);

            return min3;
        }

        #region UV methods


        /// <summary>
        /// Bounds of the Euclidean positions of homogeneous control points, each found by dividing
        /// X, Y and Z by W. min and max both start at the first point, so no coordinate can be both
        /// below min and above max, and else if is enough.
        /// </summary>
        internal static void ComputeControlPointBounds(Point4D[] points, int order, out Point3D min, out Point3D max)
        {
            Point3D tempPt = new Point3D();

            Point4D point = points[0];

            min = point.Euclid;
            max = point.Euclid;

            for (int i = 1; i < points.Length; i++)
            {
                point = points[i];

                double x = point.X;
                double y = point.Y;
                double z = point.Z;
                double w = point.W;

                // Each W used here must be non-zero for the division to give a finite coordinate.
                tempPt.X = x / w;
                tempPt.Y = y / w;
                tempPt.Z = z / w;

                if (tempPt.X < min.X)
                    min.X = tempPt.X;
                else if (tempPt.X > max.X)
                    max.X = tempPt.X;

                if (tempPt.Y < min.Y)
                    min.Y = tempPt.Y;
                else if (tempPt.Y > max.Y)
                    max.Y = tempPt.Y;

                if (tempPt.Z < min.Z)
                    min.Z = tempPt.Z;
                else if (tempPt.Z > max.Z)
                    max.Z = tempPt.Z;
            }
        }

        /// <summary>
        /// Bounds over a grid indexed [column, row]. It starts from Point3D.MaxValue and
        /// Point3D.MinValue, so the first vertex sets both. Zero rows or columns return those start
        /// values unchanged.
        /// </summary>
        internal static void ComputeGridBounds(Point4D[,] controlPoints, int numberOfColumns, int numberOfRows, out Point3D min, out Point3D max)
        {
            Point3D temp = new Point3D();
            min = Point3D.MaxValue;
            max = Point3D.MinValue;

            for (int j = 0; j < numberOfRows; j++)
            {
                for (int i = 0; i < numberOfColumns; i++)
                {
                    Point4D vertex = controlPoints[i, j];

                    double x = vertex.X;
                    double y = vertex.Y;
                    double z = vertex.Z;
                    double w = vertex.W;

                    temp.X = x / w;
                    temp.Y = y / w;
                    temp.Z = z / w;

                    if (temp.X < min.X)
                        min.X = temp.X;
                    if (temp.X > max.X)
                        max.X = temp.X;

                    if (temp.Y < min.Y)
                        min.Y = temp.Y;
                    if (temp.Y > max.Y)
                        max.Y = temp.Y;

                    if (temp.Z < min.Z)
                        min.Z = temp.Z;
                    if (temp.Z > max.Z)
                        max.Z = temp.Z;
                }
            }
        }

        /// <summary>
        /// Sets isLineU when, in every row, the first and last column points coincide within tol.
        /// Sets isLineV when, in every column, the first and last row points coincide. size is
        /// returned for the caller as well.
        /// </summary>
        internal static void IsGridCollapsed(Point4D[,] controlPoints, int numberOfColumns, int numberOfRows, out Size3D size, out bool isLineU, out bool isLineV)
        {
            int i, j;

            ComputeGridBounds(controlPoints, numberOfColumns, numberOfRows, out Point3D min, out Point3D max);
            size = new Size3D(min, max);

            // tol is RelativeTolerance times the grid's bounding diagonal, so the coincidence test
            // scales with the grid's size.
            double tol = size.Diagonal * RelativeTolerance;

            isLineU = true;
            for (i = 0; i < numberOfRows; i++)
                if (Point3D.Distance(controlPoints[0, i].Euclid, controlPoints[numberOfColumns - 1, i].Euclid) > tol)
                {
                    isLineU = false;
                    break;
                }

            isLineV = true;
            for (j = 0; j < numberOfColumns; j++)
                if (Point3D.Distance(controlPoints[j, 0].Euclid, controlPoints[j, numberOfRows - 1].Euclid) > tol)
                {
                    isLineV = false;
                    break;
                }
        }

        #endregion UV methods

        #endregion
    }



}
