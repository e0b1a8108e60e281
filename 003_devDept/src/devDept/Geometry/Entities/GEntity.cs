using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.Text;
using System.Xml.Linq;
using devDept.Serialization;

namespace devDept.Geometry.Entities
{
	/// <summary>
	/// Represents the base class of the geometric entities.
	/// </summary>
	/// <remarks>
	/// <see cref="EntityData"/> is a flexible property to associate data with a <see cref="GEntity">geometric entity</see>.
	/// </remarks>
	[Serializable]
	public abstract class GEntity : ISerializable, ICloneable
	{
		private Tuple<IGCurve, bool> curveFlag;
		internal Point3D[] tempDropLoopsVertices;

		internal Point3D _boxMin;
		internal Point3D _boxMax;
		internal Size3D _boxSize;

		/// <summary>
		/// Get points determining the approximate shape of this <see cref="GEntity">geometric entity</see>.
		/// </summary>
		/// <returns>A list of <see cref="Point3D">points</see> determining the approximate shape of this <see cref="GEntity">geometric entity</see>.</returns>
		/// <remarks>
		/// <para>
		/// The list it returns is calculated in some quick way,
		/// never using any tolerance checks that could lead in performance issues, even if those checks
		/// determine a bit better shape. This list of <see cref="Point3D">points</see> is used to compute the
		/// approximate bounding box of a <see cref="GEntity">geometric entity</see>.
		/// </para>
		/// <para>
		/// Since vertices are computed in some approximate way, no other checks are performed on the curve
		/// (t. ex. based on linetype).
		/// </para>
		/// </remarks>
		public abstract Point3D[] GetCoarseSampling();

		/// <summary>
		/// Converts a <see cref="GEntity"/> to a <see cref="GEntitySurrogate">surrogate</see> in order to provide serialization.
		/// </summary>
		/// <returns>The serializable surrogate.</returns>
		public abstract GEntitySurrogate ConvertToSurrogate();

		/// <summary>
		/// Creates a new object that is a copy of the current <see cref="GEntity">instance.</see>
		/// </summary>
		/// <returns>A copy of this <see cref="GEntity">instance.</see></returns>
		public abstract object Clone();

		/// <summary>
		/// Returns an <see cref="XElement">XML element</see> that represents the <see cref="GEntity"/>.
		/// </summary>
		/// <returns>An <see cref="XElement">XML element</see> that represents the <see cref="GEntity"/>.</returns>
		public abstract XElement GetXElement();

