/*
 * Turns curves on surfaces into polylines. SampleCurveOnSurface walks a parameter-space curve from
 * its domain start. At each step NextParameter fits a cubic through four samples and halves the
 * step while the fit's control points stray from their chord by more than the tolerance. Too few
 * resulting points are replaced with evenly spaced samples. The isocurve methods tessellate a
 * constant-u or constant-v curve whole, or, on a trimmed surface with a region, split it with
 * SplitTrimmedIsocurve and tessellate each inside piece.
 */
using System;
using System.Collections.Generic;
using devDept.Geometry;
using devDept.Geometry.Entities;

sealed class SurfaceTessellator
{
    public static void SampleCurveOnSurface(GCurve curve, GSurface surface, double tolerance, bool includeEnd, out Point2D[] uvPoints, out Point3D[] points)
    {
        var uvList = new List<Point2D>();
        var pointList = new List<Point3D>();
        var low = curve.Domain.Low;
        var high = curve.Domain.High;
        // The first sample is the domain start, clamped into the surface domain.
        pointList.Add(EvaluateClamped(low, curve, surface, out var startUv));
        uvList.Add(startUv);
        double next;
        do
        {
            next = NextParameter(low, high, curve, surface, tolerance, uvList[uvList.Count - 1], out Point2D uvPoint, out Point3D point);
            // Interior steps are appended. Reaching high appends the end sample only when
            // includeEnd is set, and that sample is evaluated without clamping.
            if (next < high)
            {
                uvList.Add(uvPoint);
                pointList.Add(point);
            }
            else if (includeEnd)
            {
                var endUv = curve.Evaluate(high);
                uvList.Add(endUv);
                pointList.Add(surface.Evaluate(endUv));
            }
            // The loop ends once NextParameter accepts a step that reaches high exactly.
            low = next;
        } while (high != next);

        // A closed curve with three points or fewer is resampled at quarters. On domain [0,1] that
        // is t=0, 0.25, 0.5 and 0.75, plus 1 when includeEnd is set, all evaluated without
        // clamping.
        if (curve.IsClosed && uvList.Count <= 3)
        {
            if (includeEnd)
            {
                uvPoints = new Point2D[5];
                points = new Point3D[5];
            }
            else
            {
                uvPoints = new Point2D[4];
                points = new Point3D[4];
            }
            uvPoints[0] = curve.Evaluate(curve.Domain.Low);
            uvPoints[1] = curve.Evaluate(curve.Domain.Low + 1d * (curve.Domain.High - curve.Domain.Low) / 4d);
            uvPoints[2] = curve.Evaluate(curve.Domain.Low + 2d * (curve.Domain.High - curve.Domain.Low) / 4d);
            uvPoints[3] = curve.Evaluate(curve.Domain.Low + 3d * (curve.Domain.High - curve.Domain.Low) / 4d);
            points[0] = surface.Evaluate(uvPoints[0]);
            points[1] = surface.Evaluate(uvPoints[1]);
            points[2] = surface.Evaluate(uvPoints[2]);
            points[3] = surface.Evaluate(uvPoints[3]);
            if (includeEnd)
            {
                uvPoints[4] = curve.Evaluate(curve.Domain.High);
                points[4] = surface.Evaluate(uvPoints[4]);
            }
        }
        else if (uvList.Count < 3 && (surface.DegreeU > 1 || surface.DegreeV > 1))
        {
            if (includeEnd)
            {
                uvPoints = new Point2D[3];
                points = new Point3D[3];
            }
            else
            {
                uvPoints = new Point2D[2];
                points = new Point3D[2];
            }
            uvPoints[0] = curve.Evaluate(curve.Domain.Low);
            uvPoints[1] = curve.Evaluate(curve.Domain.Low + 1d * (curve.Domain.High - curve.Domain.Low) / 2d);
            points[0] = surface.Evaluate(uvPoints[0]);
            points[1] = surface.Evaluate(uvPoints[1]);
            if (includeEnd)
            {
                uvPoints[2] = curve.Evaluate(curve.Domain.High);
                points[2] = surface.Evaluate(uvPoints[2]);
            }
        }
        else
        {
            uvPoints = uvList.ToArray();
            points = pointList.ToArray();
        }
    }


    public static Point3D[][] TessellateUIsocurves(double v, GSurface surface, double tolerance, PolyRegion2D region)
    {
        // This segment spans the full u domain at the fixed v, so clipping it against the region
        // yields the inside u-intervals.
        var segment2D = new Segment2D(surface.DomainU.Low, v, surface.DomainU.High, v);
        Point3D[][] result = null;
        if (surface.IsTrimmed && region != null)
        {
            // Crossings are ordered by u so that the pieces come out along the isocurve's
            // direction.
            var list = SplitTrimmedIsocurve(region, segment2D, surface.IsocurveU(segment2D.P0.Y), surface, (Point2D first, Point2D second) => first.X.CompareTo(second.X));
            result = new Point3D[list.Count][];
            for (var i = 0; i < list.Count; i++)
            {
                list[i].ComputeTessellation(tolerance, out Point3D[] array);
                result[i] = array;
            }
        }
        else
        {
            // Without trimming or a region, the whole isocurve becomes a single polyline.
            surface.IsocurveU(v).ComputeTessellation(tolerance, out Point3D[] array2);
            result = new Point3D[1][]
            {
                array2
            };
        }
        return result;
    }


