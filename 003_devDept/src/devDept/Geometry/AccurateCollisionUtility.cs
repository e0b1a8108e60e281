/*
 * Decides whether two geometry entities intersect and returns the intersecting geometry as a list
 * of entities, along with a log string. Intersect and Intersect2D dispatch on the entity types to
 * private helpers. Each helper turns library results (points, segments, curves, solids, breps)
 * into GEntity lists, wrapping raw points as GPoint and segments as GLine. ComputeAccurateVolume
 * and ComputeAccurateVolume2D take the list by ref, so a caller can pass in an earlier result.
 * ComputeAccurateVolume keeps that list when it already starts with a brep or solid. Calls share
 * no state.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using devDept.Geometry;
using devDept.Geometry.Entities;

namespace devDept.Geometry
{
    public class AccurateCollisionUtility
    {
        #region Intersect

        /// <summary>
        /// With touch, the contact loops between the solids become GLine entities; otherwise the
        /// overlapping solids themselves are returned. In both modes a null array from the library
        /// leaves intersectionData null and returns false.
        /// </summary>
        private static bool SolidIntersect(GSolid solid1, GSolid solid2, bool touch, out List<GEntity> intersectionData, out string log)
        {
            log = string.Empty;

            if (touch)
            {
                Segment3D[] intersectionSegments = GSolid.IntersectionLoops(solid1, solid2);
                intersectionData = intersectionSegments?.Select(a => new GLine(a.P0, a.P1)).ToList<GEntity>();
                return intersectionSegments != null && intersectionSegments.Length > 0;
            }

            GSolid[] intersectionSolids = GSolid.Intersection(solid1, solid2);
            intersectionData = intersectionSolids?.Select(a => a as GEntity).ToList();
            return intersectionSolids != null && intersectionSolids.Length > 0;
        }

        /// <summary>
        /// GBrep.Intersect always runs first. In touch mode its result is returned directly, and
        /// the contact points are wrapped as GPoint only when it succeeded and produced points.
        /// </summary>
        private static bool BrepIntersect(GBrep brep1, GBrep brep2, bool touch, out List<GEntity> intersectionData, out string log)
        {
            log = string.Empty;
            intersectionData = null;

            Point3D[] intersectionPoints = null;
            var res = GBrep.Intersect(brep1, brep2, out intersectionPoints);
            if (touch)
            {
                if (res && intersectionPoints != null && intersectionPoints.Length > 0)
                {
                    intersectionData = new List<GEntity>(intersectionPoints.Length);
                    for (int i = 0; i < intersectionPoints.Length; i++)
                        intersectionData.Add(new GPoint(intersectionPoints[i]));
                }

                return res;
            }

            IGCurve[] intersectingIGCurve = null;
            // Any exception from GBrep.Knl is swallowed, so control reaches the curve and point
            // fallback below.
            try
            {
                var intersectionBreps = GBrep.Knl(brep1, brep2, GBrep.BrepInsideIntersectionReturnMode.IgCurve, out intersectionPoints, out intersectingIGCurve);
                // A non-null array returns at once, so an empty one yields false without trying
                // the fallback.
                if (intersectionBreps != null)
                {
                    intersectionData = new List<GEntity>(intersectionBreps);
                    return intersectionData.Count > 0;
                }
            }
            catch
            {
            }

            // The earlier GBrep.Intersect result is dropped here; success now depends only on
            // whether the fallback finds curves or points. The log starts with a newline because
            // it was empty, and the later messages are appended with no separator.
            res = false;
            log += Environment.NewLine + "Unable to calculate intersection volume via Knl. Fallback on touch curves.";
            //No Volumetric Intersection have been found use the IgCurve or the intersection points.
            if (intersectingIGCurve != null && intersectingIGCurve.Length > 0)
            {
                intersectionData = new List<GEntity>();
                foreach (var curve in intersectingIGCurve)
                {
                    // Each intersection curve is split into its individual curves, and each one is
                    // added as a separate entity.
                    var individuals = curve.GetIndividualCurves();
                    for (int i = 0; i < individuals.Length; i++)
                        intersectionData.Add((GEntity)individuals[i]);
                }
            }
            else if (intersectionPoints != null && intersectionPoints.Length > 0)
            {
                intersectionData = new List<GEntity>(intersectionPoints.Length);
                for (int i = 0; i < intersectionPoints.Length; i++)
                    intersectionData.Add(new GPoint(intersectionPoints[i]));
            }
            if (intersectionData != null && intersectionData.Count > 0)
            {
                // The label depends only on the first entry. Curves take precedence over points,
                // so a curve result gives "Found Curve(s) as intersection."
                log += $"Found {(intersectionData[0] is IGCurve ? "Curve(s)" : "Point(s)")} as intersection.";
                res = true;
            }
            else
            {
                log += "Unable to compute any kind of intersection with this Brep type.";
            }
            return res;
        }

        /// <summary>
        /// Only called when both entities are GSurface, and the cast relies on that. The tolerance
        /// is a thousandth of the smaller Mes().Diagonal: diagonals of 50 and 200 give 0.05.
        /// intersectionData is always null here, and touch only changes the log.
        /// </summary>
        private static bool SurfaceIntersect(GSurface surface1, GEntity entity2, bool touch, out List<GEntity> intersectionData, out string log)
        {
            log = string.Empty;
            intersectionData = null;
            if (!touch)
                log = "Calculating volumetric intersection for planar regions is not yet implemented. Falling back on touch detection.";

            return (GSurface.Intersect(new List<GSurface> { (GSurface)entity2 }, new List<GSurface> { surface1 }, Math.Min(surface1.Mes().Diagonal, ((GSurface)entity2).Mes().Diagonal) / 1000));
        }

        private static bool MeshIntersect(GMesh mesh1, GMesh mesh2, bool touch, out List<GEntity> intersectionData, out string log)
        {
            intersectionData = null;
            log = string.Empty;
            // A mesh with no triangles or no vertices returns false with null data before any
            // overlap test runs.
            if (mesh1.Triangles.Length == 0 || mesh1.Vertices.Length == 0 || mesh2.Triangles.Length == 0 || mesh2.Vertices.Length == 0)
                return false;

            List<Point3D> intersectionPoints = new List<Point3D>();

            bool res;
            // If either mesh is closed, the mesh-level overlap check is used. Two open meshes are
            // compared through their raw vertex and triangle arrays.
            if (mesh1.IsClosed || mesh2.IsClosed)
                res = Utility.CheckMeshOverlap(mesh1, mesh2, touch, out intersectionPoints);
            else
                res = Utility.CheckTriangleArraysOverlap(mesh1.Vertices, mesh2.Vertices, mesh1.Triangles, mesh2.Triangles, touch, ref intersectionPoints);

            if (intersectionPoints.Count > 0)
            {
                intersectionData = new List<GEntity>(intersectionPoints.Count);
                for (int i = 0; i < intersectionPoints.Count; i++)
                {
                    GEntity pnt = new GPoint(intersectionPoints[i]);
                    intersectionData.Add(pnt);
                }
            }


            // The flag comes from the overlap check itself and does not depend on how many points
            // were collected.
            return res;
        }
        private static bool CurveIntersect(IGCurve iGCurve, GEntity entity2, bool touch, out List<GEntity> intersectionData, out string log)
        {
            log = string.Empty;
            intersectionData = null;
            // For a curve against a curve, every crossing point becomes a GPoint. If there are
            // none, control falls through; since the second entity is not a region, the
            // unsupported message is logged and false is returned.
            if (entity2 is IGCurve)
            {
                var pnts = iGCurve.IntersectWith((IGCurve)entity2, true);
                if (pnts.Length > 0)
                {
                    intersectionData = new List<GEntity>(pnts.Length);
                    for (int i = 0; i < pnts.Length; i++)
                        intersectionData.Add(new GPoint(pnts[i]));

                    return true;
                }
            }

            // Against a region, the contours are checked in order, and only the points from the
            // first contour that crosses the curve are returned.
            if (entity2 is GRegion)
            {
                GRegion region = (GRegion)entity2;
                for (int i = 0; i < region.contourList.Count; i++)
                {
                    var pnts = region.contourList[i].IntersectWith(iGCurve, true);
                    if (pnts.Length > 0)
                    {
                        intersectionData = new List<GEntity>(pnts.Length);
                        for (int r = 0; r < pnts.Length; r++)
                            intersectionData.Add(new GPoint(pnts[r]));

                        return true;
                    }
                }

                // Single line (i.e. outside region), check if it is inside the region
                if (region.IsPointInside(iGCurve.StartPoint))
                {
                    // When no contour is crossed, a curve whose start point lies inside the region
                    // is treated as lying inside it, and the curve itself is returned.
                    intersectionData = new List<GEntity>() { (GEntity)iGCurve };
                    return true;
                }
            }

            // Reached for any other second-entity type and for curve cases that found nothing;
            // this method never reads touch.
            log = $"Intersection between {iGCurve.GetType()} and {entity2.GetType()} currently not supported.";
            return false;
        }

        /// <summary>
        /// A curve as the second entity is passed to CurveIntersect with the arguments swapped, so
        /// there the region is the second entity. Two regions are intersected as areas.
        /// </summary>
        private static bool RegionIntersect(GRegion region1, GEntity entity2, bool touch, out List<GEntity> intersectionData, out string log)
        {
            log = string.Empty;
            intersectionData = null;
            if (entity2 is IGCurve)
                return CurveIntersect((IGCurve)entity2, region1, touch, out intersectionData, out log);

            if (entity2 is GRegion)
            {
                GRegion region2 = (GRegion)entity2;
                var inters = GRegion.Intersection(region1, region2);
                intersectionData = inters?.Select(a => a as GEntity).ToList();
                return inters != null && inters.Length > 0;
            }

            log = $"Intersection between {region1.GetType()} and {entity2.GetType()} currently not supported.";
            return false;
        }

        /// <summary>
        ///  General intersection method that checks collision and returns the intersection.
        /// </summary>
        /// <param name="first">first element</param>
        /// <param name="second">second element</param>
        /// <param name="touch">touch the element to compute collision</param>
        /// <param name="intersectionData">intersection data if the collision has been found.</param>
        /// <param name="log">messages about the computation</param>
        /// <returns>true if the elements are intersected</returns>
        public static bool Intersect(GEntity first, GEntity second, bool touch, out List<GEntity> intersectionData, out string log)
        {
            // Starts as an empty list, but every helper reassigns it and may leave it null, so
            // callers must check for null as well as empty.
            intersectionData = new List<GEntity>();
            log = string.Empty;
            // Both entities must belong to the same family. Mixed pairs such as a mesh against a
            // solid reach the unsupported message, and the first matching check wins.
            if (first is GMesh && second is GMesh)
                return MeshIntersect((GMesh)first, (GMesh)second, touch, out intersectionData, out log);

            if (first is GSolid && second is GSolid)
                return SolidIntersect((GSolid)first, (GSolid)second, touch, out intersectionData, out log);

            if (first is GBrep && second is GBrep)
                return BrepIntersect((GBrep)first, (GBrep)second, touch, out intersectionData, out log);

            if (first is GSurface && second is GSurface)
                return SurfaceIntersect((GSurface)first, second, touch, out intersectionData, out log);

            log = "Collision Performer not present for " + first.GetType()?.ToString() + " vs " + second.GetType()?.ToString();
            return false;
        }

        /// <summary>
        /// 2D Specific intersection between curves and regions.
        /// </summary>
        public static bool Intersect2D(GEntity first, GEntity second, bool touch, out List<GEntity> intersectionData, out string log)
        {
            // Dispatch looks only at the first entity. Unlike Intersect, the unsupported path here
            // leaves intersectionData null.
            if (first is IGCurve)
                return CurveIntersect((IGCurve)first, second, touch, out intersectionData, out log);

            if (first is GRegion)
                return RegionIntersect((GRegion)first, second, touch, out intersectionData, out log);

            intersectionData = null;
            log = "Collision Performer not present for " + first.GetType()?.ToString() + " vs " + second.GetType()?.ToString();
            return false;
        }


        #endregion


        #region ComputeAccurateVolume

        /// <summary>
        /// Computes not only the collision data between the two provided parameters but also
        /// it computes the accurate volume of each element.
        /// </summary>
        public static bool ComputeAccurateVolume(GEntity entity1, GEntity entity2, ref List<GEntity> intersectionData)
        {
            // res starts true and is cleared only on failure. At the end a true result still needs
            // a non-empty list, so if entity1 matches no branch, the result is true only when the
            // list passed in was already non-empty.
            var res = true;

            if (entity1 is GBrep)
            {
                Point3D[] points = null;
                IGCurve[] curves = null;
                // This separates the brep-against-brep case from a brep against another type; for
                // the latter only the intersection loops are computed.
                if (entity1 is GBrep && entity2 is GBrep)
                {
                    // A list whose first entry is already a GBrep is taken as a finished volume
                    // result and kept as it is.
                    if (intersectionData?.Count > 0 && intersectionData[0] is GBrep)
                        return true;

                    try
                    {
                        var boolResult = GBrep.Knl((GBrep)entity1, (GBrep)entity2, GBrep.BrepInsideIntersectionReturnMode.IgCurve, out points, out curves);

                        if (boolResult != null && boolResult.Length > 0)
                        {
                            intersectionData = new List<GEntity>(boolResult.ToList());
                            return true;
                        }
                    }
                    catch
                    {
                        // A failed GBrep.Knl call sets the result to false but still runs the
                        // fallback, so the list can be filled while the method returns false.
                        res = false;
                    }
                }
                else
                    GBrep.IntersectionLoops((GBrep)entity1, (GBrep)entity2, out curves);

                // Curves take precedence over points; when neither exists, the list passed in is
                // left unchanged.
                if (curves != null && curves.Length > 0)
                {
                    intersectionData = new List<GEntity>();
                    foreach (var curve in curves)
                        intersectionData.AddRange(curve.GetIndividualCurves().Select(a => a as GEntity));
                }
                else if (points != null && points.Length > 0)
                {
                    intersectionData = new List<GEntity>(points.Select(a => new GPoint(a)));
                }
            }
            else if (entity1 is GSurface)
            {
                IGCurve[] curves;
                var surf = entity1 as GSurface;
                // The tolerance is a thousandth of the second surface's diagonal, so a diagonal of
                // 300 gives 0.3. Curves found are stored even when the status is not Success, in
                // which case the method returns false.
                var failure = surf.IntersectWith((GSurface)entity2, ((GSurface)entity2).Mes().Diagonal / 1000, out curves);
                if (curves != null)
                    intersectionData = curves.Select(a => a as GEntity).ToList();

                res = failure == ssiFailureType.Success;
            }
            else if (entity1 is GSolid)
            {
                var solid1 = entity1 as GSolid;

                // As with breps, a list that already starts with a solid is returned unchanged.
                if (intersectionData?.Count > 0 && intersectionData[0] is GSolid)
                {
                        return true;
                }

                var solInters = GSolid.Intersection(solid1, (GSolid)entity2);
                if (solInters != null && solInters.Length > 0 )
                {
                    intersectionData = new List<GEntity>(solInters.ToList());
                    return true;
                }

                res = false;
                // Contact loops are computed only when the caller passed null, and res stays false
                // even then. A non-null list without solids is left as it is.
                if (intersectionData == null)
                {
                    // Check with a tolerance of Zero, use boolean algebra
                    var inters = GSolid.IntersectionLoops(solid1, (GSolid)entity2);
                    if (inters != null && inters.Length > 0)
                    {
                        intersectionData = new List<GEntity>(inters.Length);
                        foreach (var item in inters.ToList())
                            intersectionData.Add(new GLine(item));
                    }
                }
            }
            else if (entity1 is GMesh)
            {
                var mesh1 = entity1 as GMesh;
                var mesh2 = (GMesh)entity2;
                List<Point3D> intersectionPoints = new List<Point3D>();

                bool res1;
                // Uses the same overlap choice as MeshIntersect but always with touch set to true.
                if (mesh1.IsClosed || mesh2.IsClosed)
                    res1 = Utility.CheckMeshOverlap(mesh1, mesh2, true, out intersectionPoints);
                else
                    res1 = Utility.CheckTriangleArraysOverlap(mesh1.Vertices, mesh2.Vertices, mesh1.Triangles, mesh2.Triangles, true, ref intersectionPoints);

                if (intersectionPoints.Count > 0)
                {
                    intersectionData = new List<GEntity>(intersectionPoints.Count);
                    for (int i = 0; i < intersectionPoints.Count; i++)
                    {
                        GEntity pnt = new GPoint(intersectionPoints[i]);
                        intersectionData.Add(pnt);
                    }
                }

                res = res1;
            }

            if (res)
                res = intersectionData != null && intersectionData.Count > 0;

            return res;
        }

        /// <summary>
        /// Two regions are first intersected as areas. If that yields nothing, res is cleared and
        /// the boundary check below still fills the list, but the method returns false.
        /// </summary>
        public static bool ComputeAccurateVolume2D(GEntity entity1, GEntity entity2, ref List<GEntity> intersectionData)
        {
            var res = true;

            if (entity1 is GRegion && entity2 is GRegion)
            {
                var boolResult = GRegion.Intersection((GRegion)entity1, (GRegion)entity2);
                intersectionData = boolResult != null ? boolResult.Select(a => a as GEntity).ToList() : null;
                if (boolResult != null && boolResult.Length > 0)
                    return res;

                res = false;
            }

            // General
            IGCurve[] entity1Contours;
            // Each entity must be a curve or a region, since anything else makes the cast to
            // GRegion throw. A curve is treated as a single contour.
            if (entity1 is IGCurve)
                entity1Contours = new IGCurve[] { (IGCurve)entity1 };
            else
                entity1Contours = ((GRegion)entity1).ContourList.ToArray();

            IGCurve[] entity2Contours;
            if (entity2 is IGCurve)
                entity2Contours = new IGCurve[] { (IGCurve)entity2 };
            else
                entity2Contours = ((GRegion)entity2).ContourList.ToArray();

            List<Point3D> intersectionData1 = new List<Point3D>();
            // Every contour of the first entity is crossed with every contour of the second, and
            // all the points are pooled; two contours against one gives two IntersectWith calls.
            for (int i = 0; i < entity1Contours.Length; i++)
            {
                for (int j = 0; j < entity2Contours.Length; j++)
                {
                    intersectionData1.AddRange(entity1Contours[i].IntersectWith(entity2Contours[j], true));
                }
            }

            // The list is rebuilt here, which discards any region result from above.
            intersectionData = new List<GEntity>(intersectionData1.Count);
            for (int i = 0; i < intersectionData1.Count; i++)
                intersectionData.Add(new GPoint(intersectionData1[i]));

            // Edge case, stacked or one is contained in another or is an internal void
            if (intersectionData1.Count == 0)
            {
                // With no crossings, containment is tested using the start point of the other
                // entity's first contour. If entity1 is a region that holds it, all of entity2's
                // contours are added; otherwise the reverse test is tried. Both tests need the
                // other entity to have at least one contour.
                if (entity1 is GRegion && ((GRegion)entity1).IsPointInside(entity2Contours[0].StartPoint))
                {
                    foreach (GEntity curve in entity2Contours)
                        intersectionData.Add(curve);
                }
                else if (entity2 is GRegion && ((GRegion)entity2).IsPointInside(entity1Contours[0].StartPoint))
                {
                    foreach (GEntity curve in entity1Contours)
                        intersectionData.Add(curve);
                }
            }

            // res can still be true only on the general path, so a curve paired with a curve or a
            // region succeeds when any point or contained contour was found.
            if (res)
                res = intersectionData.Count > 0;

            return res;
        }

        #endregion
    }
}
