/*
 * Holds 2D curve data for geometry code. CurveSegment pairs a point and a weight with an optional
 * NURBS curve, classifies itself, and lazily breaks the curve into parts; non-linear cubic pieces
 * are split at parameters found by solving a quadratic built from their control points.
 * GeometryException carries a CurveSource and detail text, and CurveSplitResult bundles forward
 * and reverse run lists. MeshFactory forwards vertex lists to MeshBuilder2.Build, and
 * StringResources lazily creates one shared ResourceManager and formats strings from it.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.Linq;
using System.Resources;
using System.Threading;
using devDept.Geometry;
using devDept.Geometry.Entities;

/// <summary>
/// No message is passed to the base Exception, so Message stays the default text; callers read the
/// details through GetDetailText and GetSource instead.
/// </summary>
internal sealed class GeometryException : Exception {
    /// <summary>
    /// Hidden from debugger variable views; the values are still reachable through the getters.
    /// </summary>
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private readonly string DetailText;

    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private readonly CurveSource Origin;

    public GeometryException(CurveSource source, string detailText) {
        DetailText = detailText;
        Origin = source;
    }

    public string GetDetailText() {
        return DetailText;
    }

    public CurveSource GetSource() {
        return Origin;
    }
}

internal sealed class CurveSegment {
    private object m_tag;

    private object m_userData;

    private Point2 m_point;

    public double Weight;

    private GCurve m_curve;

    private GCurve[] m_curveParts;

    public Dictionary<uint, object> Attributes = new Dictionary<uint, object>();
    /// <summary>
    /// Leaves the point null, so GetX, SetX, GetY, SetY and ToString throw NullReferenceException
    /// until SetPoint has been called.
    /// </summary>
    public CurveSegment() {
    }

    public CurveSegment(double x, double y, double weight) {
        SetPoint(new Point2(x, y));
        Weight = weight;
    }

    public CurveSegment(Point2 point, double weight) : this(point.GetX(), point.GetY(), weight) {
    }

    /// <summary>
    /// The curve is cloned so the copy and the original never share one curve instance. Tag, user
    /// data and Attributes are not copied, and the cached parts are rebuilt on demand.
    /// </summary>
    public CurveSegment(CurveSegment copy) : this(copy.GetX(), copy.GetY(), copy.GetWeight()) {
        if (copy.GetCurve() != null) {
            SetCurve((GCurve)copy.GetCurve().Clone());
        }
    }

    public object GetTag() {
        return m_tag;
    }

    public void SetTag(object value) {
        m_tag = value;
    }

    public object GetUserData() {
        return m_userData;
    }

    public void SetUserData(object value) {
        m_userData = value;
    }

    public double GetX() {
        return GetPoint().GetX();
    }

    /// <summary>
    /// Mutates the shared Point2 in place, so any other holder of the object returned by GetPoint
    /// sees the change.
    /// </summary>
    public void SetX(double value) {
        GetPoint().SetX(value);
    }

    public double GetY() {
        return GetPoint().GetY();
    }

    public void SetY(double value) {
        GetPoint().SetY(value);
    }

    public double GetWeight() {
        return Weight;
    }

    public void SetWeight(double value) {
        Weight = value;
    }

    /// <summary>
    /// A weight within Tolerances.Epsilon of zero counts as zero, while the sign checks below
    /// compare strictly. A tiny weight such as 1E-15 can therefore be zero and positive at once.
    /// </summary>
    public bool IsWeightZero() {
        return Math.Abs(Weight) < Tolerances.Epsilon;
    }

    public bool IsWeightNegative() {
        return Weight < 0.0;
    }

    public bool IsWeightPositive() {
        return Weight > 0.0;
    }

    public Point2 GetPoint() {
        return m_point;
    }

    public void SetPoint(Point2 value) {
        m_point = value;
    }

    public GCurve GetCurve() {
        return m_curve;
    }

    public void SetCurve(GCurve value) {
        m_curve = value;
        m_curveParts = null;
    }

    /// <summary>
    /// Parts are computed once and cached; a later SetCurve clears the cache, so the parts are
    /// recomputed for the new curve.
    /// </summary>
    public GCurve[] GetCurveParts() {
        if (m_curveParts == null && GetCurve() != null) {
            m_curveParts = DecomposeNonlinearGCurve();
        }

        return m_curveParts;
    }

    /// <summary>
    /// Returns 2 for a curve that is neither a line nor linear within a tolerance scaled to its
    /// control length (1E-08 of it). Otherwise, or when there is no curve, it returns 0 for a
    /// near-zero weight and 1 for any other weight. The curve test comes first, so a curved segment
    /// is 2 whatever its weight.
    /// </summary>
    public int GetKind() {
        if (GetCurve() != null && (!GetCurve().IsLine && !GetCurve().IsLinear(GetCurve().ControlLength() * 1E-08, out _))) {
            return 2;
        }

        if (IsWeightZero()) {
            return 0;
        }

        return 1;
    }

    /// <summary>
    /// Called only through GetCurveParts, which guarantees that a curve is set.
    /// </summary>
    private GCurve[] DecomposeNonlinearGCurve() {
        GCurve[] array = GetCurve().Decompose();
        List<IGCurve> list = new List<IGCurve>(array.Length);
        GCurve[] array2 = array;
        foreach (GCurve gCurve in array2) {
            List<IGCurve> list2;
            // A nearly straight piece is replaced by a plain line from its first to its last
            // control point, so its inner control points are dropped.
            if (gCurve.IsLinear(1E-06, out _)) {
                list.Add(new GLine(gCurve.ControlPoints[0].Euclid, gCurve.ControlPoints.Last().Euclid).GetNurbsForm());
            } else {
                // Degenerate point pieces are skipped and add no part.
                if (gCurve.IsPoint) {
                    continue;
                }

                double[] knotsToSplitOnBezier = GetKnotsToSplitOnBezier(gCurve);
                if (knotsToSplitOnBezier != null && knotsToSplitOnBezier.Length != 0) {
                    list2 = new List<IGCurve>();
                    // If splitting fails, the unsplit piece is kept, so no geometry is lost.
                    if (Utility.SplitCurveAtParams(gCurve, knotsToSplitOnBezier, list2)) {
                        list.AddRange(list2);
                    } else {
                        list.Add(gCurve);
                    }
                } else {
                    list.Add(gCurve);
                }
            }
        }

        // Cast requires each collected element to be a GCurve at runtime; otherwise the
        // enumeration throws InvalidCastException.
        return list.Cast<GCurve>().ToArray();
    }

    /// <summary>
    /// Only non-rational cubics are split; quadratics and other degrees return null and are kept
    /// whole. A rational cubic throws NotImplementedException, which propagates out of
    /// GetCurveParts.
    /// </summary>
    private static double[] GetKnotsToSplitOnBezier(GCurve curve) {
        if (curve.Degree == 2) {
            return null;
        }

        if (curve.Degree != 3) {
            return null;
        }

        if (curve.IsRational) {
            throw new NotImplementedException();
        }

        return InterX(curve.ControlPoints[0].X, curve.ControlPoints[0].Y, curve.ControlPoints[1].X, curve.ControlPoints[1].Y, curve.ControlPoints[2].X, curve.ControlPoints[2].Y, curve.ControlPoints[3].X, curve.ControlPoints[3].Y, 0.0, 1.0);
    }

    /// <summary>
    /// The three expressions are the constant, linear and quadratic coefficients in t of the cross
    /// product of the cubic Bézier's first and second derivatives (up to sign). Their roots are
    /// where those derivatives are parallel, which are the curve's inflection parameters, kept only
    /// inside [knotStart, knotEnd].
    /// </summary>
    private static double[] InterX(double bZX1, double bZY1, double bZX2, double bZY2, double bZX3, double bZY3, double bZX4, double bZY4, double knotStart, double knotEnd) {
        List<double> knots = new List<double>();
        GetCubicRoots(new[] {
            -18.0 * bZX1 * bZY2 + 18.0 * bZX1 * bZY3 + 18.0 * bZX2 * bZY1 - 18.0 * bZX2 * bZY3 - 18.0 * bZX3 * bZY1 + 18.0 * bZX3 * bZY2,
            36.0 * bZX1 * bZY2 - 54.0 * bZX1 * bZY3 + 18.0 * bZX1 * bZY4 - 36.0 * bZX2 * bZY1 + 54.0 * bZX2 * bZY3 - 18.0 * bZX2 * bZY4 + 54.0 * bZX3 * bZY1 - 54.0 * bZX3 * bZY2 - 18.0 * bZX4 * bZY1 + 18.0 * bZX4 * bZY2,
            -18.0 * bZX1 * bZY2 + 36.0 * bZX1 * bZY3 - 18.0 * bZX1 * bZY4 + 18.0 * bZX2 * bZY1 - 54.0 * bZX2 * bZY3 + 36.0 * bZX2 * bZY4 - 36.0 * bZX3 * bZY1 + 54.0 * bZX3 * bZY2 - 18.0 * bZX3 * bZY4 + 18.0 * bZX4 * bZY1 - 36.0 * bZX4 * bZY2 + 18.0 * bZX4 * bZY3
        }, knots, knotStart, knotEnd, 1E-09);
        return knots.ToArray();
    }

    /// <summary>
    /// Solves a2*t^2 + a1*t + a0 = 0, where index 2 is the t^2 coefficient, and falls back to the
    /// linear case when a2 is below tolerance. For example, a2=1, a1=-1, a0=0.24 gives discriminant
    /// 1-0.96=0.04 and square root 0.2, so roots 0.4 and 0.6 are both added. Bounds are inclusive,
    /// so 0 and 1 themselves can be returned.
    /// </summary>
    private static void GetCubicRoots(double[] cubicCoefficients, List<double> knots, double knotStart, double knotEnd, double tolerance) {
        double d;
        if (Math.Abs(cubicCoefficients[2]) < tolerance) {
            GetSquareRoots(cubicCoefficients, knots, knotStart, knotEnd, tolerance);
            return;
        }

        double quadraticCoefficient = cubicCoefficients[2];
        var quadraticCoefficientTwo = cubicCoefficients[1];
        var quadraticCoefficientOne = cubicCoefficients[0];
        var discriminant = quadraticCoefficientTwo * quadraticCoefficientTwo - 4.0 * quadraticCoefficient * quadraticCoefficientOne;
        if (discriminant < 0.0) {
            return;
        }

        // A near-zero discriminant is treated as one double root, so the same knot is not added
        // twice.
        if (Math.Abs(discriminant) < tolerance) {
            d = -quadraticCoefficientTwo / (2.0 * quadraticCoefficient);
            if (d >= knotStart && d <= knotEnd) {
                knots.Add(d);
            }
        } else {
            var sqroot = Math.Sqrt(discriminant);
            d = (-quadraticCoefficientTwo - sqroot) / (2.0 * quadraticCoefficient);
            if (d >= knotStart && d <= knotEnd) {
                knots.Add(d);
            }

            d = (-quadraticCoefficientTwo + sqroot) / (2.0 * quadraticCoefficient);
            if (d >= knotStart && d <= knotEnd) {
                knots.Add(d);
            }
        }
    }

    /// <summary>
    /// Handles a1*t + a0 = 0 with t = -a0/a1. For example, a1=2, a0=-1 gives t=0.5.
    /// </summary>
    private static void GetSquareRoots(double[] squareRootCoefficients, List<double> knots, double knotStart, double knotEnd, double tolerance) {
        if (Math.Abs(squareRootCoefficients[1]) < tolerance) {
            GetLinearRoots(squareRootCoefficients, knots, knotStart, knotEnd, tolerance);
            return;
        }

        double temp = squareRootCoefficients[1];
        double t = -squareRootCoefficients[0] / temp;
        if (t >= knotStart && t <= knotEnd) {
            knots.Add(t);
        }
    }

    /// <summary>
    /// Reached only when both the t^2 and t coefficients are below tolerance. A near-zero constant
    /// as well means every coefficient vanished, and it throws. Otherwise there is no root and
    /// nothing is added.
    /// </summary>
    private static void GetLinearRoots(double[] linearRootCoefficients, List<double> knots, double knotStart, double knotEnd, double tolerance) {
        if (Math.Abs(linearRootCoefficients[0]) < tolerance) {
            throw new Exception("No solution");
        }
    }

    public override string ToString() {
        // X and Y use six fixed decimals, the weight uses default formatting, and the last field
        // is the curve's ControlPoints2 count or the text NULL.
        return string.Format("{0},{1},{2},{3}", GetX().ToString("F6"), GetY().ToString("F6"), GetWeight(), GetCurve() != null ? GetCurve().ControlPoints2.Length.ToString() : "NULL");
    }
}

/// <summary>
/// Both lists start empty rather than null, so callers can add runs straight away.
/// </summary>
internal sealed class CurveSplitResult {
    public List<CurveRun> Forward = new List<CurveRun>();

    public List<CurveRun> Reverse = new List<CurveRun>();
}

internal static class MeshFactory {
    public static Mesh<TVertex, TFace> CreateMesh<TVertex, TFace>(IList<TVertex> vertices, double eps) where TVertex : EntityBase where TFace : MeshFace2<TVertex, TFace>, new() {
        return MeshBuilder2<TVertex, TFace>.Build(vertices, eps);
    }

    public static Mesh<TVertex, MeshTriangle<TVertex>> CreateMesh<TVertex>(IList<TVertex> vertices, double eps) where TVertex : EntityBase {
        return MeshBuilder2<TVertex, MeshTriangle<TVertex>>.Build(vertices, eps);
    }

    /// <summary>
    /// Each coordinate array becomes a new Vertex2 through SetCoordinates before building the mesh.
    /// </summary>
    public static Mesh<Vertex2, MeshTriangle<Vertex2>> CreateMesh(IList<double[]> vertices, double eps) {
        return MeshBuilder2<Vertex2, MeshTriangle<Vertex2>>.Build(vertices.Select(delegate(double[] a) {
                Vertex2 vertex = new Vertex2();
                vertex.SetCoordinates(a);
                return vertex;
            })
            .ToList(), eps);
    }
}

internal sealed class StringResources {
    private static StringResources resourceMgr;
    private ResourceManager resources;

    internal StringResources() {
        resources = new ResourceManager("devDept.Geometry.Properties.GeometryResources", GetType().Assembly);
    }

    /// <summary>
    /// If two threads race here, CompareExchange stores only the first instance, and the other
    /// thread's instance is discarded. Both threads then return the stored one.
    /// </summary>
    private static StringResources GetInstance() {
        if (resourceMgr == null) {
            StringResources value = new StringResources();
            Interlocked.CompareExchange(ref resourceMgr, value, null);
        }

        return resourceMgr;
    }

    /// <summary>
    /// A null culture makes ResourceManager look strings up in the current UI culture.
    /// </summary>
    private static CultureInfo GetCulture() {
        return null;
    }

    public static ResourceManager GetResourceManager() {
        return GetInstance().resources;
    }

    public static string GetString(string name, object[] args) {
        var instance = GetInstance();

        if (instance == null) {
            return null;
        }

        string text = instance.resources.GetString(name, GetCulture());
        if (args == null || args.Length == 0) {
            return text;
        }

        // Overlong string arguments are cut to 1021 characters plus "...", 1024 in total. They are
        // written back into the caller's array.
        for (var i = 0; i < args.Length; i++) {
            string text2 = args[i] as string;
            if (text2 != null && text2.Length > 1024) {
                args[i] = text2.Substring(0, 1021) + "...";
            }
        }

        // Arguments are formatted with the current culture, while the text is looked up in the
        // current UI culture.
        return string.Format(CultureInfo.CurrentCulture, text, args);
    }

    public static string GetString(string name) {
        return GetInstance()?.resources.GetString(name, GetCulture());
    }

    /// <summary>
    /// usedFallback is always set to false.
    /// </summary>
    public static string GetString(string name, out bool usedFallback) {
        usedFallback = false;
        return GetString(name);
    }

    public static object GetObject(string name) {
        return GetInstance()?.resources.GetObject(name, GetCulture());
    }
}