    public static Point3D[][] TessellateVIsocurves(double u, GSurface surface, double tolerance, PolyRegion2D region)
    {
        var segment2D = new Segment2D(u, surface.DomainV.Low, u, surface.DomainV.High);
        Point3D[][] result = null;
        if (surface.IsTrimmed && region != null)
        {
            // Mirrors the u case, with the segment at fixed u and the crossings ordered by v.
            var list = SplitTrimmedIsocurve(region, segment2D, surface.IsocurveV(segment2D.P0.X), surface, (Point2D first, Point2D second) => first.Y.CompareTo(second.Y));
            result = new Point3D[list.Count][];
            for (var i = 0; i < list.Count; i++)
            {
                list[i].ComputeTessellation(tolerance, out Point3D[] array);
                result[i] = array;
            }
        }
        else
        {
            surface.IsocurveV(u).ComputeTessellation(tolerance, out Point3D[] array2);
            result = new Point3D[1][]
            {
                array2
            };
        }
        return result;
    }


    private static double NextParameter(double start, double end, GCurve curve, GSurface surface, double tolerance, Point2D previous, out Point2D uvPoint, out Point3D point)
    {
        // Samples are taken at the start, one third, two thirds and the end of the current step.
        var samples = new Point3D[4];
        samples[0] = EvaluateClamped(start, curve, surface, out uvPoint);
        samples[1] = EvaluateClamped((2d * start + end) / 3d, curve, surface, out uvPoint);
        // If the start and one-third samples coincide, the step is accepted at once. In that case
        // point and uvPoint describe the start, not the end.
        if (samples[0] == samples[1])
        {
            point = EvaluateClamped(start, curve, surface, out uvPoint);
            return end;
        }
        samples[2] = EvaluateClamped((start + 2d * end) / 3d, curve, surface, out uvPoint);
        samples[3] = EvaluateClamped(end, curve, surface, out uvPoint);
        point = samples[3];
        // The cubic through the four samples has control points that show how far the span bends
        // away from a straight line.
        var nurbsCurve = GCurve.GlobalInterpolation(samples, 3);
        var last = nurbsCurve.GetControlPointCount() - 1;
        var origin = nurbsCurve.ControlPoints2[0].Euclid;
        var chordLength = 0d;
        var chord = new Vector3D();
        // Searching back from the last control point finds one far enough from the first to define
        // the chord direction.
        for (var j = last; j > 0 && chordLength < Utility.AngularTolerance; j--)
        {
            chord = Vector3D.Subtract(nurbsCurve.ControlPoints2[j].Euclid, origin);
            chordLength = chord.Length;
        }
        chord.Normalize();
        var maxDeviation = double.MinValue;
        // If every control point lies within the angular tolerance of the first one, maxDeviation
        // stays at its minimum and the step is accepted.
        if (chordLength > Utility.AngularTolerance)
        {
            for (var k = 1; k < last; k++)
            {
                // The cross product with the unit chord gives each interior control point's
                // distance from the chord line. A point 3 along and 0.2 off gives 0.2.
                var offset = Vector3D.Cross(Vector3D.Subtract(nurbsCurve.ControlPoints2[k].Euclid, origin), chord);
                if (offset.Length > maxDeviation)
                    maxDeviation = offset.Length;
            }
        }
        if (maxDeviation > tolerance)
        {
            // Recursion keeps the same start and halves the span until the fit is flat enough. The
            // accepted, possibly shorter end is what gets returned.
            return NextParameter(start, start + (end - start) / 2d, curve, surface, tolerance, previous, out uvPoint, out point);
        }
        return end;
    }


    private static Point3D EvaluateClamped(double t, GCurve curve, GSurface surface, out Point2D uv)
    {
        // Each UV coordinate is clamped into the surface domain. With u domain [0,1], a curve
        // value of 1.0000001 becomes 1 before evaluation.
        uv = curve.Evaluate(t);
        if (uv.X < surface.DomainU.Low)
            uv.X = surface.DomainU.Low;
        if (uv.X > surface.DomainU.High)
            uv.X = surface.DomainU.High;
        if (uv.Y < surface.DomainV.Low)
            uv.Y = surface.DomainV.Low;
        if (uv.Y > surface.DomainV.High)
            uv.Y = surface.DomainV.High;
        return surface.Evaluate(uv);
    }


    public static List<IGCurve> SplitTrimmedIsocurve(PolyRegion2D pr, Segment2D seg, IGCurve cv, GSurface surface, Comparison<Point2D> comparison)
    {
        var list = new List<IGCurve>();
        foreach (var item in RegionClipper.SplitSegment(seg, pr, comparison))
        {
            // Only pieces flagged by the clipper are kept. Each piece's UV endpoints are mapped to
            // 3D so that SubCurve can cut the isocurve between them.
            if (!item.Item2)
                continue;
            cv.SubCurve(surface.Evaluate(item.Item1.P0), surface.Evaluate(item.Item1.P1), out IGCurve nurbsCurve);
            // A piece for which SubCurve produces no curve is dropped, so the list and the
            // caller's result array may be empty.
            if (nurbsCurve != null)
                list.Add(nurbsCurve);
        }
        return list;
    }
}
