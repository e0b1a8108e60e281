/*
 * Holds the plane that a planar entity is defined in, defaulting to the XY plane, and carries it
 * through copying, transforming, serialization and XML export. Setting or transforming the plane
 * calls ResetComputedData so that data derived from the old plane is dropped. Extrusion follows
 * the plane's Z axis and works only when the runtime type is also an IGCurve.
 */
using System;
using System.Runtime.Serialization;
using System.Xml.Linq;

using devDept.Eyeshot;
using devDept.Serialization;

namespace devDept.Geometry.Entities;

[Serializable]
public class GPlanarEntity : GEntity
{
	private Plane _plane;


	protected GPlanarEntity()
	{
		_plane = Geometry.Plane.XY;
	}

	/// <summary>
	/// Unlike the copy constructor and Update, this stores the given plane as passed, without
	/// cloning it.
	/// </summary>
	public GPlanarEntity(Plane pln)
	{
		_plane = pln;
	}

	/// <summary>
	/// Copy constructor.
	/// </summary>
	protected GPlanarEntity(GPlanarEntity another)
		: base(another)
	{
		// The plane is cloned so the copy does not work on the same plane object as the source.
		_plane = (Plane) another._plane.Clone();
	}

	/// <summary>
	/// Initializes a new instance of the GPlanarEntity class with serialized data.
	/// </summary>
	/// <param name="info">SerializationInfo</param>
	/// <param name="context">StreamingContext</param>
	public GPlanarEntity(SerializationInfo info, StreamingContext context) : base(info, context)
	{
		_plane = (Plane) info.GetValue("_plane", typeof (Plane));
	}

	protected virtual void Update(GPlanarEntity another)
	{
		_plane = (Plane) another._plane.Clone();
	}

	public override object Clone()
	{
		return new GPlanarEntity(this);
	}


	public Plane Plane
	{
		get { return _plane; }
		set
		{
			_plane = value;
			ResetComputedData();
		}
	}

	public override void TransformBy(Transformation transform)
	{
		// The plane is changed in place, and the reset afterwards discards anything computed from
		// its old placement.
		_plane.TransformBy(transform);
		ResetComputedData();
	}

	public virtual GSurface ExtrudeAsSurface(double amount)
	{
		// The extrusion vector is the plane's Z axis scaled by amount, e.g. amount 5 on the XY
		// plane gives (0, 0, 5). Only the first surface returned by the curve is kept.
		if (this is IGCurve)
		{
			return ((IGCurve) this).ExtrudeAsSurface(amount * _plane.AxisZ.X, amount * _plane.AxisZ.Y,
				amount * _plane.AxisZ.Z)[0];
		}
		else
		{
			throw new EyeshotException("Unsupported on entity: " + GetType());
		}
	}

	public override string Dump()
	{
		var txt = new System.Text.StringBuilder(base.Dump());
		txt.AppendLine("Plane: " + Plane);
		return txt.ToString();
	}

	public override bool IsValid()
	{
		return base.IsValid() && _plane.IsValid();
	}

	public override GEntitySurrogate ConvertToSurrogate()
	{
		return new GPlanarEntitySurrogate(this);
	}

	public override void GetObjectData(SerializationInfo info, StreamingContext context)
	{
		base.GetObjectData(info, context);
		// The key has to match the one read back in the serialization constructor.
		info.AddValue("_plane", _plane);
	}

	public override Point3D[] GetCoarseSampling()
	{
		return new Point3D[] {Plane.Origin};
	}

	public override XElement GetXElement()
	{
		var el = new XElement("_plane");
		el.Add(Plane.GetXElement("_plane"));
		return el;
	}
}