		/// <summary>
		/// Initializes a new instance of the <see cref="GEntity"/> class.
		/// </summary>
		protected GEntity()
		{
			this.EntityData = null;
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="GEntity"/> class as a copy of an existing <see cref="GEntity"/>.
		/// </summary>
		/// <param name="another">The <see cref="GEntity"/> to use as the source of the copy.</param>
		protected GEntity(GEntity another) : this()
		{
			// Both this and another are expected to implement IGCurve here. If another is a curve
			// but this is not, the cast throws InvalidCastException.
			if (another is IGCurve iGEntityAsIGCurve)
			{
				((IGCurve)this).EdgeIndex = iGEntityAsIGCurve.EdgeIndex;
				((IGCurve)this).FromBooleanIntersection = iGEntityAsIGCurve.FromBooleanIntersection;
			}

			// Cloneable data is deep-copied through Clone, and value types are copied by
			// assignment. Any other reference type is not carried over, so the copy's EntityData
			// stays null.
			if (another.EntityData is ICloneable)
			{
				this.EntityData = ((ICloneable)another.EntityData).Clone();
			}
			else
			{
				if (another.EntityData is ValueType)
				{
					this.EntityData = another.EntityData;
				}
			}
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="GEntity"/> class based on existing <see cref="SerializationInfo"/>.
		/// </summary>
		/// <param name="info">The <see cref="SerializationInfo">serialization information</see>.</param>
		/// <param name="context">The <see cref="StreamingContext">streaming context</see>.</param>
		public GEntity(SerializationInfo info, StreamingContext context) : this()
		{
			// EntityData is read back under the same key that GetObjectData writes. Both keys must
			// change together.
			this.EntityData = info.GetValue("EntityData", typeof(object));
		}

		#region Entity attributes

		/// <summary>
		/// Gets or sets a <see cref="GEntity"/> data attribute.
		/// </summary>
		public virtual object EntityData { get; set; }

		#endregion

		/// <summary>
		/// Checks if the current entity is valid.
		/// </summary>
		/// <returns><strong>true</strong> if the current entity is valid; otherwise, false.</returns>
		public virtual bool IsValid()
		{
			return true;
		}

		internal Tuple<IGCurve, bool> GetCurveFlag()
		{
			return curveFlag;
		}

		internal void SetCurveFlag(Tuple<IGCurve, bool> item)
		{
			curveFlag = item;
		}

		/// <summary>
		/// Get the minimum vertex (lower-left) and the maximum vertex (upper-right) of the bounding box that encloses the current <see cref="GEntity">geometric entity</see>.
		/// </summary>
		/// <param name="min">Lower-left corner of the bounding box.</param>
		/// <param name="max">Upper-right corner of the bounding box.</param>
		/// <param name="size">Size of the bounding box.</param>
		/// <remarks>
		/// <b>POSSIBLE TIMING CONSUMING PROCESSES</b>
		/// <para>
		/// This value is an approximated bounded box using mainly the points that 'sample' the shape of the geometric entity.
		/// The algorithm determines the bounding box based on the result of <see cref="GEntity.GetCoarseSampling()"/>
		/// and as such never performs extra tolerance checks that may lead to longer computing time.
		/// In order to determine the vertices of the bounding box, the first time this method is called will trigger a computation that
		/// may delay the application based on the complexity of the <see cref="GEntity">geometric entity</see>. After this computation,
		/// the results are internally cached and as such the subsequent calls return immediately with the cached values.
		/// </para>
		/// </remarks>
		internal void GetBoundingBox(out Point3D min, out Point3D max, out Size3D size)
		{
			// _boxSize serves as the sign that the cache is filled, because ClearBoundingBox nulls
			// all three fields together and both setters fill all three together.
			if (this._boxSize is null)
			{
				EnsureBoundingBox();
			}
			min = this._boxMin;
			max = this._boxMax;
			size = this._boxSize;
		}

		internal void EnsureBoundingBox()
		{
			ComputeApproximatedBoundingBox(out var bMin, out var bMax);
			_boxMin = bMin;
			_boxMax = bMax;
			// The size is derived from the corners just stored, so the three cached fields stay
			// consistent with each other.
			_boxSize = new Size3D(_boxMin, _boxMax);
		}

		/// <summary>
		/// Indicates whether the bounding box has invalid value.
		/// </summary>
		/// <returns><strong>true</strong> if the bounding box has invalid value; otherwise, false.</returns>
		private protected bool IsBoundingBoxEmpty()
		{
			// This checks only _boxMin. That agrees with _boxSize because the fields are always
			// set or cleared together.
			return this._boxMin is null;
		}

		/// <summary>
		/// Reset the internal computation cache.
		/// </summary>
		/// <remarks>
		/// Internally the geometrical entity caches the vertices of the bounding box of the entity (in <see cref="GetBoundingBox">getter</see> and <see cref="SetBoundingBox">setter</see>).
		/// <para>
		/// Call this method when you know that the really entity has changed and want to trigger a reevaluation of the cached values.
		/// </para>
		/// </remarks>
		public virtual void ResetComputedData()
		{
			this.ClearBoundingBox();
		}

		internal void ClearBoundingBox()
		{
			this._boxMin = this._boxMax = null;
			this._boxSize = null;
		}

		internal void SetBoundingBox(Point3D min, Point3D max)
		{
			this._boxMin = min;
			this._boxMax = max;
			this._boxSize = new Size3D(_boxMin,_boxMax);
		}

		#region ISerializable Members

		/// <summary>
		/// Computes the approximated bounding box of the entity from the result of <see cref="GetCoarseSampling()"/>.
		/// </summary>
		/// <param name="boxMin">Lower-left corner of the bounding box.</param>
		/// <param name="boxMax">Upper-right corner of the bounding box.</param>
		protected virtual void ComputeApproximatedBoundingBox(out Point3D boxMin, out Point3D boxMax)
		{
			Utility.ComputeBoundingBox(GetCoarseSampling(), out boxMin, out boxMax);
		}
		/// <summary>
		/// Populates a <see cref="SerializationInfo"/> object with the data needed to serialize the <see cref="GEntity">entity</see>.
		/// </summary>
		/// <param name="info">The <see cref="SerializationInfo">serialization information</see>.</param>
		/// <param name="context">The <see cref="StreamingContext">streaming context</see>.</param>
		public virtual void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("EntityData", this.EntityData);
		}

		#endregion

		#region Transform methods

		/// <summary>
		/// Transform this <see cref="GEntity"/> using the given <see cref="Transformation">matrix</see>.
		/// </summary>
		/// <param name="transform">The <see cref="Transformation">transformation</see> to apply.</param>
		/// <remarks>This method implies the following transformation to the current <see cref="GEntity"/>.
		/// <para>
		/// <c>GEntity = transform * GEntity</c>
		/// </para>
		/// </remarks>
		public virtual void TransformBy(Transformation transform)
		{
			// Subclasses change their geometry and must also call this base method, or
			// GetBoundingBox goes on returning the box from before the transformation.
			this.ClearBoundingBox();
		}

		/// <summary>
		/// Transform a vertex array using the given <see cref="Transformation">matrix</see>.
		/// </summary>
		/// <param name="vertices">The vertex array to transform.</param>
		/// <param name="t">The <see cref="Transformation">transformation</see> to apply.</param>
		/// <param name="translationOnly">
		/// Flag that determines if <paramref name="t"/> can be treated as a pure translation.
		/// <para>
		/// If translation is false, the entire transformation is performed on each vertex
		/// of <paramref name="vertices"/>.
		/// </para>
		/// </param>
		/// <param name="containsScaling">Flag that determines if the transformed normals must be normalized again.</param>
		protected internal void TransformAllVertices(Point3D[] vertices, Transformation t, bool translationOnly = false, bool containsScaling = true)
		{
			TransformVertices(vertices, t, translationOnly, containsScaling);
		}

		internal static void TransformVertices(Point3D[] vertices, Transformation t, bool translationOnly, bool containsScaling)
		{
			int n = vertices.Length;

			// An empty array is left untouched.
			if (n > 0)
			{
				// Only the first vertex is checked, and the whole array is then treated as
				// PointNormalUv. The cast on each element throws if the array mixes point types.
				if (vertices[0] is PointNormalUv)
				{
					PointNormalUv p;
					Transformation tNors = null;

					if (!translationOnly)
					{
						// Normals are transformed by a separate matrix from
						// Utility.GetMatrixForNormals rather than by t itself. It is skipped for
						// pure translations, which leave normals unchanged.
						tNors = Utility.GetMatrixForNormals(t);
					}

					for (int i = 0; i < n; i++)
					{
						p = (PointNormalUv)vertices[i];

						// perform the transformation of the point
						if (translationOnly)
						{
							// Only the translation column of the matrix is read, so any rotation
							// or scale in t is silently dropped when the caller passes
							// translationOnly as true.
							p.X += t.Matrix[0, 3];
							p.Y += t.Matrix[1, 3];
							p.Z += t.Matrix[2, 3];
						}
						else
						{
							var xyz = t.ActOnLeftOne(p.X, p.Y, p.Z);
							p.X = xyz[0];
							p.Y = xyz[1];
							p.Z = xyz[2];

							// perform the transformation of the normal
							var nxyz = tNors.ActOnLeftZero(p.Nx, p.Ny, p.Nz);
							// A scaling transformation changes the normal's length, so it is
							// normalized again here. A zero-length result would divide by zero and
							// produce NaN components.
							if (containsScaling)
							{
								var module = Math.Sqrt(nxyz[0] * nxyz[0] + nxyz[1] * nxyz[1] + nxyz[2] * nxyz[2]);
								nxyz[0] /= module;
								nxyz[1] /= module;
								nxyz[2] /= module;
							}
							p.Nx = nxyz[0];
							p.Ny = nxyz[1];
							p.Nz = nxyz[2];
						}
					}
				}
				else
				{
					if (translationOnly)
					{
						for (int i = 0; i < n; i++)
						{
							// Point3D is modified through the reference taken from the array, so
							// the transformation happens in place. The same holds for
							// PointNormalUv above.
							Point3D p = vertices[i];
							p.X = p.X + t.Matrix[0, 3];
							p.Y = p.Y + t.Matrix[1, 3];
							p.Z = p.Z + t.Matrix[2, 3];
						}
					}
					else
					{
						for (int i = 0; i < n; i++)
						{
							Point3D p = vertices[i];
							var xyz = t.ActOnLeftOne(p.X, p.Y, p.Z);
							p.X = xyz[0];
							p.Y = xyz[1];
							p.Z = xyz[2];
						}
					}
				}
			}
		}

		/// <summary>
		/// Translate the <see cref="GEntity">geometric entity</see>.
		/// </summary>
		/// <param name="dx">Displacement in x coordinate.</param>
		/// <param name="dy">Displacement in y coordinate.</param>
		/// <param name="dz">(Optional) Displacement in z coordinate.</param>
		/// <remarks>
		/// Using this method is equivalent to using <c>TransformBy(Transformation.Translation)</c>.
		/// <seealso cref="TransformBy(Transformation)"/>.
		/// </remarks>
		public virtual void Translate(double dx, double dy, double dz = 0)
		{
			Transformation t = new Transformation();
			t.Translation(dx, dy, dz);
			this.TransformBy(t);
		}

		/// <summary>
		/// Translate the <see cref="GEntity">geometric entity</see>.
		/// </summary>
		/// <param name="v">Translation vector.</param>
		/// <remarks>
		/// Using this method is equivalent to using <c>TransformBy(Transformation.Translation)</c>.
		/// <seealso cref="TransformBy(Transformation)"/>.
		/// </remarks>
		public void Translate(Vector3D v)
		{
			this.Translate(v.X, v.Y, v.Z);
		}

		/// <summary>
		/// Perform a rotation over the <see cref="GEntity">geometric entity</see> using the global origin as center.
		/// </summary>
		/// <param name="angleInRadians">Angle of rotation in radians.</param>
		/// <param name="axis">Vector of rotation axis.</param>
		/// <remarks>
		/// Using this method is equivalent to using <c>TransformBy(Transformation.Rotation)</c>.
		/// <seealso cref="TransformBy(Transformation)"/>.
		/// </remarks>
		public void Rotate(double angleInRadians, Vector3D axis)
		{
			this.Rotate(angleInRadians, axis, Point3D.Origin);
		}

		/// <summary>
		/// Perform a rotation over the <see cref="GEntity">geometric entity</see> using a specified rotation center.
		/// </summary>
		/// <param name="angleInRadians">Angle of rotation in radians.</param>
		/// <param name="axis">Vector of rotation axis.</param>
		/// <param name="center">Rotation center.</param>
		/// <remarks>
		/// Using this method is equivalent to using <c>TransformBy(Transformation.Rotation)</c>.
		/// <seealso cref="TransformBy(Transformation)"/>.
		/// </remarks>
		public virtual void Rotate(double angleInRadians, Vector3D axis, Point3D center)
		{
			Transformation t = new Transformation();
			t.Rotation(angleInRadians, axis, center);
			this.TransformBy(t);
		}

		/// <summary>
		/// Perform a rotation over the <see cref="GEntity">geometric entity</see> using a specified rotation center.
		/// </summary>
		/// <param name="angleInRadians">Angle of rotation in radians.</param>
		/// <param name="axisStart">Start of the rotation axis.</param>
		/// <param name="axisEnd">End of the rotation axis.</param>
		/// <remarks>
		/// Using this method is equivalent to using <c>TransformBy(Transformation.Rotation)</c>.
		/// <seealso cref="TransformBy(Transformation)"/>.
		/// </remarks>
		public void Rotate(double angleInRadians, Point3D axisStart, Point3D axisEnd)
		{
			// The axis runs from axisStart to axisEnd, and axisStart is taken as the rotation
			// center. Swapping the two points reverses the direction of rotation.
			this.Rotate(angleInRadians, Vector3D.Subtract(axisEnd, axisStart), axisStart);
		}

		/// <summary>
		/// Scale the <see cref="GEntity">geometric entity</see> using the <see cref="Point3D.Origin" /> as fixed point.
		/// </summary>
		/// <param name="factor">Scale factor.</param>
		/// <remarks>
		/// Using this method is equivalent to using <c>TransformBy(Transformation.Scaling)</c>.
		/// <seealso cref="TransformBy(Transformation)"/>.
		/// </remarks>
		public void Scale(double factor)
		{
			this.Scale(Point3D.Origin, factor, factor, factor);
		}

		/// <summary>
		/// Scale the <see cref="GEntity">geometric entity</see> using a specific fixed scaling point used to perform the scaling.
		/// </summary>
		/// <param name="fixedPoint">Scaling fixed point.</param>
		/// <param name="factor">Scale factor.</param>
		/// <remarks>
		/// Using this method is equivalent to using <c>TransformBy(Transformation.Scaling)</c>.
		/// <seealso cref="TransformBy(Transformation)"/>.
		/// </remarks>
		public void Scale(Point3D fixedPoint, double factor)
		{
			this.Scale(fixedPoint, factor, factor, factor);
		}

		/// <summary>
		/// Scale the <see cref="GEntity">geometric entity</see> using a specific fixed scaling point used to perform the scaling.
		/// </summary>
		/// <param name="fixedPoint">Scaling fixed point.</param>
		/// <param name="sx">Scale factor on X axis.</param>
		/// <param name="sy">Scale factor on Y axis.</param>
		/// <param name="sz">Scale factor on Z axis. Default value is 1.</param>
		/// <remarks>
		/// Using this method is equivalent to using <c>TransformBy(Transformation.Scaling)</c>.
		/// <seealso cref="TransformBy(Transformation)"/>.
		/// </remarks>
		public virtual void Scale(Point3D fixedPoint, double sx, double sy, double sz = 1)
		{
			Transformation t = new Transformation();
			t.Scaling(fixedPoint, sx, sy, sz);
			this.TransformBy(t);
		}

		/// <summary>
		/// Scale the <see cref="GEntity">geometric entity</see> using the <see cref="Point3D.Origin" /> as fixed point.
		/// </summary>
		/// <param name="sx">Scale factor on X axis.</param>
		/// <param name="sy">Scale factor on Y axis.</param>
		/// <param name="sz">Scale factor on Z axis. Default value is 1.</param>
		/// <remarks>
		/// Using this method is equivalent to using <c>TransformBy(Transformation.Scaling)</c>.
		/// <seealso cref="TransformBy(Transformation)"/>.
		/// </remarks>
		public void Scale(double sx, double sy, double sz = 1)
		{
			this.Scale(Point3D.Origin, sx, sy, sz);
		}

		/// <summary>
		/// Scale the <see cref="GEntity">geometric entity</see> using the <see cref="Point3D.Origin" /> as fixed point.
		/// </summary>
		/// <param name="sv">Scale vector for X, Y and Z axis.</param>
		/// <remarks>
		/// Using this method is equivalent to using <c>TransformBy(Transformation.Scaling)</c>.
		/// <seealso cref="TransformBy(Transformation)"/>.
		/// </remarks>
		public void Scale(Vector3D sv)
		{
			this.Scale(Point3D.Origin, sv.X, sv.Y, sv.Z);
		}

		#endregion

		/// <summary>
		/// Dumps the properties of the current <see cref="GEntity" /> instance.
		/// </summary>
		/// <returns>Properties description in a string.</returns>
		public virtual string Dump()
		{
			StringBuilder sb = new StringBuilder();
			sb.AppendLine(this.GetType().ToString());
			// A null EntityData prints as an empty value after the label.
			sb.AppendLine("EntityData: " + this.EntityData?.ToString());
			return (sb.ToString());
		}

		/// <summary>
		/// Calculate the offset distance for a draft angle of a <see cref="GExtrudedSurface"/>.
		/// </summary>
		/// <param name="extDir">Extrude direction of the <see cref="GExtrudedSurface"/></param>
		/// <param name="amount">Vector Amount.</param>
		/// <param name="draftAngleInRadians">Draft angle in radians.</param>
		/// <returns>Offset distance.</returns>
		protected static double GetOffsetDistance(Vector3D extDir, Vector3D amount, double draftAngleInRadians)
		{
			// The offset grows with both the extrusion length and the tangent of the draft angle.
			// Angles near pi/2 make it very large.
			double ntan = amount.Length * Math.Tan(draftAngleInRadians);
			var mainAxis = GetClosestMainAxis(extDir);
			var plane = new Plane(Point3D.Origin, mainAxis);

			// The sign comes from the side of the plane through the origin, normal to the closest
			// main axis, on which amount lies. Since that axis has non-negative components, an
			// amount pointing along the positive main axis gives a negative offset. Example:
			// amount length 10 at about 0.1 rad gives ntan of about 1.003; an amount on the
			// positive side gives about -1.003. If amount lies in the plane, Math.Sign returns 0
			// and the offset is 0.
			return -Math.Sign(plane.DistanceTo(amount.AsPoint)) * ntan;
		}

		/// <summary>
		/// Gets the closest main axix to the given vector.
		/// </summary>
		/// <param name="normDir">The reference vector.</param>
		/// <returns>The main axis closest to the given vector, with non-negative components.</returns>
		protected static Vector3D GetClosestMainAxis(Vector3D normDir)
		{
			// Keyed by the dot product with each of the six signed unit axes, so the last entry of
			// the ascending SortedList is the axis most aligned with normDir. For normDir (0.2,
			// -0.9, 0.1) the keys are 0.2, -0.9, 0.1, -0.2, 0.9, -0.1, and (0, -1, 0) wins. The
			// result is returned with absolute components, giving (0, 1, 0).
			SortedList<double, Vector3D> values = new SortedList<double, Vector3D>();

			values.Add(normDir * Vector3D.AxisX, Vector3D.AxisX);

			double key = normDir * Vector3D.AxisY;
			// SortedList throws on a duplicate key, so a tie keeps the axis added first. For
			// normDir (1, 1, 0) both X and Y give 1, and X is kept. A zero component makes both of
			// its signed axes give 0, so only the positive one is stored.
			if (!values.ContainsKey(key))
			{
				values.Add(key, Vector3D.AxisY);
			}
			key = normDir * Vector3D.AxisZ;
			if (!values.ContainsKey(key))
			{
				values.Add(key, Vector3D.AxisZ);
			}

			Vector3D v1 = new Vector3D(-1, 0, 0);
			key = normDir * v1;
			if (!values.ContainsKey(key))
			{
				values.Add(key, v1);
			}
			Vector3D v2 = new Vector3D(0, -1, 0);
			key = normDir * v2;
			if (!values.ContainsKey(key))
			{
				values.Add(key, v2);
			}
			Vector3D v3 = new Vector3D(0, 0, -1);
			key = normDir * v3;
			if (!values.ContainsKey(key))
			{
				values.Add(key, v3);
			}

			var closestMainAxis = values.Values[values.Count - 1];

			return new Vector3D(Math.Abs(closestMainAxis.X), Math.Abs(closestMainAxis.Y), Math.Abs(closestMainAxis.Z));
		}



		/// <summary>
		/// Add elements of <see cref="Point3D"/> array to <see cref="XElement"/>.
		/// </summary>
		/// <param name="parent">The <see cref="XElement"/> that will contain the element.</param>
		/// <param name="vertices">The array of <see cref="Point3D"/> to add to the element.</param>
		protected void AddVerticesToXElement(XElement parent, Point3D[] vertices)
		{
			foreach (Point3D p in vertices)
			{
				// if vertex is a descendat type of Point3D convert it to Point3D to obtain the correct namage and XmlNs
				if (p.GetType() != typeof(Point3D))
				{
					parent.Add(new Point3D(p.X, p.Y, p.Z).GetXElement());
				}
				else
				{
					parent.Add(p.GetXElement());
				}
			}
		}

		#region GTessellation

		/// <summary>
		/// Computes the tessellation of the current <see cref="GEntity"/>.
		/// </summary>
		/// <param name="deviation">The maximum deviation from the tessellation to the entity.
		/// <para>High value of this argument increases the performance and loses accuracy at the same time.</para></param>
		/// <returns>An array of <see cref="Point3D"/> with the tessellation of this entity.</returns>
		internal Point3D[] Tessellate(double deviation)
		{
			// Default tessellation: the angle limit is pi/6 (30 degrees) and the maximum length is
			// 0.
			return Tessellate(new ComputeTessellationParams(deviation, Math.PI / 6, 0, false));
		}

		/// <summary>
		/// Computes the tessellation of the current <see cref="GEntity"/>.
		/// </summary>
		/// <param name="p">The <see cref="ComputeTessellationParams">parameters</see> for tessellation.</param>
		/// <returns>An array of <see cref="Point3D"/> with the tessellation of this entity, or null if it is not a curve.</returns>
		internal Point3D[] Tessellate(ComputeTessellationParams p)
		{
			Point3D[] result = null;

			// The caller's deviation, angle and maximum length are reused, but the final flag is
			// always forced to true, whatever p carries.
			ComputeTessellationParams tessParams = new ComputeTessellationParams(p.Deviation, p.Angle, p.MaxLength, true);

			// Entities that are not curves return null. ExtrudeToSolid and RevolveToSolid pass
			// that result on without checking it.
			var curve = this as IGCurve;
			if (curve != null)
			{
				curve.ComputeTessellation(tessParams, out result);
			}

			return result;
		}

		/// <summary>
		/// Sweeps a curve over a direction.
		/// </summary>
		/// <param name="extrusionDirection">The direction of the sweeping.</param>
		/// <returns>A list of new <see cref="GSurface"/> created by the sweeping.</returns>
		/// <remarks>
		/// TABULATED SURFACE
		/// This function sweeps a curve C over a direction given by another vector v, using the formula S(u,v) = C(u) + v.
		/// It can be used only with general curves and returns a general NURBS surface. It also
		/// works with rational curves.
		/// </remarks>
		internal GTabulatedSurface[] ToTabulatedSurfaces(Vector3D extrusionDirection)
		{
			// The cast throws InvalidCastException when this entity is not an IGCurve. The same
			// holds for the other sweep and surface conversions below.
			IGCurve curve = (IGCurve)this;
			var list = new List<GTabulatedSurface>();

			if (curve is GCompositeCurve compositeCurve)
			{
				// Composite curves and linear paths are split at discontinuities first, so each
				// smooth piece gets its own NURBS surface. The result therefore holds one surface
				// per piece rather than one per entity.
				var cs = compositeCurve.SplitAtDiscontinuities(false);

				foreach (var crv in cs)
				{
					var s = crv.GetNurbsForm().CreateTabulatedSurface(extrusionDirection, crv);
					list.Add(s);
				}
			}
			else
			{
				if (curve is GLinearPath linearPath)
				{
					var cs = linearPath.SplitAtDiscontinuities();

					foreach (var crv in cs)
					{
						var s = crv.GetNurbsForm().CreateTabulatedSurface(extrusionDirection, crv);
						list.Add(s);
					}
				}
				else
				{
					var s = curve.GetNurbsForm().CreateTabulatedSurface(extrusionDirection, curve);
					list.Add(s);
				}
			}

			return list.ToArray();
		}

		/// <summary>
		/// Sweeps a curve to form a new surface.
		/// </summary>
		/// <param name="angle">The angle of the sweeping.</param>
		/// <param name="height">The height of the sweeping.</param>
		/// <param name="axisDirection">The axis of the sweeping.</param>
		/// <param name="axisLocation">A point over the axis to place the sweeping.</param>
		/// <returns>A list of new <see cref="GSurface"/> created by the sweeping.</returns>
		/// <remarks>
		/// SWEEPING SURFACE
		/// This function returns a NURBS surface of revolution which is swept by a general curve.
		/// NOTE: this function is valid with rational or non-rational curves.
		/// </remarks>
		internal GSurface[] ToSurfaces(double angle, double height, Vector3D axisDirection, Point3D axisLocation)
		{
			IGCurve curve = (IGCurve)this;
			var list = new List<GSurface>();

			if (curve is GCompositeCurve compositeCurve)
			{
				var cs = compositeCurve.SplitAtDiscontinuities(false);

				foreach (var crv in cs)
				{
					var s = crv.GetNurbsForm().CreateSweepingSurface(angle, height, axisDirection, axisLocation, crv);
					// Pieces for which CreateSweepingSurface returns null are dropped, so the
					// array can be shorter than the number of pieces, or empty.
					if (s != null)
					{
						list.Add(s);
					}
				}
			}
			else
			{
				if (curve is GLinearPath linearPath)
				{
					var cs = linearPath.SplitAtDiscontinuities();

					foreach (var crv in cs)
					{
						var s = crv.GetNurbsForm().CreateSweepingSurface(angle, height, axisDirection, axisLocation, crv);
						if (s != null)
						{
							list.Add(s);
						}
					}
				}
				else
				{
					var s = curve.GetNurbsForm().CreateSweepingSurface(angle, height, axisDirection, axisLocation, curve);
					if (s != null)
					{
						list.Add(s);
					}
				}
			}

			return list.ToArray();
		}

		/// <summary>
		/// Sweeps this curve along another curve to form new surfaces.
		/// </summary>
		/// <param name="curve">The sweep curve.</param>
		/// <param name="helix">Helixes transversal sweeping method.</param>
		/// <param name="sweepMethod">The sweep method.</param>
		/// <returns>A list of new <see cref="GSurface"/> created by the sweeping.</returns>
		internal GSurface[] SweepToSurfaces(IGCurve curve, double helix, sweepMethodType sweepMethod)
		{
			// The argument order puts the rail curve first and this entity, as the profile,
			// second.
			return GSurface.CreateSweepsSurface(curve, (IGCurve)this, null, helix, false, sweepMethod);
		}

		/// <summary>
		/// Extrudes the tessellation of this curve along a direction to form a <see cref="GSolid" />.
		/// </summary>
		/// <param name="dir">The extrusion direction.</param>
		/// <param name="deviation">The maximum deviation used to tessellate this entity.</param>
		/// <returns>The new <see cref="GSolid" />.</returns>
		internal GSolid ExtrudeToSolid(Vector3D dir, double deviation)
		{
			return GSolid.CreatePrism(Tessellate(deviation), dir, false);
		}

		/// <summary>
		/// Revolves the tessellation of this curve around an axis to form a <see cref="GSolid" />.
		/// </summary>
		/// <param name="angleInRadians">The revolution angle in radians.</param>
		/// <param name="height">The height of the revolution.</param>
		/// <param name="axisDirection">The direction of the revolution axis.</param>
		/// <param name="axisLocation">A point over the revolution axis.</param>
		/// <param name="numSides">The number of sides of the revolution.</param>
		/// <param name="deviation">The maximum deviation used to tessellate this entity.</param>
		/// <returns>The new <see cref="GSolid" />.</returns>
		internal GSolid RevolveToSolid(double angleInRadians, double height, Vector3D axisDirection, Point3D axisLocation, int numSides, double deviation)
		{
			var tessellationVertices = Tessellate(deviation);

			// If any tessellation segment lies on the revolution axis, the revolution is built
			// through a mesh and then converted to a solid, instead of through CreateRevolution.
			for (int i = 0; i < tessellationVertices.Length - 1; i++)
			{
				Segment3D seg = new Segment3D(tessellationVertices[i], tessellationVertices[i + 1]);

				if (seg.IsOnAxis(axisDirection, axisLocation))
				{
					return GMesh.FromVertices(tessellationVertices, angleInRadians, height, axisDirection, axisLocation, numSides, false, GMesh.natureType.NormalsAndTexture).ConvertToSolid();
				}
			}

			return GSolid.CreateRevolution(tessellationVertices, angleInRadians, height, axisDirection, axisLocation, numSides, false);
		}

		/// <summary>
		/// Sweeps this <see cref="GEntity" /> along a curve to form solids.
		/// </summary>
		/// <param name="curve">The sweep curve.</param>
		/// <param name="draftAngleInRadians">The draft angle in radians.</param>
		/// <param name="morphing">Morphing flag.</param>
		/// <param name="sweepMethod">The sweep method.</param>
		/// <returns>The new <see cref="GSolid" /> array.</returns>
		internal GSolid[] SweepToSolids(IGCurve curve, double draftAngleInRadians, bool morphing, sweepMethodType sweepMethod)
		{
			// The morphing argument is passed on as the last argument.
			return GSolid.CreateSweeps(curve, (IGCurve)this, draftAngleInRadians, sweepMethod, morphing);
		}

		#endregion
	}
}
