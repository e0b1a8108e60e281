/*
 * Turns a trimmed parametric surface into a triangle mesh. TessellatePlanar triangulates the trim
 * polygons of a plane directly. TessellateSurface filters and scales the trim polygons, optionally
 * seeds the triangulator with quad edges from recursive patch subdivision (createMesh,
 * subdividePatch, ClassifyPatch, SplitAndSnap) or with a regular grid (createSphericalMesh),
 * inserts extra points along trim edges and triangulates. It then evaluates each uv vertex on the
 * surface and corrects normals. The fields vertexList, faceList and trimPolygons are set by
 * createMesh and read during its subdivision, so subdividePatch depends on that setup. Scale
 * factors multiply parameters into triangulation space, and evaluateVertex divides them back out.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using devDept.Geometry;
using devDept.Geometry.Entities;

/// <summary>
/// Holds working state for one createMesh call. createMesh replaces all three fields each time, so
/// an instance reflects only its most recent call. The static split and test helpers work on their
/// arguments alone.
/// </summary>
internal sealed class SurfaceMesher
{
    #region Nested Types

    /// <summary>
    /// Result of ClassifyPatch. In subdividePatch, Accept and Degenerate stop a branch, and
    /// Collapsed stops it only when the parent was also Collapsed. Subdivide and Twisted keep
    /// splitting while the branch has seen at most five Twisted results.
    /// </summary>
    internal enum PatchStatus
    {
        Accept,
        Subdivide,
        Degenerate,
        Twisted,
        Collapsed
    }

    #endregion

    #region Private Fields

    /// <summary>
    /// Corner vertices of every patch created during subdivision, all of them PointNormalUv. Patch
    /// corner fields hold indices into this list. Entries are only appended, so an index stays
    /// valid for the rest of the run.
    /// </summary>
    private List<Point3D> vertexList;
    /// <summary>
    /// Accepted quads as four vertexList indices in the corner order jji, jjk, jjl, jjj. createMesh
    /// sets these up as (low U, low V), (high U, low V), (high U, high V), (low U, high V).
    /// </summary>
    private List<int[]> faceList;
    /// <summary>
    /// Trim polygons in parameter space. classifyQuad uses the bounding rectangle of element 0 as a
    /// first reject, so createMesh updates that rectangle after copying.
    /// </summary>
    private Polygon2D[] trimPolygons;

    #endregion

    #region Constructors

    /// <summary>
    /// Leaves every field null; they are filled only by createMesh.
    /// </summary>
    public SurfaceMesher() { }

    #endregion

    #region Public Methods

    /// <summary>
    /// Splits rootNode, then gives the two halves fresh corner vertices on the cut, appending two
    /// entries to vertexes per call.
    /// </summary>
    internal void SplitAndSnap(SurfacePatch rootNode, out SurfacePatch leftNode, out SurfacePatch rightNode, bool splitInU, IList<Point3D> vertexes)
    {
        SplitSurface(rootNode, out leftNode, out rightNode, splitInU);
        // Runs after the split because it reads the children's control nets and domains to place
        // the new corners.
        this.quadLevelDispatcher(rootNode, leftNode, rightNode, splitInU, vertexes);
    }

    /// <summary>
    /// Splits a patch into two along U or V, at the parameter and span that
    /// KnotVectorExtender.Split picks. Both children start with the parent's corner indices and
    /// flags. A caller such as quadLevelDispatcher then replaces the corners on the cut.
    /// </summary>
    public static void SplitSurface(SurfacePatch rootNode, out SurfacePatch leftNode, out SurfacePatch rightNode, bool splitInU)
    {
        double midParameter;
        int index;

        int multiplicity;

        // The returned multiplicity is how many times rebuildSurfaceNetFromParent inserts the
        // knot; zero skips insertion.
        if (splitInU)
            multiplicity = KnotVectorExtender.Split(rootNode.lkx, rootNode.meo(), rootNode.DegreeU, out index, out midParameter);
        else
            multiplicity = KnotVectorExtender.Split(rootNode.V, rootNode.mep(), rootNode.DegreeV, out index, out midParameter);

        // Corner vertex indices are copied unchanged, so the two on the cut side still point at
        // the parent's corners until a caller overwrites them.
        leftNode = new SurfacePatch();
        leftNode.jji = rootNode.jji;
        leftNode.jjk = rootNode.jjk;
        leftNode.jjj = rootNode.jjj;
        leftNode.jjl = rootNode.jjl;

        // Boundary flags are inherited; quadLevelDispatcher clears the one on each child's cut
        // edge.
        leftNode.jjg = rootNode.jjg;
        leftNode.jjh = rootNode.jjh;
        leftNode.jje = rootNode.jje;
        leftNode.jjf = rootNode.jjf;

        // ClassifyPatch only ever sets these two flags to true, so a child whose parent had one
        // set skips that retest.
        leftNode.jjo = rootNode.jjo;
        leftNode.jjn = rootNode.jjn;

        leftNode.lld = rootNode.lld;
        leftNode.ltv = rootNode.ltv;

        // The flag for the split direction is cleared on both children, while the other one is
        // inherited. With splitInU, ltt becomes false.
        if (splitInU)
        {
            leftNode.ltt = false;
            leftNode.ltu = rootNode.ltu;
        }
        else
        {
            leftNode.ltt = rootNode.ltt;
            leftNode.ltu = false;
        }

        rightNode = new SurfacePatch();
        rightNode.jji = rootNode.jji;
        rightNode.jjk = rootNode.jjk;
        rightNode.jjj = rootNode.jjj;
        rightNode.jjl = rootNode.jjl;

        rightNode.jjg = rootNode.jjg;
        rightNode.jjh = rootNode.jjh;
        rightNode.jje = rootNode.jje;
        rightNode.jjf = rootNode.jjf;

        rightNode.jjo = rootNode.jjo;
        rightNode.jjn = rootNode.jjn;

        rightNode.lld = rootNode.lld;
        rightNode.ltv = rootNode.ltv;

        if (splitInU)
        {
            rightNode.ltt = false;
            rightNode.ltu = rootNode.ltu;
        }
        else
        {
            rightNode.ltt = rootNode.ltt;
            rightNode.ltu = false;
        }

        // midParameter and index come from the Split call above, so both nets are cut at the knot
        // it chose.
        rebuildSurfaceNetFromParent(rootNode, midParameter, leftNode, rightNode, splitInU, multiplicity, index);
    }

    /// <summary>
    /// Splits at a caller-given parameter instead of one chosen by KnotVectorExtender.Split. A
    /// parameter outside the open domain sets both outputs from rootNode.lwn() and does no split.
    /// </summary>
    public static void SplitAtParameter(SurfacePatch rootNode, double parameter, out SurfacePatch leftNode, out SurfacePatch rightNode, bool splitInU)
    {
        int index, multiplicity;

        if (splitInU)
        {
            // Values below Low, values above High, and values Utility.AreEqual judges equal to
            // either end (using the domain length) all take this early return, since a cut there
            // would leave one piece without extent.
            if (parameter < rootNode.DomainU.Low ||
                Utility.AreEqual(parameter, rootNode.DomainU.Low, rootNode.DomainU.Length) ||
                parameter > rootNode.DomainU.High ||
                Utility.AreEqual(parameter, rootNode.DomainU.High, rootNode.DomainU.Length))
            {
                leftNode = rootNode.lwn();
                rightNode = rootNode.lwn();
                return;
            }

            // The knot distance tolerance goes to FindSpanMult, which takes parameter by ref. The
            // value used by Split and by the rebuild below can therefore differ from the one
            // passed in.
            var tolerance = KnotVectorExtender.MinAcceptableKnotDistance(rootNode.lkx, rootNode.lkw);
            KnotVectorExtender.FindSpanMult(rootNode.lkx, ref parameter, rootNode.lkw, tolerance, out int uspan, out int mult);
            multiplicity = KnotVectorExtender.Split(rootNode.lkx, parameter, uspan, rootNode.meo(), rootNode.DegreeU, out index);
        }
        else
        {
            // The same test and span lookup for V, using the V knot vector and q.
            if (parameter < rootNode.DomainV.Low ||
                Utility.AreEqual(parameter, rootNode.DomainV.Low, rootNode.DomainV.Length) ||
                parameter > rootNode.DomainV.High ||
                Utility.AreEqual(parameter, rootNode.DomainV.High, rootNode.DomainV.Length))
            {
                leftNode = rootNode.lwn();
                rightNode = rootNode.lwn();
                return;
            }

            var tolerance = KnotVectorExtender.MinAcceptableKnotDistance(rootNode.V, rootNode.q);
            KnotVectorExtender.FindSpanMult(rootNode.V, ref parameter, rootNode.q, tolerance, out int vspan, out int mult);
            multiplicity = KnotVectorExtender.Split(rootNode.V, parameter, vspan, rootNode.mep(), rootNode.DegreeV, out index);
        }


        // From here on, the child setup matches SplitSurface.
        leftNode = new SurfacePatch();
        leftNode.jji = rootNode.jji;
        leftNode.jjk = rootNode.jjk;
        leftNode.jjj = rootNode.jjj;
        leftNode.jjl = rootNode.jjl;

        leftNode.jjg = rootNode.jjg;
        leftNode.jjh = rootNode.jjh;
        leftNode.jje = rootNode.jje;
        leftNode.jjf = rootNode.jjf;

        leftNode.jjo = rootNode.jjo;
        leftNode.jjn = rootNode.jjn;

        leftNode.lld = rootNode.lld;
        leftNode.ltv = rootNode.ltv;

        if (splitInU)
        {
            leftNode.ltt = false;
            leftNode.ltu = rootNode.ltu;
        }
        else
        {
            leftNode.ltt = rootNode.ltt;
            leftNode.ltu = false;
        }

        rightNode = new SurfacePatch();
        rightNode.jji = rootNode.jji;
        rightNode.jjk = rootNode.jjk;
        rightNode.jjj = rootNode.jjj;
        rightNode.jjl = rootNode.jjl;

        rightNode.jjg = rootNode.jjg;
        rightNode.jjh = rootNode.jjh;
        rightNode.jje = rootNode.jje;
        rightNode.jjf = rootNode.jjf;

        rightNode.jjo = rootNode.jjo;
        rightNode.jjn = rootNode.jjn;

        rightNode.lld = rootNode.lld;
        rightNode.ltv = rootNode.ltv;

        if (splitInU)
        {
            rightNode.ltt = false;
            rightNode.ltu = rootNode.ltu;
        }
        else
        {
            rightNode.ltt = rootNode.ltt;
            rightNode.ltu = false;
        }

        rebuildSurfaceNetFromParent(rootNode, parameter, leftNode, rightNode, splitInU, multiplicity, index);
    }

    /// <summary>
    /// Splits a GSurface at a known parameter and a span index supplied by the caller. Only lld,
    /// ltv, ltt and ltu are carried over to the children.
    /// </summary>
    public static void SplitGSurface(GSurface rootNode, double parameter, int index, out GSurface leftNode, out GSurface rightNode, bool splitInU)
    {
        int multiplicity, reducedIndex;

        // reducedIndex, not the caller's index, is what rebuildSurfaceNetFromParent uses as the
        // cut position.
        if (splitInU)
            multiplicity = KnotVectorExtender.Split(rootNode.lkx, parameter, index, rootNode.meo(), rootNode.DegreeU, out reducedIndex);
        else
            multiplicity = KnotVectorExtender.Split(rootNode.V, parameter, index, rootNode.mep(), rootNode.DegreeV, out reducedIndex);

        leftNode = new GSurface();

        leftNode.lld = rootNode.lld;
        leftNode.ltv = rootNode.ltv;

        if (splitInU)
        {
            leftNode.ltt = false;
            leftNode.ltu = rootNode.ltu;
        }
        else
        {
            leftNode.ltt = rootNode.ltt;
            leftNode.ltu = false;
        }

        rightNode = new GSurface();

        rightNode.lld = rootNode.lld;
        rightNode.ltv = rootNode.ltv;

        if (splitInU)
        {
            rightNode.ltt = false;
            rightNode.ltu = rootNode.ltu;
        }
        else
        {
            rightNode.ltt = rootNode.ltt;
            rightNode.ltu = false;
        }

        rebuildSurfaceNetFromParent(rootNode, parameter, leftNode, rightNode, splitInU, multiplicity, reducedIndex);

        // Each child gets the region returned by GetEmptyRegion with inflate type None, not the
        // parent's trimming.
        leftNode.Trimming = leftNode.GetEmptyRegion(GSurface.regionInflateType.None);
        rightNode.Trimming = rightNode.GetEmptyRegion(GSurface.regionInflateType.None);
    }

    /// <summary>
    /// Builds both children's control nets and knot vectors from a clone of the parent with the
    /// knot inserted. The first child takes control points 0 to index along the split direction and
    /// the second takes index onward, so position index is shared. Example: splitting in U with
    /// reducedNode.meq() 7 and index 3 gives the first child 4 columns (0 to 3) and the second 7 −
    /// 3 = 4 columns (3 to 6).
    /// </summary>
    private static void rebuildSurfaceNetFromParent(GSurface parent, double parameter, GSurface firstNode, GSurface secondNode, bool splitInU, int multiplicity, int index)
    {
        var reducedNode = (GSurface)parent.Clone();

        // Insertion happens only for a positive multiplicity, and the number of insertions equals
        // multiplicity.
        if (multiplicity > 0)
        {
            if (splitInU)
                reducedNode.InsertKnotU(parameter, multiplicity);
            else
                reducedNode.InsertKnotV(parameter, multiplicity);
        }
        // In the split direction the first child is index + 1 points long; in the other direction
        // it keeps the full count of the reduced net.
        firstNode.Resize(splitInU ? index + 1 : reducedNode.meq(), splitInU ? reducedNode.mer() : index + 1, reducedNode.lkw, reducedNode.q);

        for (int row = 0; row < firstNode.mer(); row++)
        {
            for (int col = 0; col < firstNode.meq(); col++)
            {
                firstNode.Pw[col, row] = (Point4D)reducedNode.Pw[col, row].Clone();
            }
        }
        // Knots are copied up to position meq() + lkw − 1, and the final entry repeats the one
        // before it, so the child's knot vector ends with a repeated value. Example: meq() 4 and
        // lkw 3 copy entries 0 to 6 and set entry 7 to entry 6.
        for (int i = 0; i < firstNode.meq() + firstNode.lkw; i++)
        {
            firstNode.lkx[i] = reducedNode.lkx[i];
        }
        firstNode.lkx[firstNode.meq() + firstNode.lkw] = reducedNode.lkx[firstNode.meq() + firstNode.lkw - 1];

        // The V knots follow the same pattern with mer() and q.
        for (int i = 0; i < firstNode.mer() + firstNode.q; i++)
        {
            firstNode.V[i] = reducedNode.V[i];
        }

        firstNode.V[firstNode.mer() + firstNode.q] = reducedNode.V[firstNode.mer() + firstNode.q - 1];

        // The second child's length in the split direction is the reduced count minus index, which
        // includes the shared position index.
        secondNode.Resize(splitInU ? reducedNode.meq() - index : reducedNode.meq(), splitInU ? reducedNode.mer() : reducedNode.mer() - index, reducedNode.lkw, reducedNode.q);
        for (var row = 0; row < secondNode.mer(); row++)
        {
            for (var col = 0; col < secondNode.meq(); col++)
            {
                // Source positions are shifted by index only along the split direction.
                secondNode.Pw[col, row] = (Point4D)reducedNode.Pw[splitInU ? col + index : col, splitInU ? row : row + index].Clone();
            }
        }
        // Entries from 1 upward are copied with the same shift; entry 0 is set just after.
        for (var col = 1; col < secondNode.meq() + secondNode.lkw + 1; col++)
        {
            secondNode.lkx[col] = reducedNode.lkx[splitInU ? col + index : col];
        }
        // In a U split, entry 0 copies the same source as entry 1, giving a repeated first knot.
        // Example: index 3 sets both entries 0 and 1 to reducedNode.lkx[4].
        secondNode.lkx[0] = reducedNode.lkx[splitInU ? index + 1 : 0];
        for (int row = 1; row < secondNode.mer() + secondNode.q + 1; row++)
        {
            secondNode.V[row] = reducedNode.V[splitInU ? row : row + index];
        }
        // Likewise for V: a V split sets entries 0 and 1 both to reducedNode.V[index + 1].
        secondNode.V[0] = reducedNode.V[splitInU ? 0 : index + 1];
    }

    /// <summary>
    /// Cuts once in U, then cuts each half once in V, giving four children. Every child's jjr is
    /// set to rootNode, and rootNode's jjs, jjt, jju and jjv receive the children. sonNode_1 and
    /// sonNode_4 come from the first U half; sonNode_2 and sonNode_3 come from the second.
    /// </summary>
    public static void SplitIntoFour(SurfacePatch rootNode, out SurfacePatch sonNode_1, out SurfacePatch sonNode_2, out SurfacePatch sonNode_3, out SurfacePatch sonNode_4)
    {
        SplitSurface(rootNode, out SurfacePatch subNode1, out SurfacePatch subNode2, true);
        SplitSurface(subNode1, out sonNode_1, out sonNode_4, false);
        sonNode_1.jjr = rootNode;
        sonNode_4.jjr = rootNode;
        rootNode.jjs = sonNode_1;
        rootNode.jjt = sonNode_4;
        SplitSurface(subNode2, out sonNode_2, out sonNode_3, false);
        sonNode_2.jjr = rootNode;
        sonNode_3.jjr = rootNode;
        rootNode.jju = sonNode_2;
        rootNode.jjv = sonNode_3;
    }

    /// <summary>
    /// Same linking as SplitIntoFour, but all three cuts use the single direction given by
    /// isMarginNode, so the result is four pieces cut along one direction.
    /// </summary>
    public static void SplitIntoFourByFlag(SurfacePatch rootNode, out SurfacePatch sonNode_1, out SurfacePatch sonNode_2, out SurfacePatch sonNode_3, out SurfacePatch sonNode_4, bool isMarginNode)
    {
        SplitSurface(rootNode, out SurfacePatch subNode1, out SurfacePatch subNode2, isMarginNode);
        SplitSurface(subNode1, out sonNode_1, out sonNode_4, isMarginNode);
        sonNode_1.jjr = rootNode;
        sonNode_4.jjr = rootNode;
        rootNode.jjs = sonNode_1;
        rootNode.jjt = sonNode_4;
        SplitSurface(subNode2, out sonNode_2, out sonNode_3, isMarginNode);
        sonNode_2.jjr = rootNode;
        sonNode_3.jjr = rootNode;
        rootNode.jju = sonNode_2;
        rootNode.jjv = sonNode_3;
    }

    /// <summary>
    /// Creates the two new corner vertices on the cut between leftNode and rightNode and shares
    /// them; isMarginNode carries splitInU from SplitAndSnap. For a U cut, leftNode's jjl and jjk
    /// become new vertices at its high-U control points, and rightNode's jji and jjj take the same
    /// indices. For a V cut, leftNode's jjl and jjj are new, and rightNode's jji and jjk take them.
    /// </summary>
    private void quadLevelDispatcher(SurfacePatch rootNode, SurfacePatch leftNode, SurfacePatch rightNode, bool isMarginNode, IList<Point3D> vertexes)
    {
        if (isMarginNode)
        {
            leftNode.jjl = this.addVertex(leftNode, leftNode.meo(), leftNode.mep(), leftNode.DomainU.High, leftNode.DomainV.High, vertexes);
            // The cut edge of each child has its flag cleared so that ClassifyPatch tests it
            // afresh.
            leftNode.jjh = false;
            leftNode.jjk = this.addVertex(leftNode, leftNode.meo(), 0, leftNode.DomainU.High, leftNode.DomainV.Low, vertexes);
            rightNode.jji = leftNode.jjk;
            rightNode.jjj = leftNode.jjl;

            // When the root's row at second index 0 (jje) was straight, the new low-V corner is
            // projected onto the line through the root's corners jji and jjk, keeping that
            // boundary straight. jjf does the same for the high-V side.
            if (rootNode.jje)
                adjustDegenerateBoundary(vertexes[rootNode.jji], vertexes[rootNode.jjk], vertexes[leftNode.jjk]);
            if (rootNode.jjf)
                adjustDegenerateBoundary(vertexes[rootNode.jjj], vertexes[rootNode.jjl], vertexes[leftNode.jjl]);

            rightNode.jjg = false;
        }
        else
        {
            leftNode.jjl = this.addVertex(leftNode, leftNode.meo(), leftNode.mep(), leftNode.DomainU.High, leftNode.DomainV.High, vertexes);
            leftNode.jjf = false;
            leftNode.jjj = this.addVertex(leftNode, 0, leftNode.mep(), leftNode.DomainU.Low, leftNode.DomainV.High, vertexes);
            rightNode.jji = leftNode.jjj;
            rightNode.jjk = leftNode.jjl;

            // For a V cut, the same projection keeps the new low-U corner on the line jji–jjj when
            // jjg is set, and the new high-U corner on the line jjk–jjl when jjh is set.
            if (rootNode.jjg)
                adjustDegenerateBoundary(vertexes[rootNode.jji], vertexes[rootNode.jjj], vertexes[leftNode.jjj]);
            if (rootNode.jjh)
                adjustDegenerateBoundary(vertexes[rootNode.jjk], vertexes[rootNode.jjl], vertexes[leftNode.jjl]);

            rightNode.jje = false;
        }
    }

    /// <summary>
    /// Moves oppositeCorner in place onto the infinite line through corner1 and corner2 by
    /// orthogonal projection. Example: corners (0,0,0) and (2,0,0) with point (1,0.1,0) give v1 =
    /// (2,0,0), v2 = (1,0.1,0) and alpha = 2 / 4 = 0.5, so the point becomes (1,0,0).
    /// </summary>
    private static void adjustDegenerateBoundary(Point3D corner1, Point3D corner2, Point3D oppositeCorner)
    {
        Vector3D v1 = new Vector3D(corner2.X - corner1.X, corner2.Y - corner1.Y, corner2.Z - corner1.Z);
        Vector3D v2 = new Vector3D(oppositeCorner.X - corner1.X, oppositeCorner.Y - corner1.Y, oppositeCorner.Z - corner1.Z);

        double denom = v1.LengthSquared;

        // A squared length under double epsilon means the corners coincide. alpha 0 then puts the
        // point on corner1 instead of dividing by almost zero.
        double alpha = (denom < 2.220446049250313E-16) ? 0.0 : (v1 * v2) / denom;

        // Only X, Y and Z are written, so the U and V of a PointNormalUv keep their values, and
        // every holder of this point object sees the move.
        oppositeCorner.X = corner1.X + alpha * v1.X;
        oppositeCorner.Y = corner1.Y + alpha * v1.Y;
        oppositeCorner.Z = corner1.Z + alpha * v1.Z;
    }

    /// <summary>
    /// Tells whether one row or column of the control net is straight. It returns true when every
    /// interior control point lies within planeTolerance of the line from the first point toward a
    /// later distinct point. With isMarginNode the walk runs along the first Pw index at second
    /// index index; otherwise it runs along the second index. Example: points (0,0,0), (1,0.05,0),
    /// (2,0,0) with tolerance 0.1 give direction (1,0,0) and an offset of 0.05, so the result is
    /// true.
    /// </summary>
    private static bool isDegenerateEdge(GSurface surface, double planeTolerance, int index, bool isMarginNode)
    {
        double[] normal = null;

        // Two points always form a straight line.
        if ((isMarginNode ? surface.meq() : surface.mer()) == 2)
            return true;

        // N is the last point position. With a single point N is 0, the search below is skipped,
        // and the method returns true.
        int N = (isMarginNode ? surface.meq() : surface.mer()) - 1;

        double[] p0 = getCartesianControlPoint(0, isMarginNode, index, surface);

        double difLength = 0.0;
        // Walks back from the last point until one lies farther than AngularTolerance from p0, so
        // a row whose end points coincide still gets a usable direction.
        for (int i = N; i > 0 && difLength < Utility.AngularTolerance; i--)
        {
            double[] p = getCartesianControlPoint(i, isMarginNode, index, surface);

            normal = new double[] { p[0] - p0[0], p[1] - p0[1], p[2] - p0[2] };
            difLength = Math.Sqrt(normal[0] * normal[0] + normal[1] * normal[1] + normal[2] * normal[2]);
        }

        // If all points sit within AngularTolerance of p0 there is no direction, and the row
        // counts as straight.
        if (normal != null && difLength > Utility.AngularTolerance)
        {
            normal[0] /= difLength; normal[1] /= difLength; normal[2] /= difLength;

            double sqPlaneTolerance = planeTolerance * planeTolerance;

            for (int i = 1; i < N; i++)
            {
                double[] p = getCartesianControlPoint(i, isMarginNode, index, surface);

                double[] v1 = new double[] { p[0] - p0[0], p[1] - p0[1], p[2] - p0[2] };

                // The cross product with the unit direction has the length of the point's
                // perpendicular distance to the line, so its squared length is compared with the
                // squared tolerance.
                double[] v2 = new double[] { v1[1] * normal[2] - v1[2] * normal[1], v1[2] * normal[0] - v1[0] * normal[2], v1[0] * normal[1] - v1[1] * normal[0] };

                if ((v2[0] * v2[0] + v2[1] * v2[1] + v2[2] * v2[2]) > sqPlaneTolerance)
                    return false;
            }
        }
        return true;
    }

    /// <summary>
    /// Returns the Euclidean position of a control point by dividing by its weight; with
    /// isMarginNode, pointIndex runs along the first Pw index. A zero weight yields infinite or NaN
    /// coordinates rather than an exception.
    /// </summary>
    private static double[] getCartesianControlPoint(int pointIndex, bool isMarginNode, int index, GSurface surface)
    {
        Point4D controlPoint;
        if (isMarginNode)
            controlPoint = surface.Pw[pointIndex, index];
        else
            controlPoint = surface.Pw[index, pointIndex];

        return new double[]
        {
            controlPoint.X / controlPoint.W,
            controlPoint.Y / controlPoint.W,
            controlPoint.Z / controlPoint.W
        };
    }
    /// <summary>
    /// The same conversion for an explicit (u, v) Pw position.
    /// </summary>
    private static double[] getCartesianControlPoint(int u, int v, GSurface surface)
    {
        var controlPoint = surface.Pw[u, v];
        return new double[] { controlPoint.X / controlPoint.W, controlPoint.Y / controlPoint.W, controlPoint.Z / controlPoint.W };
    }


    /// <summary>
    /// Reports a bent or collapsed control polygon. It returns true if two consecutive control
    /// points in one line are closer than the square root of Utility.RelativeTolerance, or if
    /// consecutive legs turn by more than 135 degrees. With isMarginNode true it walks along the
    /// first Pw index, one line per second index.
    /// </summary>
    internal static bool HasSharpTurn(SurfacePatch rootNode, bool isMarginNode)
    {
        int i, j;
        Vector3D actDir_1, refDir_2;

        double angleTol = Utility.RelativeTolerance;

        for (i = 0; i <= (isMarginNode ? rootNode.mep() : rootNode.meo()); i++)
        {
            // The reference direction resets for each line, so turns are never measured across two
            // lines.
            refDir_2 = null;

            for (j = 1; j <= (isMarginNode ? rootNode.meo() : rootNode.mep()); j++)
            {
                actDir_1 = new Vector3D(rootNode.Pw[isMarginNode ? j - 1 : i, isMarginNode ? i : j - 1].Euclid, rootNode.Pw[isMarginNode ? j : i, isMarginNode ? i : j].Euclid);

                if (actDir_1.LengthSquared < angleTol)
                    return true;
                actDir_1.Normalize();

                if (refDir_2 != null)
                {
                    // An angle above 0.75π between unit legs means the polygon doubles back. For
                    // example, legs (1,0,0) and then (−1,0.1,0) are about 174 degrees apart.
                    if (Vector3D.AngleBetween(actDir_1, refDir_2) > (Math.PI * 0.75))
                        return true;
                }
                refDir_2 = actDir_1;
            }
        }
        return false;
    }
    /// <summary>
    /// Flags a folded or squashed control net cell. For each cell it compares the angle at corner
    /// p0 between the edges to p1 and p3 with the angle at p2 between the edges to p1 and p3. It
    /// returns true when both exceed 3.015928947446201 radians or both are under
    /// 0.12566370614359174 radians.
    /// </summary>
    internal static bool HasDegenerateQuad(SurfacePatch rootNode)
    {
        Vector3D vec0, vec1, vec2, vec3;

        for (int i = 1; i <= rootNode.meo(); i++)
        {
            for (int j = 1; j <= rootNode.mep(); j++)
            {
                // p0 to p3 go around one cell: (i−1, j−1), (i−1, j), (i, j), (i, j−1).
                Point3D p0 = rootNode.Pw[i - 1, j - 1].Euclid;
                Point3D p1 = rootNode.Pw[i - 1, j].Euclid;
                Point3D p2 = rootNode.Pw[i, j].Euclid;
                Point3D p3 = rootNode.Pw[i, j - 1].Euclid;
                vec0 = new Vector3D(p0, p1);
                vec1 = new Vector3D(p0, p3);
                vec2 = new Vector3D(p2, p1);
                vec3 = new Vector3D(p2, p3);
                vec0.Normalize();
                vec1.Normalize();
                vec2.Normalize();
                vec3.Normalize();
                double angle15 = Vector3D.AngleBetween(vec0, vec1);
                double angle23 = Vector3D.AngleBetween(vec2, vec3);
                if (angle15 > 3.015928947446201 && angle23 > 3.015928947446201)
                    return true;
                if (angle15 < 0.12566370614359174 && angle23 < 0.12566370614359174)
                    return true;
            }
        }
        return false;
    }

    /// <summary>
    /// Checks the two pairs of opposite sides of the quad p0, p1, p2, p3 for an intersection: p0–p1
    /// against p3–p2, and p0–p3 against p1–p2. Any non-null intersection point counts, so a bow-tie
    /// quad returns true.
    /// </summary>
    internal static bool SegmentsCross(double[] p0, double[] p1, double[] p2, double[] p3)
    {
        Point3D s1Start = null, s1End = null;

        Segment3D s1 = new Segment3D(new Point3D(p0), new Point3D(p1));
        Segment3D s2 = new Segment3D(new Point3D(p3), new Point3D(p2));
        Segment3D.Intersection(s1, s2, false, out s1Start, out s1End);

        Point3D s3Start = null, s3End = null;

        Segment3D s3 = new Segment3D(new Point3D(p0), new Point3D(p3));
        Segment3D s4 = new Segment3D(new Point3D(p1), new Point3D(p2));
        Segment3D.Intersection(s3, s4, false, out s3Start, out s3End);

        return (s1Start != null || s1End != null || s3Start != null || s3End != null);
    }

    /// <summary>
    /// Decides how subdivision treats a patch. It first requires every row and column of the
    /// control net to be straight within tolerance, then the four corners to be coplanar within
    /// tolerance; failing either gives Subdivide. With angleTolerance 0 that is enough for Accept.
    /// Otherwise it rules out collapsed patches and compares vertex normals across a diagonal. When
    /// they disagree, it picks Twisted, Degenerate or Subdivide from the shape of the corners and
    /// the control net.
    /// </summary>
    internal static PatchStatus ClassifyPatch(SurfacePatch patch, double tolerance, double angleTolerance, IList<Point3D> vertexes)
    {
        // Each boundary flag is tested only while false; once true it is kept, including values
        // inherited through SplitSurface. jjg and jjh test the columns at first index 0 and meo();
        // jje and jjf test the rows at second index 0 and mep().
        if (!patch.jjg)
            patch.jjg = isDegenerateEdge(patch, tolerance, 0, false);
        if (!patch.jjh)
            patch.jjh = isDegenerateEdge(patch, tolerance, patch.meo(), false);
        if (!patch.jje)
            patch.jje = isDegenerateEdge(patch, tolerance, 0, true);
        if (!patch.jjf)
            patch.jjf = isDegenerateEdge(patch, tolerance, patch.mep(), true);

        bool allFlat = true;
        // Interior rows are checked only when both boundary rows are straight and jjo is not yet
        // set. The loop stops at the first bent row, leaving allFlat false.
        if (!patch.jjo && patch.jje && patch.jjf)
        {
            int row = 1;
            while (row < patch.mep() && (allFlat = isDegenerateEdge(patch, tolerance, row, true)))
                row++;
        }
        // When mep() is 1 or less the loop never runs, so straight boundary rows alone set jjo.
        if (allFlat && patch.jje && patch.jjf)
            patch.jjo = true;

        allFlat = true;
        // The same test for columns sets jjn.
        if (!patch.jjn && patch.jjg && patch.jjh)
        {
            int col = 1;
            while (col < patch.meo() && (allFlat = isDegenerateEdge(patch, tolerance, col, false)))
                col++;
        }
        if (allFlat && patch.jjg && patch.jjh)
            patch.jjn = true;

        // Any bent row or column ends the test here with Subdivide.
        if (!patch.jjn || !patch.jjo)
            return PatchStatus.Subdivide;

        double[] c00 = getCartesianControlPoint(0, 0, patch);
        double[] c0N = getCartesianControlPoint(0, patch.mep(), patch);
        double[] cN0 = getCartesianControlPoint(patch.meo(), 0, patch);
        double[] cNN = getCartesianControlPoint(patch.meo(), patch.mep(), patch);

        // Each corner's distance to the plane through the other three; after sorting, distances[3]
        // is the largest.
        double[] distances = new double[]
        {
            planeDistance(c00, c0N, cN0, cNN),
            planeDistance(c0N, cN0, cNN, c00),
            planeDistance(cN0, cNN, c00, c0N),
            planeDistance(cNN, c00, c0N, cN0)
        };
        Array.Sort(distances);
        if (distances[3] > tolerance)
            return PatchStatus.Subdivide;

        // TrySplitPatch passes 0, so the checks below, including the reads from vertexes, never
        // run for it.
        if (angleTolerance == 0)
            return PatchStatus.Accept;

        // Exact coordinate equality of two opposite pairs of corners means the patch has no extent
        // in one direction.
        if (c00.SequenceEqual(cN0) && c0N.SequenceEqual(cNN) || c00.SequenceEqual(c0N) && cN0.SequenceEqual(cNN))
            return PatchStatus.Collapsed;

        // Starts from the normals of the diagonal corners jji and jjl.
        PointNormalUv first = (PointNormalUv)vertexes[patch.jji];
        PointNormalUv second = (PointNormalUv)vertexes[patch.jjl];

        // ldd() is called before the four edge fields are read.
        patch.ldd();

        int poleCount = (patch.bottomEdge != null ? 1 : 0) + (patch.topEdge != null ? 1 : 0) + (patch.leftEdge != null ? 1 : 0) + (patch.rightEdge != null ? 1 : 0);
        // With more than one of the four edge fields set, the patch is accepted without a normal
        // test.
        if (poleCount > 1)
            return PatchStatus.Accept;

        // With exactly one edge field set, one of the two compared corners is replaced by jjj or
        // jjk, depending on which field it is.
        if (patch.bottomEdge != null)
            first = (PointNormalUv)vertexes[patch.jjj];
        else if (patch.leftEdge != null)
            first = (PointNormalUv)vertexes[patch.jjk];
        else if (patch.rightEdge != null)
            second = (PointNormalUv)vertexes[patch.jjj];
        else if (patch.topEdge != null)
            second = (PointNormalUv)vertexes[patch.jjk];

        // A zero stored normal is replaced by the surface normal at a point offset by +0.1 percent
        // of each domain length for the first vertex and −0.1 percent for the second; a U domain
        // of length 2 gives an offset of 0.002. The result is written into the shared vertex.
        if (first.Normal.IsZero)
        {
            Vector3D n = patch.Normal(first.U + patch.DomainU.Length * 0.001, first.V + patch.DomainV.Length * 0.001);
            first.Nx = n.X;
            first.Ny = n.Y;
            first.Nz = n.Z;
        }
        if (second.Normal.IsZero)
        {
            Vector3D n = patch.Normal(second.U - patch.DomainU.Length * 0.001, second.V - patch.DomainV.Length * 0.001);
            second.Nx = n.X;
            second.Ny = n.Y;
            second.Nz = n.Z;
        }

        // Normals that are close enough accept the patch; otherwise the shape tests below pick the
        // status.
        if (Vector3D.AngleBetween(first.Normal, second.Normal) <= angleTolerance)
            return PatchStatus.Accept;

        // The argument order c00, cN0, cNN, c0N walks the corners around the patch, so the test
        // compares opposite boundary chords.
        if (SegmentsCross(c00, cN0, cNN, c0N))
            return PatchStatus.Twisted;

        if (HasSharpTurn(patch, false) || HasSharpTurn(patch, true) || HasDegenerateQuad(patch))
            return PatchStatus.Degenerate;

        return PatchStatus.Subdivide;
    }

    /// <summary>
    /// Distance from target to the plane through origin spanned by the directions to p1 and p2. A
    /// side shorter than the diagonal times AngularTolerance is replaced by the opposite side, from
    /// p2 or p1 to target, so coincident corners still give a plane. Example: origin (0,0,0), p1
    /// (1,0,0), p2 (0,1,0) and target (1,1,0.2) give normal (0,0,−1), offset 0 and distance 0.2.
    /// </summary>
    private static double planeDistance(double[] origin, double[] p1, double[] p2, double[] target)
    {
        Vector3D diagonal = new Vector3D(target[0] - origin[0], target[1] - origin[1], target[2] - origin[2]);
        double diagonalLength = diagonal.Length;
        Vector3D side1 = new Vector3D(p1[0] - origin[0], p1[1] - origin[1], p1[2] - origin[2]);
        double minLength = diagonalLength * Utility.AngularTolerance;
        double sqMinLength = minLength * minLength;
        if (side1.LengthSquared < sqMinLength)
            side1 = new Vector3D(target[0] - p2[0], target[1] - p2[1], target[2] - p2[2]);

        Vector3D side2 = new Vector3D(p2[0] - origin[0], p2[1] - origin[1], p2[2] - origin[2]);
        if (side2.LengthSquared < sqMinLength)
            side2 = new Vector3D(target[0] - p1[0], target[1] - p1[1], target[2] - p1[2]);

        // The cross order only sets the normal's sign, which the absolute value below removes.
        Vector3D normal = Vector3D.Cross(side2, side1);
        normal.Normalize();
        double offset = normal[0] * origin[0] + normal[1] * origin[1] + normal[2] * origin[2];
        return Math.Abs(normal[0] * target[0] + normal[1] * target[1] + normal[2] * target[2] - offset);
    }

    /// <summary>
    /// Recursive core of createMesh. It rebuilds the patch corners as a closed uv quad, drops quads
    /// outside the trims, and asks ClassifyPatch whether to stop; on stopping it records the quad
    /// only if it lies fully inside the trims. Otherwise it picks a split direction, splits with
    /// SplitAndSnap, and recurses into both halves. It passes down the trim status, the Twisted
    /// count, and whether this patch was Collapsed.
    /// </summary>
    private void subdividePatch(SurfacePatch node, double tolerance, double angleTolerance, bool splitInU, int level, polygonStatusType status, int twistCount, bool wasCollapsed)
    {
        // Five points, the last repeating the first, close the quad, because classifyQuad walks
        // sides from point i to point i + 1.
        Polygon2D quad = new Polygon2D(5);
        quad.Points[0] = uvOf(this.vertexList[node.jji]);
        quad.Points[1] = uvOf(this.vertexList[node.jjk]);
        quad.Points[2] = uvOf(this.vertexList[node.jjl]);
        quad.Points[3] = uvOf(this.vertexList[node.jjj]);
        quad.Points[4] = uvOf(this.vertexList[node.jji]);
        quad.UpdateBoundingRect();

        polygonStatusType currentStatus = status;
        // In and Out are final and are inherited unchanged; only On and Over are reclassified for
        // the smaller quad.
        if (status == polygonStatusType.On || status == polygonStatusType.Over)
            currentStatus = classifyQuad(quad, this.trimPolygons);

        if (currentStatus == polygonStatusType.Out)
            return;

        PatchStatus patchStatus = ClassifyPatch(node, tolerance, angleTolerance, this.vertexList);
        if (patchStatus == PatchStatus.Twisted)
            twistCount++;

        bool collapsed = patchStatus == PatchStatus.Collapsed;

        // twistCount is inherited along the branch, so once it passes 5, even a Subdivide result
        // stops.
        bool subdivide = patchStatus != PatchStatus.Accept &&
                         patchStatus != PatchStatus.Degenerate &&
                         !(wasCollapsed && collapsed) &&
                         twistCount <= 5;

        if (!subdivide)
        {
            // Quads that stop while still On or Over are not recorded.
            if (currentStatus == polygonStatusType.In)
                this.faceList.Add(new int[] { node.jji, node.jjk, node.jjl, node.jjj });
            return;
        }

        // With neither or both of jjn and jjo set, the direction alternates from the parent's.
        // With only jjo set, the cut uses splitInU false; with only jjn set, splitInU true. The
        // root is called with true and no flags, so the first cut has splitInU false.
        if (!node.jjn && !node.jjo || node.jjn && node.jjo)
            splitInU = !splitInU;
        else if (node.jjo)
            splitInU = false;
        else
            splitInU = true;

        this.SplitAndSnap(node, out SurfacePatch firstNode, out SurfacePatch secondNode, splitInU, this.vertexList);
        this.subdividePatch(firstNode, tolerance, angleTolerance, splitInU, level + 1, currentStatus, twistCount, collapsed);
        this.subdividePatch(secondNode, tolerance, angleTolerance, splitInU, level + 1, currentStatus, twistCount, collapsed);
    }

    /// <summary>
    /// The cast throws InvalidCastException for a vertex that is not a PointNormalUv; addVertex
    /// creates only PointNormalUv.
    /// </summary>
    private static Point2D uvOf(Point3D vertex)
    {
        var p = (PointNormalUv)vertex;
        return new Point2D(p.U, p.V);
    }

    /// <summary>
    /// One step of an externally driven split. It returns true with null children when the patch
    /// already passes ClassifyPatch's flatness tests, and false with two children otherwise. The
    /// direction rule is the one in subdividePatch, kept in jka on the node and copied to both
    /// children, so the next call alternates from it.
    /// </summary>
    public static bool TrySplitPatch(SurfacePatch node, double tolerance, out SurfacePatch leftNode, out SurfacePatch rightNode)
    {
        leftNode = null;
        rightNode = null;

        // angleTolerance 0 makes ClassifyPatch return before it reads vertexes, so the null list
        // is never indexed.
        if (ClassifyPatch(node, tolerance, 0.0, null) == PatchStatus.Accept)
            return true;

        if (!node.jjn && !node.jjo || node.jjn && node.jjo)
            node.jka = !node.jka;
        else if (node.jjo)
            node.jka = false;
        else
            node.jka = true;

        SplitSurface(node, out leftNode, out rightNode, node.jka);
        leftNode.jka = node.jka;
        rightNode.jka = node.jka;
        return false;
    }

    /// <summary>
    /// Places a uv quad relative to the trim polygons, treating trims[0] as the outer boundary and
    /// later entries as holes. Out means no overlap; In means all corners are inside with no
    /// contact. On means the quad is crossed by trim geometry or holds part of it. Over means no
    /// corner is inside but the trims touch the quad, or the outer boundary starts inside it.
    /// </summary>
    private static polygonStatusType classifyQuad(Polygon2D quad, Polygon2D[] trims)
    {
        // The box spanned by quad corners 0 and 2 is compared with the outer boundary's bounding
        // box; no contact gives Out at once.
        if (!Utility.DoOverlapOrTouch(quad.Points[0], quad.Points[2], trims[0].Min, trims[0].Max))
            return polygonStatusType.Out;

        Size2D quadSize = new Size2D(quad.Min, quad.Max);
        int touches = 0;

        // Any proper crossing of a quad side with a trim segment settles On immediately; touches
        // and overlaps are only counted.
        for (int side = 0; side < 4; side++)
        {
            Segment2D quadSide = new Segment2D(quad[side], quad[side + 1]);
            for (int c = 0; c < trims.Length; c++)
            {
                for (int h = 0; h < trims[c].Points.Length - 1; h++)
                {
                    segmentIntersectionType intersection = Segment2D.Intersection(new Segment2D(trims[c].Points[h], trims[c].Points[h + 1]), quadSide, out Point2D first, out Point2D second, quadSize.Diagonal);
                    switch (intersection)
                    {
                        case segmentIntersectionType.EndPointTouch:
                        case segmentIntersectionType.Touch:
                        case segmentIntersectionType.OverlapInSegment:
                            touches++;
                            break;
                        case segmentIntersectionType.Cross:
                            return polygonStatusType.On;
                    }
                }
            }
        }

        // Counts the quad corners inside the trim region, as judged by Utility.PointInPolygon over
        // all polygons.
        int inside = 0;
        for (int i = 0; i < 4; i++)
        {
            if (Utility.PointInPolygon(quad[i], trims))
                inside++;
        }

        Point2D firstTrimPoint = trims[0].Points[0];
        // With no corner inside, contact or an outer boundary starting inside the quad gives Over.
        if (inside == 0)
        {
            if (touches > 0 || Utility.PointInPolygon(firstTrimPoint, quad.Points))
                return polygonStatusType.Over;
        }

        // A hole whose first point lies inside the quad means part of the quad is cut away.
        for (int k = 1; k < trims.Length; k++)
        {
            if (Utility.PointInPolygon(trims[k].Points[0], quad.Points))
                return polygonStatusType.On;
        }

        // A quad fully inside but touching a trim edge still counts as On.
        if (inside == 4)
            return touches > 0 ? polygonStatusType.On : polygonStatusType.In;

        if (inside > 0)
            return polygonStatusType.On;

        return polygonStatusType.Out;
    }
    #endregion

    #region CreateMesh

    /// <summary>
    /// Seeds the triangulator input with quad edges from adaptive patch subdivision. It resets the
    /// root patch flags, creates the four root corners as vertices 0 to 3, and subdivides from
    /// status Over so that the root itself is classified. It then cleans the quads and adds each
    /// distinct corner once as a scaled node, plus four edge constraints per quad.
    /// </summary>
    private void createMesh(GSurface gs, double tolerance, double angleTolerance, IList<Polygon2D> trimPolygons, IMeshInput mesh, double scaleU, double scaleV, IList<Segment2D> hSegments, IList<Segment2D> vSegments, bool isConvex, bool isTrimmed)
    {
        if (trimPolygons != null)
        {
            // An exception while copying the polygons or updating the first one's bounding
            // rectangle is caught here rather than propagated.
            try
            {
                this.trimPolygons = trimPolygons.ToArray();
                this.trimPolygons[0].UpdateBoundingRect();
            }
            catch (Exception)
            {
                trimPolygons = null;
            }
        }

        SurfacePatch node = gs.lwn();

        this.vertexList = new List<Point3D>();
        this.faceList = new List<int[]>();

        // The root starts with every straightness flag false, so ClassifyPatch tests all of them.
        node.jjn = false;
        node.jjo = false;
        node.jjg = false;
        node.jjh = false;
        node.jje = false;
        node.jjf = false;

        // Vertices 0 to 3 are the corners (low, low), (high, low), (low, high) and (high, high) in
        // U and V, built from the four corner control points.
        node.jji = this.addVertex(node, 0, 0, node.DomainU.Low, node.DomainV.Low, this.vertexList);
        node.jjk = this.addVertex(node, node.meo(), 0, node.DomainU.High, node.DomainV.Low, this.vertexList);
        node.jjj = this.addVertex(node, 0, node.mep(), node.DomainU.Low, node.DomainV.High, this.vertexList);
        node.jjl = this.addVertex(node, node.meo(), node.mep(), node.DomainU.High, node.DomainV.High, this.vertexList);

        this.subdividePatch(node, tolerance, angleTolerance, true, 0, polygonStatusType.Over, 0, false);

        var vertices = new PointNormalUv[this.vertexList.Count];
        for (var i = 0; i < this.vertexList.Count; i++)
        {
            vertices[i] = (PointNormalUv)this.vertexList[i];
        }

        // Utility.CleanQuads produces result, which is indexed with the same corner indices stored
        // in faceList.
        Utility.CleanQuads(this.faceList, vertices, out List<PointNormalUv> result);

        foreach (int[] cornerIndex in this.faceList)
        {
            PointNormalUv a = result[cornerIndex[0]];
            // Index −1 marks a vertex not yet in mesh.fle(); once it is added, Index holds its
            // position, so a corner shared by several quads becomes one node.
            if (a.Index == -1)
            {
                a.Index = mesh.fle().Count;
                // Node coordinates are U and V multiplied by the scales, putting them in the same
                // space as the normalized trim polygons.
                mesh.fle().Add(new QueueNode(a.U * scaleU, a.V * scaleV));
            }

            PointNormalUv b = result[cornerIndex[1]];
            if (b.Index == -1)
            {
                b.Index = mesh.fle().Count;
                mesh.fle().Add(new QueueNode(b.U * scaleU, b.V * scaleV));
            }

            PointNormalUv c = result[cornerIndex[2]];
            if (c.Index == -1)
            {
                c.Index = mesh.fle().Count;
                mesh.fle().Add(new QueueNode(c.U * scaleU, c.V * scaleV));
            }

            PointNormalUv d = result[cornerIndex[3]];
            if (d.Index == -1)
            {
                d.Index = mesh.fle().Count;
                mesh.fle().Add(new QueueNode(d.U * scaleU, d.V * scaleV));
            }
            // The four constraints trace the quad boundary a–b–c–d–a; a side shared by
            // neighbouring quads is added once per quad.
            mesh.gaz().Add(new EdgeConstraint(mesh.fle()[a.Index], mesh.fle()[b.Index]));
            mesh.gaz().Add(new EdgeConstraint(mesh.fle()[b.Index], mesh.fle()[c.Index]));
            mesh.gaz().Add(new EdgeConstraint(mesh.fle()[c.Index], mesh.fle()[d.Index]));
            mesh.gaz().Add(new EdgeConstraint(mesh.fle()[d.Index], mesh.fle()[a.Index]));
        }
    }

    /// <summary>
    /// Main path for non-planar surfaces. It filters trim polygons, computes U and V scales that
    /// shape the parameter domain for triangulation, seeds the triangulator for some surface kinds,
    /// and enriches trim edges. It then triangulates, or runs SurfaceMesher2 with Laplacian
    /// smoothing for surfaces flagged isCylindrical when maxEdgeLength is positive. Finally it
    /// evaluates vertices and normals on the surface and optionally splits edges with large normal
    /// changes. Any exception produces an empty mesh.
    /// </summary>
    public void TessellateSurface(GSurface gs, double tolerance, double angleTolerance, double[] refineTriangles, double maxEdgeLength, IList<Polygon2D> trimPolygons, out GMesh mesh)
    {
        var allPolygons = new List<Polygon2D>();
        Point2D minPoint = Point2D.MaxValue;
        Point2D maxPoint = Point2D.MinValue;

        // A polygon is kept if it has more than three points and does not self-intersect; polygons
        // with more than 256 points skip the self-intersection test. The kept polygons' combined
        // bounding box is tracked.
        foreach (var polygon in trimPolygons)
        {
            bool isOverThreePoints = polygon.Points.Length > 3;
            bool hasAcceptableLenght = polygon.Points.Length > 256 || !polygon.IsSelfIntersecting();
            if (isOverThreePoints && hasAcceptableLenght)
            {
                allPolygons.Add(polygon);

                if (polygon.Min.X < minPoint.X)
                    minPoint.X = polygon.Min.X;
                if (polygon.Min.Y < minPoint.Y)
                    minPoint.Y = polygon.Min.Y;
                if (polygon.Max.X > maxPoint.X)
                    maxPoint.X = polygon.Max.X;
                if (polygon.Max.Y > maxPoint.Y)
                    maxPoint.Y = polygon.Max.Y;
            }
        }

        // When no polygon is usable, the result is an empty mesh, not an exception.
        if (allPolygons.Count == 0)
        {
            mesh = new GMesh(new Point3D[0], new IndexTriangle[0]);
            return;
        }

        Size2D overallSize = new Size2D(minPoint, maxPoint);
        Size2D domainSize = GSurface.mga(gs);

        // cornerSF and sideSF scale U and V. They start as the ratio of mga's size to mes() in
        // each direction and are adjusted below.
        double cornerSF = domainSize.X / gs.mes().X;
        double sideSF = domainSize.Y / gs.mes().Y;

        Size2D finalSize = new Size2D(overallSize.X * cornerSF, overallSize.Y * sideSF);

        bool hasDegenerateEdge = false;

        // For cylindrical surfaces, and tabulated ones with a non-line directrix, the U scale is
        // widened so that minWidth ends up at least 20 times the scaled V extent. Example: overall
        // size (1, 2), sideSF 1 and domain size (6.28, 2) give fullWidth 2 and minWidth 6.28,
        // raised to 40, so cornerSF becomes 40.
        if (gs is GCylindricalSurface || (gs is GTabulatedSurface && !Utility.IsLine(((GTabulatedSurface)gs).Directrix)))
        {
            double fullWidth = overallSize.Y * sideSF;
            double minWidth = domainSize.X * fullWidth / domainSize.Y;
            double maximumWidth = fullWidth * 20;
            if (minWidth < maximumWidth)
                minWidth = maximumWidth;

            cornerSF = minWidth / overallSize.X;
        }
        else
        {
            // One unit normal per control net cell, from the cross product of the cell's U edge
            // and V edge.
            var localNormalPerAngle = new Vector3D[gs.meo() * gs.mep()];
            int count = 0;

            for (var v = 0; v < gs.mer() - 1; v++)
            {
                for (var u = 0; u < gs.meq() - 1; u++)
                {
                    Point3D bottomLeftCorner = gs.Pw[u, v].Euclid;
                    Point3D bottomRightCorner = gs.Pw[u + 1, v].Euclid;
                    Point3D topLeftCorner = gs.Pw[u, v + 1].Euclid;

                    Vector3D n = Vector3D.Subtract(bottomRightCorner, bottomLeftCorner);
                    Vector3D m = Vector3D.Subtract(topLeftCorner, bottomLeftCorner);

                    var normal = Vector3D.Cross(n, m);
                    normal.Normalize();

                    localNormalPerAngle[count++] = normal;
                }
            }

            // The normals fit in a sphere of radius under 0.2 when they point roughly the same
            // way; such surfaces skip the straight-row tests.
            var isFlatSurface = BoundingSphere.FromVectors(localNormalPerAngle.ToList()).radius < 0.2;

            bool isDegenerateBottomEdge = false;
            bool isDegenerateTopEdge = false;

            if (!isFlatSurface)
            {
                isDegenerateBottomEdge = areRowsDegenerate(gs, tolerance);
                isDegenerateTopEdge = areColumnsDegenerate(gs, tolerance);
            }

            // If all rows are straight and there is no refinement, the V scale is raised so the
            // scaled height is at least 20 times the scaled width. Either this case or the column
            // case sets hasDegenerateEdge, which later keeps createMesh from running.
            if (isDegenerateBottomEdge)
            {
                if (refineTriangles == null)
                {
                    double fullHeight = domainSize.Y * finalSize.X / domainSize.X;
                    double minimumHeight = finalSize.X * 20;
                    if (fullHeight < minimumHeight)
                        fullHeight = minimumHeight;
                    sideSF = fullHeight / overallSize.Y;
                }
                hasDegenerateEdge = true;
            }
            else if (isDegenerateTopEdge)
            {
                // If all columns are straight, the U scale gets the mirrored treatment.
                if (refineTriangles == null)
                {
                    double fullWidth = domainSize.X * finalSize.Y / domainSize.Y;
                    double minimumWidth = finalSize.Y * 20;
                    if (fullWidth < minimumWidth)
                        fullWidth = minimumWidth;
                    cornerSF = fullWidth / overallSize.X;
                }
                hasDegenerateEdge = true;
            }
        }

        // With refinement, the U scale becomes a length taken from the profile: the circle radius,
        // the mean of the ellipse radii, or the curve length over the U domain length. For
        // revolved surfaces it is the largest distance of a generatrix control point from the
        // axis.
        if (refineTriangles != null)
        {
            if (gs is GTabulatedSurface)
            {
                GTabulatedSurface tblSurface = (GTabulatedSurface)gs;
                if (tblSurface.Directrix is GCircle)
                {
                    cornerSF = ((GCircle)tblSurface.Directrix).Radius;
                }
                else if (tblSurface.Directrix is GEllipse)
                {
                    double tmayor, tminor;
                    tmayor = ((GEllipse)tblSurface.Directrix).RadiusX;
                    tminor = ((GEllipse)tblSurface.Directrix).RadiusY;
                    cornerSF = (tmayor + tminor) / 2;
                }
                else if (tblSurface.Directrix is GCurve)
                {
                    double tlong = tblSurface.Directrix.Length();
                    cornerSF = tlong / gs.DomainU.Length;
                }
            }
            else if (gs is GRevolvedSurface)
            {
                GRevolvedSurface revSurface = (GRevolvedSurface)gs;
                Segment3D axis = new Segment3D(revSurface.Center, revSurface.Center + revSurface.Axis);
                double maxDistance = double.MinValue;
                foreach (Point4D point in revSurface.Generatrix.GetNurbsForm().ControlPoints2)
                {
                    double distance = point.Euclid.DistanceTo(axis);
                    if (distance > maxDistance)
                        maxDistance = distance;
                }
                cornerSF = maxDistance;
            }
        }

        // Trim segments with equal X ends are collected as vertical and those with equal Y ends as
        // horizontal; a segment with both equal lands in vSegments. They keep unscaled coordinates
        // and are scaled where they are compared.
        var hSegments = new List<Segment2D>();
        var vSegments = new List<Segment2D>();

        for (int j = 0; j < allPolygons.Count; j++)
        {
            for (int k = 0; k < allPolygons[j].Points.Length - 1; k++)
            {
                Segment2D seg = new Segment2D(allPolygons[j].Points[k], allPolygons[j].Points[k + 1]);
                if (Utility.Compare(seg.P0.X, seg.P1.X) == 0)
                    vSegments.Add(seg);
                else if (Utility.Compare(seg.P0.Y, seg.P1.Y) == 0)
                    hSegments.Add(seg);
            }
        }

        // Builds new scaled polygons, so allPolygons stays in parameter units. Every point must be
        // a GSurface.PolygonPoint or the cast throws, and TrimCurveIndex is carried over.
        var normalizedPolygons = new Polygon2D[allPolygons.Count];
        for (var i = 0; i < allPolygons.Count; i++)
        {
            normalizedPolygons[i] = new Polygon2D(allPolygons[i].VertexCount);
            for (int k = 0; k < allPolygons[i].VertexCount; k++)
            {
                GSurface.PolygonPoint vtx = (GSurface.PolygonPoint)allPolygons[i].Points[k];
                GSurface.PolygonPoint normalizedVtx = new GSurface.PolygonPoint(vtx.X * cornerSF, vtx.Y * sideSF, vtx.TrimCurveIndex);
                normalizedPolygons[i].Points[k] = normalizedVtx;
            }
            normalizedPolygons[i].UpdateBoundingRect();
        }

        try
        {
            var fitter = new ContourFitter();

            bool isTrimmed = gs.IsTrimmed;

            // Untrimmed surfaces count as convex; trimmed ones count as convex only with a single
            // convex polygon.
            var isConvex = !isTrimmed || (isTrimmed && allPolygons.Count == 1 && allPolygons[0].IsConvex());

            if (refineTriangles == null)
            {
                // Spherical surfaces get a regular grid instead of patch subdivision. u and v are
                // segment counts from Utility.NumberOfSegments along the revolution angle and
                // along the generatrix domain.
                if (gs is GSphericalSurface)
                {
                    GSphericalSurface spherical = (GSphericalSurface)gs;

                    var gsWidth = spherical.Generatrix.Domain.Length;

                    int u, v;
                    // For a toroid, a grid cell longer than 20 times its other side has the count
                    // in its long direction reduced. Example: a scaled angle span of 100 with u 4
                    // gives 25, and a scaled width of 2 with v 2 gives 1; since 25 > 20, u becomes
                    // (int)(100 / 20) = 5.
                    if (gs is GToroidalSurface)
                    {
                        GToroidalSurface toroid = (GToroidalSurface)gs;

                        var arc = toroid.MajorRadius + toroid.MinorRadius;

                        u = Utility.NumberOfSegments(arc, toroid.Angle.Length, tolerance / 2, Math.PI / 4);
                        v = Utility.NumberOfSegments(toroid.MinorRadius, gsWidth, tolerance / 2, Math.PI / 4);

                        var oneCornerRevolutionAngle = spherical.Angle.Length * cornerSF / u;
                        var oneCornerGsWidth = gsWidth * sideSF / v;

                        if (oneCornerRevolutionAngle > 20 * oneCornerGsWidth)
                        {
                            u = (int)(spherical.Angle.Length * cornerSF / (20 * oneCornerGsWidth));
                        }
                        else if (oneCornerGsWidth > 20 * oneCornerRevolutionAngle)
                        {
                            v = (int)(gsWidth * sideSF / (20 * oneCornerRevolutionAngle));
                        }
                    }
                    else
                    {
                        u = Utility.NumberOfSegments(spherical.Radius, spherical.Angle.Length, tolerance / 2, Math.PI / 4) + 1;
                        v = Utility.NumberOfSegments(spherical.Radius, gsWidth, tolerance / 2, Math.PI / 4);
                    }

                    createSphericalMesh(gs, cornerSF, sideSF, vSegments, hSegments,
                                      fitter, normalizedPolygons, gs.Trimming.ContourList,
                                      u, v, isConvex, isTrimmed);
                }
                else if (!hasDegenerateEdge)
                {
                    // Only exact GSurface instances, and revolved surfaces with V degree above 1,
                    // get quad seeding, and only when neither the all-rows-straight nor the
                    // all-columns-straight case set hasDegenerateEdge.
                    if (gs.GetType() == typeof(GSurface) || (gs.GetType() == typeof(GRevolvedSurface) && gs.DegreeV > 1))
                    {
                        createMesh(gs, tolerance, angleTolerance, allPolygons, fitter, cornerSF, sideSF, hSegments, vSegments, isConvex, isTrimmed);
                    }
                }
            }

            // ApplyTrimCurveSplits rewrites the points of normalizedPolygons in place, so it must
            // run before addContours hands those polygons to the fitter.
            ApplyTrimCurveSplits(gs, normalizedPolygons, gs.Trimming.ContourList, cornerSF, sideSF, refineTriangles);
            addContours(fitter, normalizedPolygons);

            // isCylindrical collects the cases sent to SurfaceMesher2 when maxEdgeLength is
            // positive. These are cones, surfaces with both lkw and q above 1, revolved lines not
            // parallel to the axis, revolved arcs, and tabulated surfaces whose generatrix is not
            // parallel to a planar directrix's normal.
            bool isCylindrical = (gs is GConicalSurface ||
                                  gs.lkw > 1 && gs.q > 1);
            var revolved = gs as GRevolvedSurface;
            if (revolved != null)
                isCylindrical |= (revolved.Generatrix is GLine && !Vector3D.AreParallel(revolved.Axis, revolved.Generatrix.StartTangent)) ||
                                 (revolved.Generatrix is GArc);

            var tbs = gs as GTabulatedSurface;
            if (tbs != null)
            {
                Vector3D unityVectorGenerant = (Vector3D)tbs.Generatrix.Clone();
                unityVectorGenerant.Normalize();

                var planarDirectrix = tbs.Directrix as GPlanarEntity;
                isCylindrical |= planarDirectrix != null && !Vector3D.AreParallel(unityVectorGenerant, planarDirectrix.Plane.AxisZ);
            }

            Point2D[] vertsFinal;
            IndexTriangle[] trisFinal;
            // The SurfaceMesher2 path works from normalizedPolygons and does not read the fitter's
            // seeded nodes.
            if (maxEdgeLength > 0 && isCylindrical)
            {
                SurfaceMesher2 lap = new SurfaceMesher2(gs, normalizedPolygons, cornerSF, sideSF, maxEdgeLength, Triangulation.mesherSmoothingType.Laplacian, 20);

                lap.DoWork();

                vertsFinal = lap.Result.Vertices.Select(p => new Point2D(p.X, p.Y)).ToArray();
                trisFinal = lap.Result.Triangles;
            }
            else
            {
                triangulateSurfaceMesh(fitter, refineTriangles, maxEdgeLength, out vertsFinal, out trisFinal);
            }

            // mesh_verts starts as nulls, and evaluateVertex fills each slot the first time a
            // triangle uses it. The loop runs backward so that RemoveAt never shifts a triangle
            // not yet visited.
            var mesh_verts = new Point3D[vertsFinal.Length];
            List<IndexTriangle> mesh_tris = new List<IndexTriangle>(trisFinal);

            bool gsHasEdge = gs.topEdge != null || gs.bottomEdge != null;

            for (var i = mesh_tris.Count - 1; i > -1; i--)
            {
                IndexTriangle tri = mesh_tris[i];

                Vector3D[] refNormals = new Vector3D[3];
                refNormals[0] = evaluateVertex(tri.V1, vertsFinal, mesh_verts, gs, cornerSF, sideSF);
                refNormals[1] = evaluateVertex(tri.V2, vertsFinal, mesh_verts, gs, cornerSF, sideSF);
                refNormals[2] = evaluateVertex(tri.V3, vertsFinal, mesh_verts, gs, cornerSF, sideSF);

                if (gsHasEdge)
                {
                    var v1 = mesh_verts[tri.V1];
                    var v2 = mesh_verts[tri.V2];
                    var v3 = mesh_verts[tri.V3];
                    // On surfaces with a top or bottom edge, a triangle with two evaluated points
                    // equal under == is removed.
                    if (v1 == v2 || v2 == v3 || v3 == v1)
                    {
                        mesh_tris.RemoveAt(i);
                        continue;
                    }
                }

                PointNormalUv p0 = (PointNormalUv)mesh_verts[tri.V1];
                PointNormalUv p1 = (PointNormalUv)mesh_verts[tri.V2];
                PointNormalUv p2 = (PointNormalUv)mesh_verts[tri.V3];

                if (gs is GConicalSurface)
                {
                    // evaluateVertex returns null where a derivative vanishes, and such vertices
                    // take the first non-null normal of the triangle. If all three are null, First
                    // throws and the outer catch returns an empty mesh.
                    var tipNormal = refNormals.First(n => n != null);
                    for (int n = 0; n < 3; n++)
                    {
                        if (refNormals[n] == null)
                        {
                            switch (n)
                            {
                                case 0:
                                    p0.Nx = tipNormal.X; p0.Ny = tipNormal.Y; p0.Nz = tipNormal.Z;
                                    break;
                                case 1:
                                    p1.Nx = tipNormal.X; p1.Ny = tipNormal.Y; p1.Nz = tipNormal.Z;
                                    break;
                                case 2:
                                    p2.Nx = tipNormal.X; p2.Ny = tipNormal.Y; p2.Nz = tipNormal.Z;
                                    break;
                            }
                        }
                    }
                }
                else if (gsHasEdge)
                {
                    // A vertex lying at the bottom or top edge point has its normal reoriented
                    // against its neighbours in this triangle.
                    fixNormalInSeam(gs.bottomEdge, tri, mesh_verts);
                    fixNormalInSeam(gs.topEdge, tri, mesh_verts);
                }

                // For plain GSurface with lkw and q above 1, each vertex normal more than 90
                // degrees from the triangle's plane normal is reversed. Normals sit on shared
                // vertex objects, so every triangle using the vertex sees the change.
                if (gs.lkw > 1 && gs.q > 1 && gs.GetType() == typeof(GSurface))
                {
                    var triangleContainingPlane = new Plane(p0, p1, p2);
                    var is90FromTriangle = Vector3D.AngleBetween(triangleContainingPlane.AxisZ, p0.Normal);
                    if (is90FromTriangle > (Math.PI / 2))
                    {
                        p0.Nx = -1 * p0.Nx;
                        p0.Ny = -1 * p0.Ny;
                        p0.Nz = -1 * p0.Nz;
                    }
                    is90FromTriangle = Vector3D.AngleBetween(triangleContainingPlane.AxisZ, p1.Normal);
                    if (is90FromTriangle > (Math.PI / 2))
                    {
                        p1.Nx = -1 * p1.Nx;
                        p1.Ny = -1 * p1.Ny;
                        p1.Nz = -1 * p1.Nz;
                    }
                    is90FromTriangle = Vector3D.AngleBetween(triangleContainingPlane.AxisZ, p2.Normal);
                    if (is90FromTriangle > (Math.PI / 2))
                    {
                        p2.Nx = -1 * p2.Nx;
                        p2.Ny = -1 * p2.Ny;
                        p2.Nz = -1 * p2.Nz;
                    }
                }
            }

            var finalTris = mesh_tris.ToArray();

            // Edge refinement runs only for these surfaces, and only when no maximum edge length
            // was given.
            if (gs.lkw > 1 && gs.q > 1 && maxEdgeLength == 0)
            {
                refineSharpEdges(ref mesh_verts, ref finalTris, cornerSF, sideSF, gs, angleTolerance);
            }

            mesh = new GMesh(mesh_verts.Length, finalTris.Length, GMesh.natureType.Smooth)
            {
                Vertices = mesh_verts,
                Triangles = finalTris.ToArray()
            };

            Utility.Compact(mesh.Vertices, mesh.Triangles, out Point3D[] compacted);
            mesh.Vertices = compacted;

        }
        catch (Exception)
        {
            // Any exception from any step above produces an empty mesh.
            mesh = new GMesh(new Point3D[0], new IndexTriangle[0]);
        }
    }

    /// <summary>
    /// Triangulates the fitter's contours and nodes. When refineTriangles is set, it then refines
    /// with an area bound. Without maxEdgeLength, the bound comes from the largest refineTriangles
    /// value and itw(33.8) is also set. Otherwise the bound comes from maxEdgeLength; for example,
    /// 2 gives 3.117691453623979 × 4 / 4. The refiner works on output, which is read again
    /// afterwards.
    /// </summary>
    private static void triangulateSurfaceMesh(ContourFitter fitter, double[] refineTriangles, double maxEdgeLength, out Point2D[] surfaceVertices, out IndexTriangle[] surfaceTriangles)
    {
        var options = new TriangulationOptions();
        options.fjk(2);
        options.fjg(true);

        MeshSizing sizing = null;
        if (refineTriangles != null)
        {
            sizing = new MeshSizing();
            if (maxEdgeLength == 0)
            {
                double maxSize = refineTriangles.Max();
                sizing.itw(33.8);
                sizing.ity(3.117691453623979 * maxSize * maxSize / 4);
            }
            else
            {
                sizing.ity(3.117691453623979 * maxEdgeLength * maxEdgeLength / 4);
            }
        }

        TriangulationOutput output = Utility.RunTriangulation(fitter, options, sizing);

        readTriangulation(output, out surfaceVertices, out surfaceTriangles);

        if (sizing != null)
        {
            IRefiner refiner = new Refiner();
            // Refinement level 3 goes with the refineTriangles bound, and level 10 with the
            // edge-length bound.
            refiner.cxl(output, maxEdgeLength == 0 ? 3 : 10);

            readTriangulation(output, out surfaceVertices, out surfaceTriangles);
        }
    }

    /// <summary>
    /// Copies faces and nodes out of the triangulation output in enumeration order, so triangle
    /// indices refer to positions in surfaceVertices.
    /// </summary>
    private static void readTriangulation(TriangulationOutput output, out Point2D[] surfaceVertices, out IndexTriangle[] surfaceTriangles)
    {
        surfaceTriangles = new IndexTriangle[output.ghu().Count];
        int i = 0;
        foreach (MeshFace face in output.ghu())
        {
            surfaceTriangles[i++] = new IndexTriangle(face.dwg(0), face.dwg(1), face.dwg(2));
        }

        surfaceVertices = new Point2D[output.ght().Count];
        i = 0;
        foreach (QueueNode vertex in output.ght())
        {
            surfaceVertices[i++] = new Point2D(vertex.eda(), vertex.edc());
        }
    }

    /// <summary>
    /// For each triangle vertex equal to edge, reverses its normal whenever it is more than 90
    /// degrees from another vertex's normal. The comparison with the second neighbour uses the
    /// normal as possibly reversed by the first. A null edge changes nothing.
    /// </summary>
    private static void fixNormalInSeam(Point3D edge, IndexTriangle tris, Point3D[] verts)
    {
        int[] iTri = tris.ToArray();
        for (int i = 0; i < 3; i++)
        {
            PointNormalUv p = (PointNormalUv)verts[iTri[i]];
            if (edge != null && (Point3D)p == edge)
            {
                for (int j = 0; j < 3; j++)
                {
                    if (j != i)
                    {
                        PointNormalUv n = (PointNormalUv)verts[iTri[j]];
                        if (Vector3D.AngleBetween(p.Normal, n.Normal) > (Math.PI / 2))
                        {
                            p.Nx = -p.Nx;
                            p.Ny = -p.Ny;
                            p.Nz = -p.Nz;
                        }
                    }
                }
            }
        }
    }

    /// <summary>
    /// Adds each polygon as a contour without its last point. Polygon 0 is passed with false in the
    /// third argument and later ones with true, along with the polygon's convexity.
    /// </summary>
    private static void addContours(ContourFitter fitter, IList<Polygon2D> polygons)
    {
        for (int c = 0; c < polygons.Count; c++)
        {
            Polygon2D polygon = polygons[c];
            int count = polygon.Points.Length;
            var nodes = new QueueNode[count - 1];
            for (int d = 0; d < count - 1; d++)
            {
                Point2D p = polygon.Points[d];
                nodes[d] = new QueueNode(p.X, p.Y);
            }
            fitter.gbf(nodes, c, c != 0, polygon.IsConvex());
        }
    }

    /// <summary>
    /// Repeatedly splits the interior edge whose two end normals differ most, as long as that angle
    /// exceeds angleTolerance and both adjacent triangles pass isWellShaped. Each split evaluates a
    /// new vertex at the edge's uv midpoint and replaces the two triangles with four. The loop runs
    /// at most (int)Math.Sqrt(vertex count) + 1 times, so 100 vertices allow 11 splits.
    /// </summary>
    private static void refineSharpEdges(ref Point3D[] vertices, ref IndexTriangle[] triangles, double scaleU, double scaleV, GSurface surface, double angleTolerance)
    {
        int passes = (int)Math.Sqrt(vertices.Length);
        bool changed;

        do
        {
            changed = false;

            // Edges are rebuilt on each pass because the previous split changed the triangles.
            Utility.GetEdgesWithoutDuplicates(triangles, vertices.Length, out LinkedList<SharedEdge>[] edges);

            double maxAngle = double.MinValue;
            SharedEdge worstEdge = null;
            int worstStart = -1;

            for (int k = 0; k < edges.Length; k++)
            {
                LinkedList<SharedEdge> list = edges[k];
                if (list.Count == 0)
                    continue;

                LinkedListNode<SharedEdge> node = list.First;
                do
                {
                    SharedEdge edge = node.Value;
                    // Dad −1 marks an edge with only one triangle, so boundary edges are never
                    // split.
                    if (edge.Dad != -1 &&
                        isWellShaped(vertices, triangles, scaleU, scaleV, edge.Mum) &&
                        isWellShaped(vertices, triangles, scaleU, scaleV, edge.Dad))
                    {
                        var start = (PointNormalUv)vertices[k];
                        var end = (PointNormalUv)vertices[edge.V2];
                        double angle = Vector3D.AngleBetween(start.Normal, end.Normal);
                        if (angle > maxAngle)
                        {
                            maxAngle = angle;
                            worstEdge = edge;
                            worstStart = k;
                        }
                    }
                    node = node.Next;
                } while (node != null);
            }

            if (worstEdge != null && maxAngle > angleTolerance)
            {
                int v1 = worstStart;
                int v2 = worstEdge.V2;
                int oppositeMum = oppositeVertex(v1, v2, triangles[worstEdge.Mum]);
                int oppositeDad = oppositeVertex(v1, v2, triangles[worstEdge.Dad]);

                int newIndex = vertices.Length;
                // Array.Resize allocates a new array, so vertices and triangles must be ref
                // parameters for the caller to see the growth.
                Array.Resize(ref vertices, newIndex + 1);

                var start = (PointNormalUv)vertices[v1];
                var end = (PointNormalUv)vertices[v2];
                Segment2D uvEdge = new Segment2D(new Point2D(start.U, start.V), new Point2D(end.U, end.V));
                Point2D mid = uvEdge.MidPoint;

                // The point and normal that lwx returns at the uv midpoint become the new vertex.
                surface.lwx(mid.X, mid.Y, out Point3D point, out Vector3D du, out Vector3D dv, out Vector3D normal);

                var newVertex = new PointNormalUv(point.X, point.Y, point.Z, mid.X, mid.Y);
                newVertex.Nx = normal.X;
                newVertex.Ny = normal.Y;
                newVertex.Nz = normal.Z;
                vertices[newIndex] = newVertex;

                int triangleCount = triangles.Length;
                Array.Resize(ref triangles, triangleCount + 2);

                // The four triangles around the new vertex reuse the Mum and Dad slots and the two
                // appended slots; setTriangle fixes each one's winding in uv.
                setTriangle(vertices, triangles, worstEdge.Mum, v1, newIndex, oppositeDad);
                setTriangle(vertices, triangles, worstEdge.Dad, oppositeDad, newIndex, v2);
                setTriangle(vertices, triangles, triangleCount, v1, oppositeMum, newIndex);
                setTriangle(vertices, triangles, triangleCount + 1, newIndex, oppositeMum, v2);

                changed = true;
            }
        } while (passes-- > 0 && changed);
    }

    /// <summary>
    /// Tests shape in scaled uv with abc / (8(s−a)(s−b)(s−c)), which equals the circumradius over
    /// twice the inradius. This is 1 for an equilateral triangle and grows as the triangle
    /// flattens. Example: sides 1, 1, 1 give s = 1.5 and 1 / (8 × 0.125) = 1. A collapsed triangle
    /// divides by zero and the comparison fails, so it counts as not well shaped.
    /// </summary>
    private static bool isWellShaped(Point3D[] vertices, IndexTriangle[] triangles, double scaleU, double scaleV, int triangleIndex)
    {
        var a = (PointNormalUv)vertices[triangles[triangleIndex].V1];
        var b = (PointNormalUv)vertices[triangles[triangleIndex].V2];
        var c = (PointNormalUv)vertices[triangles[triangleIndex].V3];

        Point2D pa = new Point2D(a.U * scaleU, a.V * scaleV);
        Point2D pb = new Point2D(b.U * scaleU, b.V * scaleV);
        Point2D pc = new Point2D(c.U * scaleU, c.V * scaleV);

        double ab = new Vector2D(pa, pb).Length;
        double bc = new Vector2D(pb, pc).Length;
        double ca = new Vector2D(pc, pa).Length;
        double s = (ab + bc + ca) / 2;

        return ab * bc * ca / (8 * (s - ab) * (s - bc) * (s - ca)) < 1000;
    }

    /// <summary>
    /// Stores the triangle with v2 and v3 swapped when its uv signed area is negative, so every
    /// triangle written here has non-negative Area2D.
    /// </summary>
    private static void setTriangle(Point3D[] vertices, IndexTriangle[] triangles, int triangleIndex, int v1, int v2, int v3)
    {
        var a = (PointNormalUv)vertices[v1];
        var b = (PointNormalUv)vertices[v2];
        var c = (PointNormalUv)vertices[v3];

        if (GTriangle.Area2D(a.U, a.V, b.U, b.V, c.U, c.V) < 0)
        {
            triangles[triangleIndex] = new IndexTriangle(v1, v3, v2);
            return;
        }
        triangles[triangleIndex] = new IndexTriangle(v1, v2, v3);
    }

    /// <summary>
    /// Returns the vertex that is neither v1 nor v2; if V1 and V2 both match, V3 is returned
    /// without being checked.
    /// </summary>
    private static int oppositeVertex(int v1, int v2, IndexTriangle triangle)
    {
        if (triangle.V1 != v1 && triangle.V1 != v2)
            return triangle.V1;
        if (triangle.V2 != v1 && triangle.V2 != v2)
            return triangle.V2;
        return triangle.V3;
    }

    /// <summary>
    /// True when every row of control points along the first Pw index is straight within tolerance;
    /// the first bent row ends the check.
    /// </summary>
    private bool areRowsDegenerate(GSurface surface, double tolerance)
    {
        for (int i = 0; i < surface.mer(); i++)
        {
            if (!isDegenerateEdge(surface, tolerance, i, true))
                return false;
        }
        return true;
    }

    /// <summary>
    /// The same test for every column along the second Pw index.
    /// </summary>
    private bool areColumnsDegenerate(GSurface surface, double tolerance)
    {
        for (int i = 0; i < surface.meq(); i++)
        {
            if (!isDegenerateEdge(surface, tolerance, i, false))
                return false;
        }
        return true;
    }

    /// <summary>
    /// Evaluates the surface at a triangulation vertex once and caches the resulting PointNormalUv
    /// in vertices. uv values are divided by the scales to get parameters. Returns the normal, or
    /// null when du or dv is 1e-12 long or shorter; the vertex still stores that normal.
    /// </summary>
    private Vector3D evaluateVertex(int index, IList<Point2D> uvs, IList<Point3D> vertices, GSurface surface, double scaleU, double scaleV)
    {
        // A cached vertex returns its stored normal.
        if (vertices[index] != null)
            return ((PointNormalUv)vertices[index]).Normal;

        Point2D uv = uvs[index];
        double u = uv.X / scaleU;
        double v = uv.Y / scaleV;
        double evalV = v;

        Point3D point;
        Vector3D du, dv, normal;

        // Cones and spheres take the normal at a V moved by 0.1 percent of the V domain, down when
        // topEdge is set and up when bottomEdge is set, while the position is evaluated at the
        // exact v.
        if (surface is GConicalSurface || surface is GSphericalSurface)
        {
            if (surface.topEdge != null)
                evalV -= surface.DomainV.Length * 0.001;
            else if (surface.bottomEdge != null)
                evalV += surface.DomainV.Length * 0.001;

            surface.lwx(u, evalV, out point, out du, out dv, out normal);
            point = surface.Evaluate(u, v);
        }
        else
        {
            surface.lwx(u, v, out point, out du, out dv, out normal);
        }

        var vertex = new PointNormalUv(point.X, point.Y, point.Z, u, v);
        vertex.Nx = normal.X;
        vertex.Ny = normal.Y;
        vertex.Nz = normal.Z;
        vertices[index] = vertex;

        if (du.Length > 1e-12 && dv.Length > 1e-12)
            return normal;

        return null;
    }

    /// <summary>
    /// Triangulates a planar surface straight from its trim polygons in parameter space. It removes
    /// repeated outer points, merges circular holes that touch the outer loop into it, and turns
    /// every polygon with at least four points into a contour. Each uv vertex maps to PointAt with
    /// the plane normal; when the outer loop is clockwise, the normal is reversed along with the
    /// triangle winding.
    /// </summary>
    public void TessellatePlanar(GPlanarSurface surface, double[] refineTriangles, double maxEdgeLength, IList<Polygon2D> trimPolygons, out GMesh mesh)
    {
        try
        {
            // Fewer than four outer points yields an empty mesh.
            if (trimPolygons[0].Points.Length < 4)
            {
                mesh = new GMesh(new Point3D[0], new IndexTriangle[0]);
                return;
            }

            var extraTriangles = new List<IndexTriangle>();
            removeRepeatedPoints(trimPolygons[0], extraTriangles);

            var polygons = new List<Polygon2D>(trimPolygons);

            if (polygons.Count > 1)
            {
                List<int> holeIndices = Utility.FindCircleHoleIndices(surface, surface.Trimming.ContourList);
                if (holeIndices.Count > 0)
                {
                    var outer = new List<Point2D>(polygons[0].Points);
                    bool merged = false;
                    // Holes are processed from the end of the index list, so each RemoveAt leaves
                    // lower positions unchanged.
                    for (int i = holeIndices.Count - 1; i >= 0; i--)
                    {
                        var hole = new List<Point2D>(trimPolygons[holeIndices[i]].Points);
                        var joined = mergeTouchingHole(outer, hole, extraTriangles);
                        if (joined != null)
                        {
                            merged = true;
                            outer = joined;
                            polygons[0] = new Polygon2D(joined);
                            polygons.RemoveAt(holeIndices[i]);
                        }
                    }
                    trimPolygons = polygons.ToArray();
                    // A merge can leave repeated points, so the outer loop is cleaned again.
                    if (merged)
                        removeRepeatedPoints(trimPolygons[0], extraTriangles);
                }
            }

            // Orientation is read once; it decides both the normal's sign and whether triangles
            // are flipped.
            bool isClockwise = trimPolygons[0].IsOrientedClockwise();

            var fitter = new ContourFitter(trimPolygons[0].Points.Length, refineTriangles != null);
            for (int i = 0; i < trimPolygons.Count; i++)
            {
                Polygon2D polygon = trimPolygons[i];
                // Polygons with fewer than four points are skipped. Contour ids start at 1, and i
                // > 0 is passed as the second argument.
                if (polygon.Points.Length >= 4)
                    fitter.fit(Utility.BuildContour(polygon.Points, i + 1, null), i > 0);
            }

            triangulateSurfaceMesh(fitter, refineTriangles, maxEdgeLength, out Point2D[] uvs, out IndexTriangle[] triangles);

            var vertices = new Point3D[uvs.Length];
            var normal = (Vector3D)surface.Plane.AxisZ.Clone();
            if (isClockwise)
                normal.Negate();

            for (int i = 0; i < uvs.Length; i++)
            {
                Point3D point = surface.PointAt(uvs[i].X, uvs[i].Y);
                var vertex = new PointNormalUv(point.X, point.Y, point.Z, uvs[i].X, uvs[i].Y);
                vertex.Nx = normal.X;
                vertex.Ny = normal.Y;
                vertex.Nz = normal.Z;
                vertices[i] = vertex;
            }

            if (isClockwise)
                Utility.FlipTriangles(triangles);

            // A triangle index outside the vertex array yields an empty mesh.
            foreach (IndexTriangle tri in triangles)
            {
                int count = vertices.Length;
                if (tri.V1 >= count || tri.V2 >= count || tri.V3 >= count)
                {
                    mesh = new GMesh(new Point3D[0], new IndexTriangle[0]);
                    return;
                }
            }

            mesh = new GMesh(vertices.Length, triangles.Length, GMesh.natureType.Smooth);
            mesh.Vertices = vertices;
            mesh.Triangles = triangles;
        }
        catch (Exception)
        {
            mesh = new GMesh(new Point3D[0], new IndexTriangle[0]);
        }
    }

    /// <summary>
    /// Rewrites polygon.Points, keeping the first occurrence of each point and closing with the
    /// first point, and adds an IndexTriangle to triangles for each repeat. Example: A, B, C, B, D,
    /// A keeps A, B, C, D and closes with A; the repeated B at position 3 adds (2, 1, 3).
    /// </summary>
    private void removeRepeatedPoints(Polygon2D polygon, List<IndexTriangle> triangles)
    {
        var unique = new List<Point2D>(polygon.Points.Length);
        for (int i = 0; i < polygon.Points.Length - 1; i++)
        {
            Point2D p = polygon.Points[i];
            // IndexOf compares points with the point type's Equals.
            int found = unique.IndexOf(p);
            if (found == -1)
                unique.Add(p);
            else if (i < polygon.Points.Length - 2)
                triangles.Add(new IndexTriangle(unique.Count - 1, found, unique.Count));
            else
                triangles.Add(new IndexTriangle(unique.Count - 1, found, 0));
        }
        unique.Add(polygon.Points.First());
        polygon.Points = unique.ToArray();
    }

    /// <summary>
    /// Splices a hole into the outer loop when the hole touches it at exactly one point. A hole
    /// point within 1e-12 of an outer segment counts as a touch, except at the very start of
    /// segment 0 and at the point of the previous touch; a second touch returns null. The hole's
    /// other points go in after that segment's start, in an order set by the hole's orientation.
    /// </summary>
    private List<Point2D> mergeTouchingHole(List<Point2D> outer, List<Point2D> hole, List<IndexTriangle> triangles)
    {
        var result = new List<Point2D>(outer);
        int touches = 0;
        Point2D lastTouch = null;

        for (int e = 0; e < hole.Count; e++)
        {
            Point2D holePoint = hole[e];
            for (int g = 0; g < outer.Count - 1; g++)
            {
                Segment2D seg = new Segment2D(outer[g], outer[g + 1]);
                double t = seg.ClosestPointTo(holePoint);
                Point2D closest = seg.PointAt(t);

                if (holePoint.DistanceTo(closest) >= 1e-12)
                    continue;
                if (g == 0 && t <= 2.220446049250313e-16)
                    continue;
                if (lastTouch != null && holePoint.DistanceTo(lastTouch) < 1e-12)
                    continue;

                lastTouch = seg.PointAt(t);
                touches++;
                if (touches > 1)
                    return null;

                int inserted = 0;
                // For a clockwise hole, the points after e go in first, then points 0 to e − 1.
                // Example: hole H0, H1, H2, H3, H0 touching at e = 1 inserts H2, H3, H0, H0.
                if (Utility.IsOrientedClockwise(hole))
                {
                    if (e != hole.Count - 1)
                    {
                        for (int k = e + 1; k < hole.Count; k++)
                        {
                            result.Insert(g + 1 + inserted, hole[k]);
                            inserted++;
                        }
                    }
                    for (int k = 0; k < e; k++)
                    {
                        result.Insert(g + 1 + inserted, hole[k]);
                        inserted++;
                    }
                }
                else
                {
                    // Otherwise the points from e down to 0 go in, then those from Count − 2 down
                    // to e. Example: the same hole with e = 1 inserts H1, H0, H3, H2, H1.
                    for (int k = e; k >= 0; k--)
                    {
                        result.Insert(g + 1 + inserted, hole[k]);
                        inserted++;
                    }
                    if (e != hole.Count - 1)
                    {
                        for (int k = hole.Count - 2; k >= e; k--)
                        {
                            result.Insert(g + 1 + inserted, hole[k]);
                            inserted++;
                        }
                    }
                }
            }
        }

        // null means no touching point was found.
        return touches > 0 ? result : null;
    }

    private static void createSphericalMesh(GSurface surface, double scaleU, double scaleV, List<Segment2D> vSegments, List<Segment2D> hSegments, IMeshInput input, Polygon2D[] polygons, IList<IGCurve> trimCurves, int divisionsU, int divisionsV, bool isConvex, bool isTrimmed)
    {
        int x = 1;
        int y = 1;

        if (!(surface is GToroidalSurface) && polygons[0].Points.Length == 5)
        {
            if (Utility.Compare(polygons[0].Size.X, surface.DomainU.Length * scaleU) == 0 && Utility.Compare(polygons[0].Size.Y, surface.DomainV.Length * scaleV) == 0)
            {
                x = 0;
                y = 0;
            }
        }

        // su holds node indices, and −1 marks a grid position without a node.
        int[,] su = new int[divisionsU + 1, divisionsV + 1];

        for (int col = y; col <= divisionsV - y; col++)
        {
            for (int row = x; row <= divisionsU - x; row++)
            {
                su[row, col] = -1;
                Point3D point = new Point3D(surface.DomainU.ParameterAt((double)row / (divisionsU - x)) * scaleU, surface.DomainV.ParameterAt((double)col / (divisionsV - y)) * scaleV);
                bool isOnTrim = false;
                foreach (var vSeg in vSegments)
                {
                    // Segment coordinates are unscaled, so they are multiplied by the scale before
                    // comparing, with the scaled domain length as the reference.
                    if (Utility.AreEqual(point.X, vSeg.P0.X * scaleU, surface.DomainU.Length * scaleU))
                        isOnTrim = true;
                }
                if (!isOnTrim)
                {
                    foreach (var hSeg in hSegments)
                    {
                        if (Utility.AreEqual(point.Y, hSeg.P0.Y * scaleV, surface.DomainV.Length * scaleV))
                            isOnTrim = true;
                    }

                    if (!isOnTrim)
                    {
                        if (isTrimmed)
                        {
                            if (Utility.PointInPolygon((Point2D)point, polygons))
                            {
                                su[row, col] = input.fle().Count;
                                input.fle().Add(new QueueNode(point.X, point.Y));
                            }
                        }
                        else
                        {
                            su[row, col] = input.fle().Count;
                            input.fle().Add(new QueueNode(point.X, point.Y));
                        }
                    }
                }
            }
        }

        // Edges are clipped against the trims only for non-convex or trimmed input.
        bool checkTrim = !isConvex || isTrimmed;

        for (int n = y; n <= divisionsV - y - 1; n++)
        {
            for (int r = x; r <= divisionsU - x - 1; r++)
            {
                int c = r;
                int cp = r + 1;
                int rw = n;
                int rp = n + 1;

                // Each position links to its right and upper neighbours when both have nodes.
                if (su[c, rw] != -1 && su[cp, rw] != -1)
                    addGridEdge(input, polygons, su[c, rw], su[cp, rw], checkTrim);

                if (su[c, rw] != -1 && su[c, rp] != -1)
                    addGridEdge(input, polygons, su[c, rw], su[c, rp], checkTrim);
            }
        }
    }

    /// <summary>
    /// Adds a constraint between two existing nodes, unless checkTrim is set and the segment
    /// intersects any polygon.
    /// </summary>
    private static void addGridEdge(IMeshInput input, Polygon2D[] polygons, int from, int to, bool checkTrim)
    {
        if (checkTrim)
        {
            var start = new Point2D(input.fle()[from].eda(), input.fle()[from].edc());
            var end = new Point2D(input.fle()[to].eda(), input.fle()[to].edc());
            var edge = new Segment2D(start, end);
            foreach (Polygon2D polygon in polygons)
            {
                if (polygon.Intersect(edge))
                    return;
            }
        }
        input.gaz().Add(new EdgeConstraint(input.fle()[from], input.fle()[to]));
    }

    /// <summary>
    /// Adds points along trim polygon edges that come from trim curves, so that the triangulation
    /// follows the 3D edge. At a pole edge it spaces points evenly; at a seam it projects the
    /// curve's 3D vertices at constant V or U; otherwise it projects them via
    /// onTrimmingAdjustments. Inserted points are written back into the polygon and skipped by
    /// advancing node.
    /// </summary>
    internal static void ApplyTrimCurveSplits(GSurface surface, IList<Polygon2D> trms, IList<IGCurve> iTrims, double scaleU, double scaleV, double[] refineTriangles)
    {
        foreach (Polygon2D trimPolygon in trms)
        {
            var localVertices = new List<Point2D>(trimPolygon.Points);

            for (int node = 0; node < trimPolygon.Points.Length - 1; node++)
            {
                GSurface.PolygonPoint polyPoint = (GSurface.PolygonPoint)trimPolygon.Points[node];
                GSurface.PolygonPoint nextPolyPoint = (GSurface.PolygonPoint)trimPolygon.Points[node + 1];

                // Points not taken from a trim curve have TrimCurveIndex −1 and are left as they
                // are.
                if (polyPoint.TrimCurveIndex == -1)
                    continue;

                var uses = new Segment2D(polyPoint, nextPolyPoint);

                GTrimCurve trimCurve = GetCurveFromPolyPoint(iTrims, polyPoint);

                if (trimCurve.dontEnrich)
                    continue;

                // Without refinement, only linear trim curves whose Edge is not a line go on.
                if (!(refineTriangles != null || trimCurve.IsLinear(1e-12, out Segment3D linearEdge) && !Utility.IsLine(trimCurve.Edge)))
                    continue;

                // Apart from cones, the edge must carry tempDropLoopsVertices with a length other
                // than 1.
                if (!(surface is GConicalSurface || ((GEntity)trimCurve.Edge).tempDropLoopsVertices != null && ((GEntity)trimCurve.Edge).tempDropLoopsVertices.Length != 1))
                    continue;

                IGCurve genCurve = trimCurve.Edge;
                Point3D[] edgeVertices = ((GEntity)genCurve).tempDropLoopsVertices;

                double curveTolerance = GSurface.mej(GSurface.mei(new IGCurve[] { genCurve }));

                var applyFor = false;

                var yDifference = Math.Abs(uses.P1.Y - uses.P0.Y);
                var xDifference = Math.Abs(uses.P1.X - uses.P0.X);

                // v1 is true when the edge keeps a constant V within relative tolerance, or when a
                // circle edge spans more in U than in V.
                bool v1 = !(genCurve is GCircle) || !(xDifference > yDifference)
                            ? Utility.AreRelativelyEqualTol3(uses.P0.Y, uses.P1.Y, surface.DomainV.Length * scaleV)
                            : true;

                // onBottom and onTop compare the edge start with the low and high ends of the
                // scaled V domain.
                bool onBottom = Utility.AreRelativelyEqualTol6(uses.P0.Y, surface.DomainV.Low * scaleV, surface.DomainV.Length * scaleV);
                bool onTop = Utility.AreRelativelyEqualTol6(uses.P0.Y, surface.DomainV.High * scaleV, surface.DomainV.Length * scaleV);

                if (v1)
                {
                    if (onTop && surface.topEdge != null || onBottom && surface.bottomEdge != null)
                    {
                        // ad 11 inserts 9 points at 0.1 to 0.9 along the edge; ad 2, used with
                        // refinement, gives an empty array and inserts nothing.
                        int ad = refineTriangles != null ? 2 : 11;
                        Point2D[] tmp = new Point2D[ad - 2];

                        for (int aPt = 1; aPt < ad - 1; aPt++)
                        {
                            Point2D pt = uses.PointAt(aPt / (ad - 1.0));
                            tmp[aPt - 1] = new Point2D(pt.X, pt.Y);
                        }
                        if (tmp.Length > 0)
                        {
                            localVertices.InsertRange(node + 1, tmp);
                            trimPolygon.Points = localVertices.ToArray();
                            // Skipping the inserted points keeps the loop on the original edges,
                            // and localVertices and trimPolygon.Points stay in step.
                            node += tmp.Length;
                            applyFor = true;
                        }
                    }
                }

                bool x1 = onBottom || onTop;

                // On a V seam, a constant-V boundary edge from a non-line curve has its 3D
                // vertices projected at the edge's V.
                if (surface.SeamV != null && v1 && x1 && !Utility.IsLine(genCurve))
                {
                    Point2D[] tmp = projectAtConstantV(surface, edgeVertices, uses, polyPoint, uses.P0.Y, curveTolerance, scaleU, scaleV);
                    if (tmp.Length > 0)
                    {
                        localVertices.InsertRange(node + 1, tmp);
                        trimPolygon.Points = localVertices.ToArray();
                        node += tmp.Length;
                        applyFor = true;
                    }
                }

                // turn and ful are the U counterparts of v1 and of the boundary test.
                var turn = !(genCurve is GCircle) || !(yDifference > xDifference)
                                ? Utility.AreRelativelyEqualTol3(uses.P0.X, uses.P1.X, surface.DomainU.Length * scaleU)
                                : true;
                var ful = Utility.AreRelativelyEqualTol6(uses.P0.X, surface.DomainU.Low * scaleU, surface.DomainU.Length * scaleU) ||
                          Utility.AreRelativelyEqualTol6(uses.P0.X, surface.DomainU.High * scaleU, surface.DomainU.Length * scaleU);
                // The U seam case runs only if nothing has been applied yet; for a line edge
                // without refinement it just marks the edge as handled.
                if (surface.SeamU != null && turn && ful && !applyFor)
                {
                    if (refineTriangles != null || !Utility.IsLine(genCurve))
                    {
                        Point2D[] tmpU = projectAtConstantU(surface, edgeVertices, uses, polyPoint, uses.P0.X, curveTolerance, scaleU, scaleV);
                        if (tmpU.Length > 0)
                        {
                            localVertices.InsertRange(node + 1, tmpU);
                            trimPolygon.Points = localVertices.ToArray();
                            node += tmpU.Length;
                            applyFor = true;
                        }
                    }
                    else
                    {
                        applyFor = true;
                    }
                }

                // Remaining constant-V or constant-U edges get points from onTrimmingAdjustments;
                // other edges advance node by edgeVertices.Length − 2 without inserting anything.
                if (!applyFor)
                {
                    if (v1 || turn)
                    {
                        Point2D[] tmp = onTrimmingAdjustments(surface, edgeVertices, uses, polyPoint, curveTolerance, v1, scaleU, scaleV);

                        if (tmp.Length > 0)
                        {
                            localVertices.InsertRange(node + 1, tmp);
                            trimPolygon.Points = localVertices.ToArray();
                            node += tmp.Length;
                        }
                    }
                    else
                    {
                        node += edgeVertices.Length - 2;
                    }
                }
            }
        }
    }

    /// <summary>
    /// Linear search over every individual curve for a matching Index; returns null when none
    /// matches.
    /// </summary>
    private static GTrimCurve GetCurveFromPolyPoint(IList<IGCurve> iTrims, GSurface.PolygonPoint ppOnTrimming)
    {
        foreach (IGCurve trim in iTrims)
        {
            foreach (GTrimCurve gtrim in trim.GetIndividualCurves())
            {
                int index = gtrim.Index;
                if (index > -1 && index == ppOnTrimming.TrimCurveIndex)
                    return gtrim;
            }
        }
        return null;
    }

    /// <summary>
    /// Projects the interior 3D edge vertices to uv, pins one coordinate to the edge start (V if
    /// sameOfFinalU, else U), and keeps only points strictly inside the edge. tolU and tolV act as
    /// scales here: dividing by them gives parameters, multiplying gives triangulation coordinates.
    /// </summary>
    private static Point2D[] onTrimmingAdjustments(GSurface surface, Point3D[] verts, Segment2D seg, GSurface.PolygonPoint ptOnTrimming, double tolerance, bool sameOfFinalU, double tolU, double tolV)
    {
        Point2D p;
        int i;
        double ui, vi;
        bool found, isInside;
        int steps = verts.Length;
        var tmp = new List<Point2D>(steps);

        var stepModel_u = ptOnTrimming.X / tolU;
        var stepModel_v = ptOnTrimming.Y / tolV;

        Vector2D localNormal = null;
        bool useLocalSearch = shouldUseInversion(surface);

        for (i = 1; i < steps - 1; i++)
        {
            if (useLocalSearch)
            {
                ui = stepModel_u;
                vi = stepModel_v;
                // mcs starts from the previous result; a failure, or an offset above tolerance,
                // falls back to PointInversion.
                found = surface.mcs(verts[i], ref ui, ref vi, false, out Vector3D offset, out Vector3D du, out Vector3D dv, out localNormal);
                if (!found || offset.Length > tolerance)
                {
                    found = surface.PointInversion(verts[i], tolerance, out ui, out vi);
                }
            }
            else
            {
                found = surface.PointInversion(verts[i], tolerance, out ui, out vi);
            }

            if (sameOfFinalU)
            {
                vi = ptOnTrimming.Y / tolV;
            }
            else
            {
                ui = ptOnTrimming.X / tolU;
            }

            p = new Point2D(ui * tolU, vi * tolV);
            isInside = isInsideSegment(seg.Project(p));
            // If the point is still not found, a PointInversion overload that also reports
            // localNormal gives another candidate.
            if (!found)
            {
                surface.PointInversion(verts[i], tolerance, out ui, out vi, out localNormal);
                if (sameOfFinalU)
                {
                    vi = ptOnTrimming.Y / tolV;
                }
                else
                {
                    ui = ptOnTrimming.X / tolU;
                }
                p = new Point2D(ui * tolU, vi * tolV);
                isInside = isInsideSegment(seg.Project(p));
            }
            // The next vertex starts from this one's result, including the pinned coordinate.
            stepModel_u = ui;
            stepModel_v = vi;
            if (!isInside)
            {
                continue;
            }

            if (localNormal != null)
            {
                localNormal.Normalize();
                // A local direction more than 30 degrees off the edge tangent triggers one more
                // PointInversion, and the point is dropped if that result falls outside the edge.
                if (Vector2D.AngleBetween(seg.Tan(), localNormal) > (Math.PI / 6))
                {
                    surface.PointInversion(verts[i], tolerance, out ui, out vi, out localNormal);
                    if (sameOfFinalU)
                    {
                        vi = ptOnTrimming.Y / tolV;
                    }
                    else
                    {
                        ui = ptOnTrimming.X / tolU;
                    }
                    p = new Point2D(ui * tolU, vi * tolV);
                    isInside = isInsideSegment(seg.Project(p));
                    if (!isInside)
                    {
                        continue;
                    }
                }
            }

            tmp.Add(p);
        }

        // Utility.RemoveDuplicates runs only when at least two points were collected.
        if (tmp.Count > 1)
            tmp = new List<Point2D>(Utility.RemoveDuplicates(tmp));

        return tmp.ToArray();
    }

    /// <summary>
    /// True for exact GSurface instances and for non-orthogonal tabulated surfaces; callers then
    /// try mcs from the previous result before PointInversion.
    /// </summary>
    private static bool shouldUseInversion(GSurface surface)
    {
        return surface.GetType() == typeof(GSurface) || (surface.GetType() == typeof(GTabulatedSurface) && !((GTabulatedSurface)surface).IsOrthogonal());
    }

    /// <summary>
    /// An open interval on the segment parameter, so points at or very near either end, which the
    /// polygon already holds, are not added again.
    /// </summary>
    private static bool isInsideSegment(double a)
    {
        return a > 1e-12 && a < 0.999999999999;
    }

    /// <summary>
    /// A simpler variant of onTrimmingAdjustments without the direction check. Every projected
    /// point gets v pinned to constantValue / tolV, and only points strictly inside seg are kept.
    /// </summary>
    private static Point2D[] projectAtConstantV(GSurface surface, Point3D[] verts, Segment2D seg, GSurface.PolygonPoint ptOnTrimming, double constantValue, double tolerance, double tolU, double tolV)
    {
        int steps = verts.Length;
        var points = new List<Point2D>(steps);

        double stepModel_u = ptOnTrimming.X / tolU;
        double stepModel_v = ptOnTrimming.Y / tolV;

        Point2D p;

        var processLiner = shouldUseInversion(surface);

        for (var i = 1; i < steps - 1; i++)
        {
            double u, v;
            if (processLiner)
            {
                u = stepModel_u;
                v = stepModel_v;
                if (!surface.mcs(verts[i], ref u, ref v, false, out Vector3D offset, out Vector3D du, out Vector3D dv, out Vector2D localNormal) || offset.Length > tolerance)
                {
                    surface.PointInversion(verts[i], tolerance, out u, out v);
                }
            }
            else
            {
                surface.PointInversion(verts[i], tolerance, out u, out v);
            }

            v = constantValue / tolV;
            stepModel_u = u;
            stepModel_v = v;

            p = new Point2D(u * tolU, v * tolV);
            if (isInsideSegment(seg.Project(p)))
                points.Add(p);
        }

        return points.ToArray();
    }
    /// <summary>
    /// The U counterpart: u is pinned to constantValue / tolU.
    /// </summary>
    private static Point2D[] projectAtConstantU(GSurface surface, Point3D[] verts, Segment2D seg, GSurface.PolygonPoint ptOnTrimming, double constantValue, double tolerance, double tolU, double tolV)
    {
        int steps = verts.Length;
        var points = new List<Point2D>(steps);

        double stepModel_u = ptOnTrimming.X / tolU;
        double stepModel_v = ptOnTrimming.Y / tolV;

        Point2D p;

        var processLiner = shouldUseInversion(surface);

        for (int i = 1; i < steps - 1; i++)
        {
            double u, v;
            if (processLiner)
            {
                u = stepModel_u;
                v = stepModel_v;
                if (!surface.mcs(verts[i], ref u, ref v, false, out Vector3D offset, out Vector3D du, out Vector3D dv, out Vector2D localNormal) || offset.Length > tolerance)
                {
                    surface.PointInversion(verts[i], tolerance, out u, out v);
                }
            }
            else
            {
                surface.PointInversion(verts[i], tolerance, out u, out v);
            }

            u = constantValue / tolU;
            stepModel_u = u;
            stepModel_v = v;

            p = new Point2D(u * tolU, v * tolV);
            if (isInsideSegment(seg.Project(p)))
                points.Add(p);
        }
        return points.ToArray();
    }


    /// <summary>
    /// Appends a PointNormalUv at the Euclidean position of control point Pw[u, v], with the given
    /// parameters as its uv, and returns its index. The normal is left unset, and the position
    /// comes from the control net rather than from evaluating the surface.
    /// </summary>
    private int addVertex(GSurface rootNode, int u, int v, double paramU, double paramV, IList<Point3D> vertexes)
    {
        var index = vertexes.Count;
        var pt = rootNode.Pw[u, v].Euclid;

        var newVertex = new PointNormalUv(pt.X, pt.Y, pt.Z, paramU, paramV);
        vertexes.Add(newVertex);
        return index;
    }
    #endregion
}
