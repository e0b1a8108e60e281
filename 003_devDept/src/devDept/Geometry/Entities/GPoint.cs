/*
 * Represents a single 3D point as an entity that also acts as a degenerate curve, so code written
 * against IGCurve can take points too. The curve members answer with the stored position, zero
 * lengths, zero parameters and zero vectors. Splitting and sub-curve requests return clones, while
 * trimming and splitting by a list of points report failure. The position is cloned when the
 * entity is copied, transformed in place, and saved under the "_position" key.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.Xml.Linq;

using devDept.Eyeshot;
using devDept.Eyeshot.Control;
using devDept.Geometry;
using devDept.Serialization;

namespace devDept.Geometry.Entities;

[Serializable]
public partial class GPoint : GEntity, IGCurve, ICloneable
{
	/// <summary>
	/// Starts at -1; this class only stores the value and never reads it.
	/// </summary>
	private int _edgeIndex = -1;
	private bool _fromBooleanIntersection;
	private Point3D _position;

	public GPoint(double x, double y, double z)
	{
		_position = new Point3D(x, y, z);
	}

	public GPoint(double x, double y) : this(x, y, 0)
	{
	}

	public GPoint(Point2D p) : this(p.X, p.Y, 0.0)
	{
	}

	public GPoint(Point3D p) : this(p.X, p.Y, p.Z)
	{
	}

	public GPoint(Plane sketchPlane, double x, double y) : this(sketchPlane.PointAt(x, y))
	{
	}

	public GPoint(Plane sketchPlane, Point2D p) : this(sketchPlane.PointAt(p))
	{
	}

	protected GPoint(GPoint another) : base(another)
	{
		_position = (Point3D) another._position.Clone();
	}

	/// <summary>
	/// Initializes a new instance of the GPoint class with serialized data.
	/// </summary>
	/// <param name="info">SerializationInfo</param>
	/// <param name="context">StreamingContext</param>
	public GPoint(SerializationInfo info, StreamingContext context) : base(info, context)
	{
		_position = (Point3D) info.GetValue("_position", typeof (Point3D));
	}

	public int EdgeIndex
	{
		get { return _edgeIndex; }
		set { _edgeIndex = value; }
	}

	public bool FromBooleanIntersection
	{
		get { return _fromBooleanIntersection; }
		set { _fromBooleanIntersection = value; }
	}

	/// <summary>
	/// Gets or sets position of GPoint.
	/// </summary>
	public Point3D Position
	{
		get { return _position; }
		set
		{
			_position = value;
			ResetComputedData();
		}
	}

	public override object Clone()
	{
		return new GPoint(this);
	}

	public override string Dump()
	{
		var txt = new System.Text.StringBuilder(base.Dump());
		txt.AppendLine("_position: " + _position);
		return txt.ToString();
	}

	public override void TransformBy(Transformation transform)
	{
		// The base transform runs first, then the position is moved in place; unlike the Position
		// setter, this method does not call ResetComputedData itself.
		base.TransformBy(transform);
		_position.TransformBy(transform);
	}


	#region IGCurve Members

	/// <summary>
	/// A point has no parameter range, so the domain is a default Interval.
	/// </summary>
	public Interval Domain => new Interval();
	public Point3D EndPoint => _position;

	public Point3D StartPoint => _position;

	public bool IsClosed => false;

	public double Length()
	{
		return 0;
	}

	public void Reverse()
	{
	}

	public bool IsPoint => true;

	/// <summary>
	/// Both parameters are ignored, and the result is a full copy of the point.
	/// </summary>
	public bool SubCurve(double startParam, double endParam, out IGCurve sub)
	{
		sub = (IGCurve) Clone();

		return true;
	}

	public GCurve GetNurbsForm()
	{
		// Degree 0 with knots {0, 1} and a single control point of weight 1 gives a constant NURBS
		// curve sitting at the position.
		return new GCurve(0, new[] {0.0, 1.0}, new[] {new Point4D(_position.X, _position.Y, _position.Z, 1)}, true);
	}

	public bool SubCurve(Point3D startPt, Point3D endPt, out IGCurve sub)
	{
		sub = (IGCurve) Clone();

		return true;
	}

	/// <summary>
	/// Both halves are separate copies of the same point, and the call reports success for any t.
	/// </summary>
	public bool SplitAt(double t, out IGCurve lower, out IGCurve upper)
	{
		lower = (GPoint) Clone();
		upper = (GPoint) Clone();

		return true;
	}

	public bool SplitBy(Point3D pt, out IGCurve lower, out IGCurve upper)
	{
		lower = (GPoint) Clone();
		upper = (GPoint) Clone();

		return true;
	}

	public bool SplitBy(IList<Point3D> points, out IGCurve[] segments)
	{
		// Splitting by several points is not supported: the output is null and the result is
		// false, so callers must check the return value.
		segments = null;

		return false;
	}

	public bool TrimAt(double t, bool flipSide)
	{
		return false;
	}

	public bool TrimBy(Point3D pt, bool flipSide)
	{
		return false;
	}

	public bool GetParamFromLength(double length, out double t)
	{
		t = 0.0;

		return true;
	}

	public bool GetParamFromLength(double length, double curveLength, out double t)
	{
		t = 0.0;

		return true;
	}

	public bool GetLengthFromParam(double t, out double length)
	{
		length = 0.0;

		return true;
	}

	/// <summary>
	/// Curve intersection
	/// </summary>
	public Point3D[] IntersectWith(IGCurve C2, bool computeParameters = true)
	{
		Point3D point = _position;

		// Calculates temporarily the tolerance based on the bounding box.
		double tol;
		// C2 must also be a GEntity, because its bounding box is read through that cast.
		Point3D bBoxMin;
		Point3D bBoxMax;
		Size3D bBoxSize;

		((GEntity) C2).GetBoundingBox(out bBoxMin, out bBoxMax, out bBoxSize);
		// The tolerance is the diagonal of C2's bounding box. For example, a segment from (0,0,0)
		// to (10,0,0) gives 10, so the box test below allows 0.01 while the final distance check
		// allows 10. A C2 whose box has zero size gives a tolerance of 0.
		tol = new Size3D(bBoxMin, bBoxMax).Diagonal;

		// Checks bBoxInt
		if (Utility.IsPointInside(point, bBoxMin, bBoxMax, tol * 0.001, true))
		{
			// Without parameters, the point counts as an intersection as soon as it lies inside
			// C2's enlarged box, with no check against the curve itself.
			if (!computeParameters) return new[] {(Point3D) point.Clone()};


			// Checks point
			double t;
			C2.ClosestPointTo(point, out t);
			// The point counts as being on C2 only if the closest point on C2 lies within tol.
			// That closest point's parameter t goes into the returned InterPoint, with zeros for
			// the other values.
			if (Point3D.AreEqual(point, C2.PointAt(t), tol))
			{
				var ip = new InterPoint(point.X, point.Y, point.Z, 0, 0, t, 0);
				return new Point3D[] {ip};
			}
		}

		// An empty array means no intersection was found.
		return new Point3D[0];
	}

	public bool Project(Point3D point, out double t)
	{
		t = 0;

		return true;
	}

	public void ClosestPointTo(Point3D point, out double t)
	{
		t = 0;
	}

	public IGCurve[] GetIndividualCurves()
	{
		return new IGCurve[] {this};
	}

	public bool IsPlanar(double tol, out Plane plane)
	{
		// The plane is fitted through the position alone, and tol plays no part.
		plane = Utility.FitPlane(new List<Point3D> {_position});

		return true;
	}

	public bool IsInPlane(Plane plane, double tol)
	{
		// The check starts from IsValid, so an invalid point is never reported as lying in the
		// plane.
		var isInPlane = IsValid();
		var pt = _position;

		if (Math.Abs(plane.DistanceTo(pt)) > tol)
		{
			isInPlane = false;
		}

		return isInPlane;
	}

	public bool IsLinear(double tol, out Segment3D line)
	{
		line = null;

		return false;
	}

	public Point3D PointAt(double t)
	{
		return _position;
	}

	public Vector3D TangentAt(double t)
	{
		return new Vector3D();
	}

	public Vector3D NormalAt(double t)
	{
		return new Vector3D();
	}

	public Vector3D StartTangent => new Vector3D();

	public Vector3D EndTangent => new Vector3D();

	public IGCurve Offset(double amount, Vector3D planeNormal, double tolerance, bool sharp)
	{
		var ptOffset = (GPoint) Clone();
		// The copy constructor clones the position, so moving the copy along X leaves the original
		// unchanged. The arguments planeNormal, tolerance and sharp are not used.
		ptOffset._position.X += amount;

		return ptOffset;
	}

	public GRegion OffsetToRegion(double amount, double tolerance, bool sharp)
	{
		throw new EyeshotException("Unsupported on entity: GPoint");
	}

	public Point3D[] GetPointsByLength(double length)
	{
		return new[] {(Point3D) _position.Clone()};
	}

	public Point3D[] GetPointsByLengthPerSegment(double length)
	{
		return new[] {(Point3D) _position.Clone()};
	}

	public void GetTightBBox(out Point3D boxMin, out Point3D boxMax)
	{
		boxMin = boxMax = (Point3D) _position.Clone();
	}

	#endregion

	#region IGTessellable Members

	public void ComputeTessellation(IRegenParams data, out Point3D[] vertices)
	{
		vertices = new[] {_position};
	}

	public void ComputeTessellation(double deviation, out Point3D[] vertices)
	{
		// The deviation is wrapped with a 30-degree angle into ComputeTessellationParams; the
		// other overload ignores these settings and returns only the position.
		ComputeTessellation(new ComputeTessellationParams(deviation, Utility.DegToRad(30), 0, false), out vertices);
	}

	#endregion

	protected override void ComputeApproximatedBoundingBox(out Point3D boxMin, out Point3D boxMax)
	{
		// The approximate box is the same as the tight one, a zero-size box at the position.
		GetTightBBox(out boxMin, out boxMax);
	}

	public override GEntitySurrogate ConvertToSurrogate()
	{
		return new GPointSurrogate(this);
	}

	public override void GetObjectData(SerializationInfo info, StreamingContext context)
	{
		base.GetObjectData(info, context);
		// The key has to match the one read back in the serialization constructor.
		info.AddValue("_position", _position);
	}

	public override Point3D[] GetCoarseSampling()
	{
		return new[] {_position};
	}

	public override XElement GetXElement()
	{
		var el = new XElement("GPoint");
		el.Add(Position.GetXElement());
		return el;
	}
}
