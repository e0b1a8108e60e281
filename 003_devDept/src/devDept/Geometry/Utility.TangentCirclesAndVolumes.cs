/*
 * Finds circles of a given radius tangent to two coplanar circles, lines tangent to a circle from
 * a point, tetrahedron-based solid volumes, and triangulations of planar faces. The tangent-circle
 * solver sorts the two circles by radius and center distance into concentric, separate, externally
 * touching, intersecting, internally touching or nested cases. In each case it compares the
 * requested radius against limit radii, and each branch fills result slots either directly or
 * through GetOrderedTangentCircles and GetIntersectionTangentCircles. Those helpers offset both
 * circles with TryOffsetCircle and intersect the offsets, so every intersection point is a valid
 * tangent-circle center. The face builders rotate the loop plane onto XY before triangulating, and
 * FindOuterLoopIndex uses an even-odd point-in-loop test.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using devDept.Eyeshot;
using devDept.Geometry.Entities;

namespace devDept.Geometry
{
    public partial class Utility
    {
        /// <summary>
        /// Returns how many tangent circles of the given radius were found and puts them in result;
        /// some slots can stay null, and which slots are filled depends on the branch taken.
        /// externalMode limits the search to circles that touch both inputs the same way (mode
        /// pairs 1,1, 2,2 or 3,3); otherwise mixed pairs are used. scale returns the larger of the
        /// big radius and the center distance, and it sets the tolerance.
        /// </summary>
        private static int ComputeTangentCircles(GCircle first,GCircle second,double radius,bool externalMode,out GCircle[] result,out double scale)
        {
            // Both circles must lie in one plane, checked with an absolute tolerance of 0.1. Every
            // later construction works inside first's plane.
            if(!first.IsInPlane(second.Plane,0.1))
            {
                throw new devDept.Eyeshot.EyeshotException(StringLookup.cvd(894741543));
            }
            GCircle[] tangents;
            double tol;
            Vector3D axis;
            double lowerLimit;
            // When the radii are equal, second is treated as the large circle, so direction and
            // the ordered helpers follow that choice.
            bool firstIsLarger=first.Radius>second.Radius;
            double smallRadius,upperLimit,largeRadius;
            Vector3D direction;
            double centerDistance,radiusA;
            Point3D smallCenter;
            double radiusB;
            Point3D tangentCenter,largeCenter,concentricCenter;
            GCircle[] otherTangents;
            int count;
            GCircle largeCircle=firstIsLarger?first:second;
            Point3D coincidentCenter;
            double middleLimit;
            Point3D minCenter,midCenter,boundaryCenter,maxCenter;
            GCircle smallCircle=firstIsLarger?second:first;
            largeRadius=largeCircle.Radius;
            smallRadius=smallCircle.Radius;
            radiusA=first.Radius;
            radiusB=second.Radius;
            largeCenter=(Point3D)largeCircle.Center.Clone();
            smallCenter=(Point3D)smallCircle.Center.Clone();
            Vector3D startDirection;
            Point3D outerTouchCenter,farCenter,nearCenter,oppositeCenter,tangentPointCenter,innerCenter,outerCenter;
            Plane circlePlane;
            Point3D centerA=first.Center;
            Vector3D centerLineDirection;
            bool equalRadii;
            double halfDifference,halfSum,radiusDifference;
            Point3D smallSideCenter,largeSideCenter;
            double maxLimit;
            Point3D centerB=second.Center;
            centerDistance=smallCenter.DistanceTo(largeCenter);
            Point3D startPoint=(Point3D)first.StartPoint.Clone();
            GLine centerLine=new GLine((Point3D)centerA.Clone(),(Point3D)centerB.Clone());
            centerLineDirection=centerLine.StartTangent;
            centerLineDirection.Normalize();
            // Unit vector from the large circle's center to the small one's. Offsets such as
            // smallCenter + k*direction move away from the large center when k is positive.
            direction=new Vector3D((Point3D)largeCircle.Center.Clone(),(Point3D)smallCircle.Center.Clone());
            direction.Normalize();
            // Example: radii 2 and 5 with centers 3 apart give scale 5, so every Compare below
            // works within 5*RelativeTolerance.
            scale=Math.Max(largeRadius,centerDistance);
            tol=scale*RelativeTolerance;
            equalRadii=Compare(tol,radiusA,radiusB)==0;
            Plane concentricPlane;
            // Concentric circles. The code reads Compare's -1/0/1 as below, equal or above within
            // tol. Only a ring-shaped solution set exists, and the single circle returned is
            // placed toward first's start point.
            if(Point3D.Distance(first.Center,second.Center)<tol)
            {
                startDirection=new Vector3D(smallCenter,startPoint);
                startDirection.Normalize();
                result=new GCircle[1];
                // Concentric circles have no tangent circle that touches both the same way, so
                // external mode finds nothing.
                if(externalMode)
                {
                    return 0;
                }
                // With radii 3 and 1, halfDifference is 1: a circle of radius 1 centered 2 from
                // the common center touches the small circle outside and the large one inside.
                // halfSum is 2: a circle centered 1 away encloses the small circle and sits inside
                // the large one.
                halfDifference=0.5*(largeRadius-smallRadius);
                halfSum=0.5*(largeRadius+smallRadius);
                concentricCenter=null;
                if(Compare(tol,halfDifference,radius)==0)
                {
                    concentricCenter=smallCenter+(halfDifference+smallRadius)*startDirection;
                }
                else if(Compare(tol,halfSum,radius)==0)
                {
                    concentricCenter=smallCenter+(halfSum-smallRadius)*startDirection;
                }
                if(concentricCenter!=(Point3D)null)
                {
                    // The plane's X axis runs from the new center toward first's center, flipped
                    // when first is the large circle. The plane's Y axis is the cross product of
                    // first's normal with that axis.
                    axis=!firstIsLarger?new Vector3D((Point3D)concentricCenter.Clone(),(Point3D)first.Center.Clone()):new Vector3D((Point3D)first.Center.Clone(),(Point3D)concentricCenter.Clone());
                    concentricPlane=new Plane(concentricCenter,axis,Vector3D.Cross(first.Plane.AxisZ,axis));
                    result[0]=new GCircle(concentricPlane,concentricCenter,radius);
                    return 1;
                }
                return 0;
            }
            Plane outerTouchPlane,farPlane,nearPlane,oppositePlane;
            // Separate circles, where the center distance exceeds the sum of the radii.
            if(Compare(tol,radiusA+radiusB,centerDistance)==-1)
            {
                if(externalMode)
                {
                    result=new GCircle[4];
                    // Example: rA=1, rB=2, d=5 give lowerLimit 1 and upperLimit 4. Radius 0.5
                    // gives no circle. Radius 1 gives one circle centered at A +
                    // 2*centerLineDirection, 2 from A and 3 from B. Radius 3 gives the two
                    // mode-1,1 circles. Radius 4 adds a third circle enclosing both. Any larger
                    // radius gives four.
                    lowerLimit=0.5*(centerDistance-radiusA-radiusB);
                    upperLimit=0.5*(centerDistance+radiusA+radiusB);
                    if(Compare(tol,radius,lowerLimit)==-1)
                    {
                        return 0;
                    }
                    if(Compare(tol,radius,lowerLimit)==0)
                    {
                        // The single circle sits in the gap on the center line, at rA + radius
                        // from first's center along the line toward second.
                        outerTouchCenter=centerA+(radiusA+radius)*centerLineDirection;
                        axis=new Vector3D((Point3D)outerTouchCenter.Clone(),(Point3D)first.Center.Clone());
                        outerTouchPlane=new Plane(outerTouchCenter,axis,Vector3D.Cross(first.Plane.AxisZ,axis));
                        result[0]=new GCircle(outerTouchPlane,outerTouchCenter,radius);
                        return 1;
                    }
                    if(Compare(tol,radius,upperLimit)==-1)
                    {
                        GetIntersectionTangentCircles(first,second,radius,1,1,out tangents);
                        result[0]=tangents[0];
                        result[1]=tangents[1];
                        return 2;
                    }
                    if(Compare(tol,radius,upperLimit)==0)
                    {
                        // farCenter lies (upperLimit - largeRadius) beyond the large center toward
                        // the small one. With the numbers above it is 2 from the large center and
                        // 3 from the small one, so it encloses both circles.
                        farCenter=largeCenter-(largeRadius-upperLimit)*direction;
                        axis=new Vector3D((Point3D)farCenter.Clone(),(Point3D)first.Center.Clone());
                        farPlane=new Plane(farCenter,axis,Vector3D.Cross(first.Plane.AxisZ,axis));
                        GetIntersectionTangentCircles(first,second,radius,1,1,out tangents);
                        result[0]=tangents[0];
                        result[1]=tangents[1];
                        result[2]=new GCircle(farPlane,farCenter,radius);
                        return 3;
                    }
                    // Above upperLimit there are two circles outside both inputs (mode 1,1) and
                    // two enclosing both (mode 2,2).
                    GetIntersectionTangentCircles(first,second,radius,1,1,out tangents);
                    result[0]=tangents[0];
                    result[1]=tangents[1];
                    GetIntersectionTangentCircles(first,second,radius,2,2,out tangents);
                    result[2]=tangents[0];
                    result[3]=tangents[1];
                    return 4;
                }
                // Mixed tangency for separate circles: the solution encloses one input and touches
                // the other from outside.
                result=new GCircle[4];
                radiusDifference=Math.Abs(radiusA-radiusB);
                // With rA=1, rB=2, d=5, radiusDifference is 1, which gives lowerLimit 2 and
                // upperLimit 3.
                lowerLimit=0.5*(centerDistance-radiusDifference);
                upperLimit=0.5*(centerDistance+radiusDifference);
                if(Compare(tol,radius,lowerLimit)==-1)
                {
                    return 0;
                }
                if(Compare(tol,radius,lowerLimit)==0)
                {
                    // nearCenter lies smallRadius - radius from the small center, moving toward
                    // the large one. With the example it is 1 from the small center (enclosing it)
                    // and 4 from the large center (touching it outside). The circle uses
                    // lowerLimit, which equals radius within tol on this branch.
                    nearCenter=smallCenter+(smallRadius-radius)*direction;
                    axis=new Vector3D((Point3D)nearCenter.Clone(),(Point3D)first.Center.Clone());
                    nearPlane=new Plane(nearCenter,axis,Vector3D.Cross(first.Plane.AxisZ,axis));
                    result[0]=new GCircle(nearPlane,nearCenter,lowerLimit);
                    return 1;
                }
                if(Compare(tol,radius,upperLimit)==-1)
                {
                    // Modes are given as (large, small). Mode 1,2 puts the large circle outside
                    // the solution and the small circle inside it.
                    GetOrderedTangentCircles(first,second,radius,1,2,firstIsLarger,out tangents);
                    result[0]=tangents[0];
                    result[1]=tangents[1];
                    return 2;
                }
                if(Compare(tol,radius,upperLimit)==0)
                {
                    GetOrderedTangentCircles(first,second,radius,1,2,firstIsLarger,out tangents);
                    result[0]=tangents[0];
                    result[1]=tangents[1];
                    oppositeCenter=largeCenter+(-largeRadius+upperLimit)*direction;
                    axis=new Vector3D((Point3D)oppositeCenter.Clone(),(Point3D)first.Center.Clone());
                    oppositePlane=new Plane(oppositeCenter,axis,Vector3D.Cross(first.Plane.AxisZ,axis));
                    result[2]=new GCircle(oppositePlane,oppositeCenter,upperLimit);
                    return 3;
                }
                // Above upperLimit both mixed pairings exist, 1,2 and 2,1, giving four circles.
                GetIntersectionTangentCircles(first,second,radius,1,2,out tangents);
                result[0]=tangents[0];
                result[1]=tangents[1];
                GetIntersectionTangentCircles(first,second,radius,2,1,out tangents);
                result[2]=tangents[0];
                result[3]=tangents[1];
                return 4;
            }
            Plane tangentPointPlane;
            // Circles touching from outside, where d equals rA + rB within tol.
            if(Compare(tol,centerDistance,radiusA+radiusB)==0)
            {
                if(externalMode)
                {
                    result=new GCircle[4];
                    GetIntersectionTangentCircles(first,second,radius,1,1,out tangents);
                    result[0]=tangents[0];
                    result[1]=tangents[1];
                    // Because d equals rA + rB here, this limit works out to rA + rB. That is the
                    // radius of the circle that encloses both inputs and touches them at their far
                    // sides.
                    lowerLimit=0.5*(centerDistance+radiusA+radiusB);
                    if(Compare(tol,radius,lowerLimit)==0)
                    {
                        tangentPointCenter=smallCenter+(smallRadius-radius)*direction;
                        axis=new Vector3D((Point3D)tangentPointCenter.Clone(),(Point3D)first.Center.Clone());
                        tangentPointPlane=new Plane(tangentPointCenter,axis,Vector3D.Cross(first.Plane.AxisZ,axis));
                        result[2]=new GCircle(tangentPointPlane,tangentPointCenter,radius);
                        return 3;
                    }
                    if(Compare(tol,radius,lowerLimit)==1)
                    {
                        GetIntersectionTangentCircles(first,second,radius,2,2,out tangents);
                        result[2]=tangents[0];
                        result[3]=tangents[1];
                        return 4;
                    }
                    return 2;
                }
                result=new GCircle[2];
                // With equal radii and a requested radius equal to them, the mixed tangency gives
                // no circle.
                if(equalRadii&&Compare(tol,radiusA,radius)==0)
                {
                    return 0;
                }
                // Below the small radius, one circle touches the first input from inside (mode 3)
                // and the second from outside, and another does the reverse.
                if(Compare(tol,radius,smallRadius)==-1)
                {
                    GetIntersectionTangentCircles(first,second,radius,1,3,out tangents);
                    GetIntersectionTangentCircles(first,second,radius,3,1,out otherTangents);
                    result[0]=tangents[0];
                    result[1]=otherTangents[0];
                    return 2;
                }
                if(Compare(tol,radius,smallRadius)==0)
                {
                    // At exactly the small radius only the circle inside the large one (mode 3 on
                    // large, 1 on small) is kept. The second slot stays null.
                    GetOrderedTangentCircles(first,second,radius,3,1,firstIsLarger,out tangents);
                    result[0]=tangents[0];
                    return 1;
                }
                if(Compare(tol,radius,largeRadius)==-1)
                {
                    GetOrderedTangentCircles(first,second,radius,3,1,firstIsLarger,out tangents);
                    GetOrderedTangentCircles(first,second,radius,1,2,firstIsLarger,out otherTangents);
                    result[0]=tangents[0];
                    result[1]=otherTangents[0];
                    return 2;
                }
                if(Compare(tol,radius,largeRadius)==0)
                {
                    GetOrderedTangentCircles(first,second,radius,1,2,firstIsLarger,out tangents);
                    result[0]=tangents[0];
                    return 1;
                }
                // Above the large radius the two mixed enclosing cases remain, with one circle
                // taken from each.
                GetIntersectionTangentCircles(first,second,radius,1,2,out tangents);
                GetIntersectionTangentCircles(first,second,radius,2,1,out otherTangents);
                result[0]=tangents[0];
                result[1]=otherTangents[0];
                return 2;
            }
            Plane innerPlane,outerPlane,smallSidePlane,largeSidePlane;
            // Intersecting circles, where |rA - rB| < d < rA + rB.
            if(Compare(tol,Math.Abs(radiusA-radiusB),centerDistance)==-1)
            {
                if(externalMode)
                {
                    result=new GCircle[6];
                    GetIntersectionTangentCircles(first,second,radius,1,1,out tangents);
                    result[0]=tangents[0];
                    result[1]=tangents[1];
                    // lowerLimit is half the overlap depth along the center line. Smaller radii
                    // fit in the lens between the circles (mode 3,3). upperLimit is the radius of
                    // the circle that encloses both and touches them at their far sides.
                    lowerLimit=0.5*(radiusA+radiusB-centerDistance);
                    upperLimit=0.5*(centerDistance+radiusA+radiusB);
                    if(Compare(tol,radius,lowerLimit)==-1)
                    {
                        GetIntersectionTangentCircles(first,second,radius,3,3,out tangents);
                        result[2]=tangents[0];
                        result[3]=tangents[1];
                        return 4;
                    }
                    if(Compare(tol,radius,lowerLimit)==0)
                    {
                        // The lens-filling circle of radius lowerLimit is centered on the center
                        // line, radius - smallRadius from the small center, so it sits in the
                        // lens.
                        innerCenter=smallCenter+(-smallRadius+radius)*direction;
                        axis=new Vector3D((Point3D)innerCenter.Clone(),second.Center);
                        innerPlane=new Plane(innerCenter,axis,Vector3D.Cross(first.Plane.AxisZ,axis));
                        result[2]=new GCircle(innerPlane,innerCenter,radius);
                        return 3;
                    }
                    if(Compare(tol,radius,upperLimit)==0)
                    {
                        outerCenter=largeCenter+(-largeRadius+upperLimit)*direction;
                        axis=new Vector3D((Point3D)outerCenter.Clone(),(Point3D)first.Center.Clone());
                        outerPlane=new Plane(outerCenter,axis,Vector3D.Cross(first.Plane.AxisZ,axis));
                        // When this branch returns 3, result[2] and result[3] are empty and the
                        // third circle is in result[4].
                        result[4]=new GCircle(outerPlane,outerCenter,radius);
                        return 3;
                    }
                    if(Compare(tol,radius,upperLimit)==1)
                    {
                        GetIntersectionTangentCircles(first,second,radius,2,2,out tangents);
                        result[4]=tangents[0];
                        result[5]=tangents[1];
                        return 4;
                    }
                    return 2;
                }
                result=new GCircle[4];
                // Example: radii 2 and 3 with d=4 give lowerLimit 1.5 and upperLimit 2.5. Radius 1
                // yields four mixed circles, and radius 2 yields two circles from the ordered 3,1
                // pair placed in slots 2 and 3.
                lowerLimit=0.5*(smallRadius-largeRadius+centerDistance);
                upperLimit=0.5*(largeRadius-smallRadius+centerDistance);
                if(Compare(tol,radius,lowerLimit)==-1)
                {
                    GetIntersectionTangentCircles(first,second,radius,1,3,out tangents);
                    GetIntersectionTangentCircles(first,second,radius,3,1,out otherTangents);
                    result[0]=tangents[0];
                    result[1]=tangents[1];
                    result[2]=otherTangents[0];
                    result[3]=otherTangents[1];
                    return 4;
                }
                // With equal radii at lowerLimit, each mixed pair collapses to a single tangent
                // point, so one circle is taken from each pair.
                if(Compare(tol,radius,lowerLimit)==0&equalRadii)
                {
                    GetIntersectionTangentCircles(first,second,radius,3,1,out tangents);
                    GetIntersectionTangentCircles(first,second,radius,1,3,out otherTangents);
                    result[0]=tangents[0];
                    result[1]=otherTangents[0];
                    return 2;
                }
                if(Compare(tol,radius,lowerLimit)==0)
                {
                    // The axis runs from second's center to first's center instead of from the new
                    // center. The ordered 3,1 circles go into slots 2 and 3, and slot 1 stays
                    // null.
                    smallSideCenter=smallCenter+(smallRadius-radius)*direction;
                    axis=new Vector3D((Point3D)second.Center.Clone(),(Point3D)first.Center.Clone());
                    smallSidePlane=new Plane(smallSideCenter,axis,Vector3D.Cross(first.Plane.AxisZ,axis));
                    result[0]=new GCircle(smallSidePlane,smallSideCenter,radius);
                    GetOrderedTangentCircles(first,second,radius,3,1,firstIsLarger,out tangents);
                    result[2]=tangents[0];
                    result[3]=tangents[1];
                    return 3;
                }
                if(Compare(tol,radius,upperLimit)==-1)
                {
                    GetOrderedTangentCircles(first,second,radius,3,1,firstIsLarger,out tangents);
                    result[2]=tangents[0];
                    result[3]=tangents[1];
                    return 2;
                }
                if(Compare(tol,radius,upperLimit)==0)
                {
                    // At upperLimit the circle lies inside the large input, radius - largeRadius
                    // toward the small side. It is stored in slot 3.
                    largeSideCenter=largeCenter-(largeRadius-radius)*direction;
                    axis=new Vector3D((Point3D)second.Center.Clone(),(Point3D)first.Center.Clone());
                    largeSidePlane=new Plane(largeSideCenter,axis,Vector3D.Cross(first.Plane.AxisZ,axis));
                    result[3]=new GCircle(largeSidePlane,largeSideCenter,radius);
                    return 1;
                }
                return 0;
            }
            Plane coincidentPlane;
            // Internally touching circles, where d equals |rA - rB| within tol, so the small
            // circle touches the large one from inside.
            if(Compare(tol,Math.Abs(radiusA-radiusB),centerDistance)==0)
            {
                if(externalMode)
                {
                    result=new GCircle[3];
                    GetIntersectionTangentCircles(first,second,radius,1,1,out tangents);
                    result[0]=tangents[0];
                    // A circle inside both (mode 3,3) exists only below the small radius, and one
                    // enclosing both (mode 2,2) exists only above the large radius.
                    if(Compare(tol,radius,smallRadius)==-1)
                    {
                        GetIntersectionTangentCircles(first,second,radius,3,3,out tangents);
                        result[1]=tangents[0];
                        return 2;
                    }
                    if(Compare(tol,radius,largeRadius)==1)
                    {
                        GetIntersectionTangentCircles(first,second,radius,2,2,out tangents);
                        result[2]=tangents[0];
                        return 2;
                    }
                    return 1;
                }
                count=0;
                result=new GCircle[3];
                // lowerLimit is the widest gap between the two circles, measured on the side away
                // from the touch point.
                lowerLimit=largeRadius-smallRadius;
                if(Compare(tol,radius,lowerLimit)==-1)
                {
                    GetOrderedTangentCircles(first,second,radius,3,1,firstIsLarger,out tangents);
                    result[0]=tangents[0];
                    result[1]=tangents[1];
                    count+=2;
                }
                if(Compare(tol,radius,lowerLimit)==0)
                {
                    // coincidentCenter lies radius + smallRadius from the small center, away from
                    // the large one. It touches the small circle outside and fills the widest gap.
                    coincidentCenter=smallCenter-(radius+smallRadius)*direction;
                    axis=!firstIsLarger?new Vector3D((Point3D)coincidentCenter.Clone(),(Point3D)first.Center.Clone()):-1.0*new Vector3D((Point3D)coincidentCenter.Clone(),(Point3D)first.Center.Clone());
                    coincidentPlane=new Plane(coincidentCenter,axis,Vector3D.Cross(first.Plane.AxisZ,axis));
                    result[0]=new GCircle(coincidentPlane,coincidentCenter,radius);
                    count++;
                }
                // count adds up the circles from each range. Between the small and large radii,
                // one circle encloses the small input and sits inside the large one.
                if(Compare(tol,radius,smallRadius)==1&&Compare(tol,radius,largeRadius)==-1)
                {
                    GetOrderedTangentCircles(first,second,radius,3,2,firstIsLarger,out tangents);
                    result[2]=tangents[0];
                    count++;
                }
                return count;
            }
            // Nested circles: the small circle lies strictly inside the large one. External mode
            // finds nothing here.
            result=new GCircle[4];
            if(externalMode)
            {
                return 0;
            }
            // Example: R=10, r=2, d=3 give lowerLimit 2.5, upperLimit 4.5, middleLimit 5.5 and
            // maxLimit 7.5. A radius of 2.5 fits the widest gap, and a radius of 7.5 is the
            // largest circle inside the large one that still encloses the small one.
            lowerLimit=0.5*(largeRadius-centerDistance-smallRadius);
            upperLimit=smallRadius+lowerLimit;
            middleLimit=largeRadius-smallRadius-lowerLimit;
            maxLimit=largeRadius-lowerLimit;
            // When upperLimit and middleLimit coincide, the two boundary solutions meet at one
            // radius and are built directly.
            bool limitsCoincide=Compare(tol,upperLimit,middleLimit)==0;
            if(Compare(tol,radius,lowerLimit)==-1)
            {
                return 0;
            }
            if(Compare(tol,radius,lowerLimit)==0)
            {
                // With the example, minCenter is 7.5 from the large center, which is R - 2.5, and
                // 4.5 from the small center, which is r + 2.5.
                minCenter=smallCenter+(radius+smallRadius)*direction;
                axis=!firstIsLarger?new Vector3D((Point3D)minCenter.Clone(),(Point3D)first.Center.Clone()):-1.0*new Vector3D((Point3D)minCenter.Clone(),(Point3D)first.Center.Clone());
                Plane minPlane=new Plane(minCenter,axis,Vector3D.Cross(first.Plane.AxisZ,axis));
                result[0]=new GCircle(minPlane,minCenter,radius);
                return 1;
            }
            if(Compare(tol,radius,lowerLimit)==1&&Compare(tol,radius,upperLimit)==-1)
            {
                result=new GCircle[2];
                GetOrderedTangentCircles(first,second,radius,3,1,firstIsLarger,out tangents);
                result[0]=tangents[0];
                result[1]=tangents[1];
                return 2;
            }
            if(Compare(tol,radius,upperLimit)==0&limitsCoincide)
            {
                result=new GCircle[2];
                tangentCenter=smallCenter+(radius-smallRadius)*direction;
                axis=!firstIsLarger?new Vector3D((Point3D)tangentCenter.Clone(),(Point3D)first.Center.Clone()):new Vector3D((Point3D)first.Center.Clone(),(Point3D)tangentCenter.Clone());
                circlePlane=new Plane(tangentCenter,axis,Vector3D.Cross(first.Plane.AxisZ,axis));
                result[0]=new GCircle(circlePlane,tangentCenter,radius);
                tangentCenter=largeCenter+(radius-largeRadius)*direction;
                axis=!firstIsLarger?new Vector3D((Point3D)tangentCenter.Clone(),(Point3D)first.Center.Clone()):new Vector3D((Point3D)first.Center.Clone(),(Point3D)tangentCenter.Clone());
                circlePlane=new Plane(tangentCenter,axis,Vector3D.Cross(first.Plane.AxisZ,axis));
                result[1]=new GCircle(circlePlane,tangentCenter,radius);
                return 2;
            }
            // At upperLimit the two 3,1 circles are joined by a third circle of radius upperLimit,
            // centered lowerLimit from the small center.
            if(Compare(tol,radius,upperLimit)==0)
            {
                result=new GCircle[3];
                GetOrderedTangentCircles(first,second,radius,3,1,firstIsLarger,out tangents);
                result[0]=tangents[0];
                result[1]=tangents[1];
                midCenter=smallCenter+lowerLimit*direction;
                axis=!firstIsLarger?new Vector3D((Point3D)midCenter.Clone(),(Point3D)first.Center.Clone()):new Vector3D((Point3D)first.Center.Clone(),(Point3D)midCenter.Clone());
                Plane midPlane=new Plane(midCenter,axis,Vector3D.Cross(first.Plane.AxisZ,axis));
                result[2]=new GCircle(midPlane,midCenter,upperLimit);
                return 3;
            }
            // Between upperLimit and middleLimit, both circle families exist: outside the small
            // circle (3,1) and enclosing it (3,2).
            if(Compare(tol,radius,upperLimit)==1&&Compare(tol,radius,middleLimit)==-1)
            {
                result=new GCircle[4];
                GetOrderedTangentCircles(first,second,radius,3,1,firstIsLarger,out tangents);
                GetOrderedTangentCircles(first,second,radius,3,2,firstIsLarger,out otherTangents);
                result[0]=tangents[0];
                result[1]=tangents[1];
                result[2]=otherTangents[0];
                result[3]=otherTangents[1];
                return 4;
            }
            // At middleLimit the 3,2 pair is kept and a boundary circle is added in slot 3. Slot 2
            // stays null.
            if(Compare(tol,radius,middleLimit)==0)
            {
                GetOrderedTangentCircles(first,second,radius,3,2,firstIsLarger,out tangents);
                result[0]=tangents[0];
                result[1]=tangents[1];
                boundaryCenter=largeCenter+(radius-largeRadius)*direction;
                axis=!firstIsLarger?new Vector3D((Point3D)boundaryCenter.Clone(),(Point3D)first.Center.Clone()):new Vector3D((Point3D)first.Center.Clone(),(Point3D)boundaryCenter.Clone());
                Plane boundaryPlane=new Plane(boundaryCenter,axis,Vector3D.Cross(first.Plane.AxisZ,axis));
                result[3]=new GCircle(boundaryPlane,boundaryCenter,radius);
                return 3;
            }
            if(Compare(tol,radius,middleLimit)==1&&Compare(tol,radius,maxLimit)==-1)
            {
                result=new GCircle[2];
                GetOrderedTangentCircles(first,second,radius,3,2,firstIsLarger,out tangents);
                result[0]=tangents[0];
                result[1]=tangents[1];
                return 2;
            }
            if(Compare(tol,radius,maxLimit)==0)
            {
                // With the example's maxLimit 7.5, maxCenter is 2.5 from the large center toward
                // the small side, and 5.5 from the small center, which is 7.5 - 2.
                maxCenter=largeCircle.Center+(radius-largeRadius)*direction;
                axis=!firstIsLarger?new Vector3D((Point3D)maxCenter.Clone(),(Point3D)first.Center.Clone()):new Vector3D((Point3D)first.Center.Clone(),(Point3D)maxCenter.Clone());
                Plane maxPlane=new Plane(maxCenter,axis,Vector3D.Cross(first.Plane.AxisZ,axis));
                result[0]=new GCircle(maxPlane,maxCenter,radius);
                return 1;
            }
            return 0;
        }
        /// <summary>
        /// Modes are given as (large, small). When first is the smaller circle they are swapped, so
        /// each mode is applied to the matching circle.
        /// </summary>
        private static bool GetOrderedTangentCircles(GCircle first,GCircle second,double radius,int firstMode,int secondMode,bool firstIsLarger,out GCircle[] result)
        {
            if(firstIsLarger)
            {
                return GetIntersectionTangentCircles(first,second,radius,firstMode,secondMode,out result);
            }
            return GetIntersectionTangentCircles(first,second,radius,secondMode,firstMode,out result);
        }
        /// <summary>
        /// The offset of each input by radius is the locus of tangent-circle centers for its mode,
        /// so the points where the two offsets meet are the centers. Returns false when an offset
        /// or the intersection fails, and result then holds nulls.
        /// </summary>
        private static bool GetIntersectionTangentCircles(GCircle first,GCircle second,double radius,int firstMode,int secondMode,out GCircle[] result)
        {
            result=new GCircle[2];
            Vector3D axisA;
            Point3D pointA,pointB;
            Vector3D axisB;
            GCircle circleA,circleB,offsetFirst;
            Plane singlePlane;
            Vector3D centerLine,normal;
            double projectionA,projectionB;
            Plane planeA;
            GCircle offsetSecond;
            if(TryOffsetCircle(first,radius,firstMode,out offsetFirst)&&TryOffsetCircle(second,radius,secondMode,out offsetSecond))
            {
                // Intersection is computed in first's plane. The ComputeTangentCircles
                // precondition makes that plane shared.
                if(!IntersectionCircleCircle(offsetFirst,offsetSecond,offsetFirst.Plane,out pointA,out pointB))
                {
                    return false;
                }
                // A single intersection point means the offsets only touch, so only one circle is
                // made.
                if(pointB==(Point3D)null)
                {
                    axisA=new Vector3D((Point3D)pointA.Clone(),(Point3D)first.Center.Clone());
                    // Mode 3 places the solution inside first, so the axis is flipped to point
                    // away from first's center.
                    if(firstMode==3)
                    {
                        axisA.Negate();
                    }
                    singlePlane=new Plane(pointA,axisA,Vector3D.Cross(first.Plane.AxisZ,axisA));
                    result[0]=new GCircle(singlePlane,pointA,radius);
                    return true;
                }
                // The normal is perpendicular to the center line within the plane. The two centers
                // lie on opposite sides of the line, so their projections on this normal give a
                // fixed order.
                centerLine=new Vector3D(first.Center,second.Center);
                normal=Vector3D.Cross(first.Plane.AxisZ,centerLine);
                Segment3D segment=new Segment3D(first.Center,first.Center+normal);
                projectionA=segment.Project(pointA);
                projectionB=segment.Project(pointB);
                axisA=new Vector3D((Point3D)pointA.Clone(),(Point3D)first.Center.Clone());
                axisB=new Vector3D((Point3D)pointB.Clone(),(Point3D)first.Center.Clone());
                if(firstMode==3)
                {
                    axisA.Negate();
                    axisB.Negate();
                }
                planeA=new Plane(pointA,axisA,Vector3D.Cross(first.Plane.AxisZ,axisA));
                Plane planeB=new Plane(pointB,axisB,Vector3D.Cross(first.Plane.AxisZ,axisB));
                circleA=new GCircle(planeA,pointA,radius);
                circleB=new GCircle(planeB,pointB,radius);
                // The circle with the larger projection along the normal goes to index 0.
                if(projectionA>projectionB)
                {
                    result[0]=circleA;
                    result[1]=circleB;
                    return true;
                }
                result[1]=circleA;
                result[0]=circleB;
                return true;
            }
            return false;
        }
        /// <summary>
        /// Mode 1 grows the radius to R + radius, mode 2 gives radius - R, and mode 3 gives R -
        /// radius. Example: R=2 and radius 3 give 5, 1, and a failure for mode 3.
        /// </summary>
        private static bool TryOffsetCircle(GCircle circle,double radius,int mode,out GCircle offset)
        {
            double circleRadius=circle.Radius;
            double tol=circleRadius*RelativeTolerance;
            // A radius near zero gives no offset for any mode.
            if(radius<ZERO_TOLERANCE)
            {
                offset=null;
                return false;
            }
            switch(mode)
            {
            case 1:
                offset=new GCircle(circle.Plane,circle.Center,circleRadius+radius);
                return true;
            case 2:
                // Mode 2 needs the solution to be at least as large as the circle within tol. Mode
                // 3 needs it to be no larger.
                if(Compare(tol,circleRadius,radius)==1)
                {
                    offset=null;
                    return false;
                }
                offset=new GCircle(circle.Plane,circle.Center,radius-circleRadius);
                return true;
            case 3:
                if(Compare(tol,circleRadius,radius)==-1)
                {
                    offset=null;
                    return false;
                }
                offset=new GCircle(circle.Plane,circle.Center,circleRadius-radius);
                return true;
            default:
                offset=null;
                return false;
            }
        }
        /// <summary>
        /// Builds a full-turn arc on the circle and trims it at the projection of point. reversed
        /// is a by-value flag, so changing it affects only this call.
        /// </summary>
        private static void CreateArcFromCircle(Point3D point,GCircle circle,out GArc arc,bool reversed)
        {
            GArc fullArc=new GArc(circle.Plane,circle.Center,circle.Radius,TWO_PI);
            double parameter;
            circle.Project(point,out parameter);
            // For a projected parameter past roughly π, the trim direction is flipped.
            if(parameter>3.141592653590793)
            {
                reversed=!reversed;
            }
            fullArc.TrimBy(point,reversed);
            if(reversed)
            {
                fullArc.Reverse();
            }
            arc=fullArc;
        }
        /// <summary>
        /// Rebuilds each expected touch point from the tangent circle's center and radius, then
        /// checks that the point lies on the input curve within tol. A check flag set to false
        /// skips that input.
        /// </summary>
        private static bool IsValidTangentCircle(GCircle first,GCircle second,GCircle tangent,bool checkFirst,bool checkSecond,double tol)
        {
            Point3D center=(Point3D)tangent.Center.Clone();
            // The tangent counts as inside an input only when that input is larger and holds the
            // tangent's center.
            bool insideFirst=first.Radius>tangent.Radius&&first.Radius>tangent.Center.DistanceTo(first.Center);
            bool insideSecond=second.Radius>tangent.Radius&&second.Radius>tangent.Center.DistanceTo(second.Center);
            // For an outside touch the contact point faces the input's center. For an inside touch
            // the direction is reversed, pointing away from it.
            Vector3D towardFirst=!insideFirst?new Vector3D(center,(Point3D)first.Center.Clone()):-1.0*new Vector3D(center,(Point3D)first.Center.Clone());
            Vector3D towardSecond=!insideSecond?new Vector3D(center,(Point3D)second.Center.Clone()):-1.0*new Vector3D(center,(Point3D)second.Center.Clone());
            towardFirst.Normalize();
            towardSecond.Normalize();
            Point3D touchFirst=center+tangent.Radius*towardFirst;
            Point3D touchSecond=center+tangent.Radius*towardSecond;
            if(!checkFirst||PointExtender.IsOnCurve(touchFirst,first,tol))
            {
                if(!checkSecond||PointExtender.IsOnCurve(touchSecond,second,tol))
                {
                    return true;
                }
            }
            return false;
        }
        /// <summary>
        /// For a GArc, only tangent lines whose touch point lies on the arc are kept. For a full
        /// circle both lines are returned with a count of 2.
        /// </summary>
        public static int GetLinesTangentToCircleFromPoint(GCircle c,Point3D pt,out GLine[] tangentSegments)
        {
            GLine[] lines;
            int index;
            List<GLine> onArc;
            GLine line;
            double tol,scale;
            lines=ComputeTangentLines(c,pt,out scale);
            tangentSegments=null;
            tol=scale*RelativeTolerance;
            // ComputeTangentLines fills both lines or neither, so both nulls mean the point is
            // off-plane, inside the circle or on it.
            if(lines[0]==null&&lines[1]==null)
            {
                tangentSegments=new GLine[0];
                return 0;
            }
            // Arc membership is tested on the end point, which is the tangency point.
            if((object)c is GArc)
            {
                onArc=new List<GLine>();
                for(index=0;index<lines.Length;index++)
                {
                    line=lines[index];
                    if(PointExtender.IsOnCurve(line.EndPoint,c,tol))
                    {
                        onArc.Add(line);
                    }
                }
                tangentSegments=onArc.ToArray();
                return tangentSegments.Length;
            }
            tangentSegments=lines;
            return 2;
        }
        /// <summary>
        /// Unlike the other overload, returns the raw pair, which holds nulls when there is no
        /// tangent.
        /// </summary>
        public static GLine[] GetLinesTangentToCircleFromPoint(GCircle c,Point3D pt)
        {
            double scale;
            return ComputeTangentLines(c,pt,out scale);
        }
        /// <summary>
        /// Returns two null slots unless point lies in the circle's plane and strictly outside the
        /// circle within tol.
        /// </summary>
        private static GLine[] ComputeTangentLines(GCircle circle,Point3D point,out double scale)
        {
            double radius;
            GLine[] lines;
            double distance;
            Plane plane;
            Point3D center=circle.Center;
            radius=circle.Radius;
            distance=point.DistanceTo(center);
            scale=Math.Max(radius,distance);
            double tol=scale*RelativeTolerance;
            lines=new GLine[2];
            plane=circle.Plane;
            double planeDistance=Math.Abs(plane.DistanceTo(point));
            if(Compare(tol,planeDistance,0.0)!=0)
            {
                return lines;
            }
            if(Compare(tol,distance,radius)<=0)
            {
                return lines;
            }
            // The radius meets each tangent line at a right angle, so the tangent length is
            // sqrt(d² - r²). With r=3 and d=5 it is 4, and the helper circle of that radius around
            // point crosses the circle at both tangency points.
            double tangentLength=Math.Sqrt(distance*distance-radius*radius);
            GCircle helperCircle=new GCircle(plane,point,tangentLength);
            Point3D touchA,touchB;
            if(IntersectionCircleCircle(new GCircle(plane,center,radius),helperCircle,plane,out touchA,out touchB))
            {
                lines[0]=new GLine(point,touchA);
                lines[1]=new GLine(point,touchB);
            }
            return lines;
        }
        /// <summary>
        /// Computes the volume from the six edge lengths alone. For the corner tetrahedron with p1
        /// at the origin and unit points on each axis, the squared edges are 1, 1, 1, 2, 2 and 2,
        /// every term is 0, and the result is sqrt(4)/12 = 1/6.
        /// </summary>
        public static double TetrahedronVolume(Point3D p1,Point3D p2,Point3D p3,Point3D p4)
        {
            double edge12=p1.DistanceTo(p2);
            double sq12,sq13,sq14,term1,term2,term3;
            double edge13=p1.DistanceTo(p3);
            double edge14=p1.DistanceTo(p4);
            double edge23=p2.DistanceTo(p3);
            double edge24=p2.DistanceTo(p4);
            double edge34=p3.DistanceTo(p4);
            sq12=edge12*edge12;
            sq13=edge13*edge13;
            sq14=edge14*edge14;
            double sq23=edge23*edge23;
            double sq24=edge24*edge24;
            double sq34=edge34*edge34;
            term1=sq13+sq14-sq34;
            term2=sq14+sq12-sq24;
            term3=sq12+sq13-sq23;
            // Rounding can push the expression slightly below zero for flat tetrahedra, so it is
            // clamped before the square root.
            return Math.Sqrt(Math.Max(0.0,4.0*sq12*sq13*sq14-sq12*term1*term1-sq13*term2*term2-sq14*term3*term3+term1*term2*term3))/12.0;
        }
        /// <summary>
        /// Splits the solid into three tetrahedra, so the point order must match these groupings.
        /// </summary>
        public static double PentahedronVolume(Point3D p1,Point3D p2,Point3D p3,Point3D p4,Point3D p5,Point3D p6)
        {
            return TetrahedronVolume(p1,p2,p3,p4)+TetrahedronVolume(p2,p3,p4,p5)+TetrahedronVolume(p3,p4,p5,p6);
        }
        /// <summary>
        /// Splits the solid into five tetrahedra around p1, p3, p6 and p8. The eight points must be
        /// ordered to match these groupings.
        /// </summary>
        public static double HexahedronVolume(Point3D p1,Point3D p2,Point3D p3,Point3D p4,Point3D p5,Point3D p6,Point3D p7,Point3D p8)
        {
            return TetrahedronVolume(p1,p3,p6,p8)+TetrahedronVolume(p1,p2,p3,p6)+TetrahedronVolume(p1,p5,p6,p8)+TetrahedronVolume(p1,p3,p4,p8)+TetrahedronVolume(p3,p6,p7,p8);
        }
        /// <summary>
        /// Rotates the plane onto XY and triangulates the resulting 2D coordinates. The returned
        /// triangles index into each loop's position, not into vertexList. The rotated Z is dropped, so the
        /// vertices must lie in pln.
        /// </summary>
        public static IndexTriangle[] MakeFace(Plane pln,IList<int> outerLoop,IList<IList<int>> innerLoops,IList<Point3D> vertexList)
        {
            int loopIndex,vertexIndex,innerIndex;
            Plane xy=Plane.XY;
            IList<IList<Point2D>> innerPoints;
            Transformation transform=new Transformation();
            // The rotation maps pln onto Plane.XY, so points in pln land with Z near zero.
            transform.Rotation(pln.Origin,pln.AxisX,pln.AxisY,pln.AxisZ,xy.Origin,xy.AxisX,xy.AxisY,xy.AxisZ);
            Point2D[] outerPoints=new Point2D[outerLoop.Count];
            double[] coords;
            for(vertexIndex=0;vertexIndex<outerLoop.Count;vertexIndex++)
            {
                coords=vertexList[outerLoop[vertexIndex]].ToArray();
                // All three coordinates are passed into the transform, and only X and Y of the
                // rotated point are kept.
                outerPoints[vertexIndex]=transform*new Point3D(coords[0],coords[1],coords[2]);
            }
            // innerPoints stays null when no inner loops are given, and it is passed that way to
            // Triangulate.
            innerPoints=null;
            double[] innerCoords;
            if(innerLoops!=null)
            {
                innerPoints=new List<IList<Point2D>>();
                for(loopIndex=0;loopIndex<innerLoops.Count;loopIndex++)
                {
                    innerPoints.Add(new Point2D[innerLoops[loopIndex].Count]);
                    for(innerIndex=0;innerIndex<innerLoops[loopIndex].Count;innerIndex++)
                    {
                        innerCoords=vertexList[innerLoops[loopIndex][innerIndex]].ToArray();
                        innerPoints[loopIndex][innerIndex]=transform*new Point3D(innerCoords[0],innerCoords[1],innerCoords[2]);
                    }
                }
            }
            IndexTriangle[] triangles;
            Point2D[] vertices;
            // Only the triangles are returned; the triangulated vertices are dropped.
            Triangulate(outerPoints,innerPoints,true,out vertices,out triangles);
            return triangles;
        }
        /// <summary>
        /// Without checkForOuter, loops[0] is the outer loop and the rest are holes, so loops must
        /// not be empty. With it, the outer loop is found geometrically.
        /// </summary>
        public static IndexTriangle[] MakeFace(Plane pln,IList<IList<int>> loops,IList<Point3D> vertexList,bool checkForOuter)
        {
            IList<int>[] innerLoops;
            int index;
            if(!checkForOuter)
            {
                innerLoops=new IList<int>[loops.Count-1];
                for(index=1;index<loops.Count;index++)
                {
                    innerLoops[index-1]=loops[index];
                }
                return MakeFace(pln,loops[0],innerLoops,vertexList);
            }
            GridPoint[] outer;
            GridPoint[][] inner;
            SplitLoopsByOuter(pln,loops,vertexList,out outer,out inner);
            Point2D[] vertices;
            IndexTriangle[] triangles;
            // GridPoint keeps each vertex's index in vertexList, which differs from the positional
            // triangles of the other overload.
            TriangulateWeightedLoops(outer,inner,false,out vertices,out triangles);
            return triangles;
        }
        /// <summary>
        /// Rotates every loop into XY, wraps each vertex with its index in vertexList, and
        /// separates the outer loop from the holes.
        /// </summary>
        private static void SplitLoopsByOuter(Plane plane,IList<IList<int>> loops,IList<Point3D> vertexList,out GridPoint[] outer,out GridPoint[][] inner)
        {
            int loopIndex;
            GridPoint[][] allLoops;
            int vertexIndex,index;
            Plane xy=Plane.XY;
            Transformation transform=new Transformation();
            transform.Rotation(plane.Origin,plane.AxisX,plane.AxisY,plane.AxisZ,xy.Origin,xy.AxisX,xy.AxisY,xy.AxisZ);
            allLoops=new GridPoint[loops.Count][];
            int outerIndex,innerCount;
            for(loopIndex=0;loopIndex<loops.Count;loopIndex++)
            {
                allLoops[loopIndex]=new GridPoint[loops[loopIndex].Count];
                for(vertexIndex=0;vertexIndex<loops[loopIndex].Count;vertexIndex++)
                {
                    Point3D point=transform*vertexList[loops[loopIndex][vertexIndex]];
                    allLoops[loopIndex][vertexIndex]=new GridPoint(loops[loopIndex][vertexIndex],point);
                }
            }
            // FindOuterLoopIndex returns -1 when no loop contains all the others.
            outerIndex=FindOuterLoopIndex(allLoops);
            outer=allLoops[outerIndex];
            inner=null;
            // inner stays null for a single loop.
            if(allLoops.Length>1)
            {
                inner=new GridPoint[allLoops.Length-1][];
                innerCount=0;
                for(index=0;index<allLoops.Length;index++)
                {
                    if(index!=outerIndex)
                    {
                        inner[innerCount++]=allLoops[index];
                    }
                }
            }
        }
        /// <summary>
        /// Finds the first loop that holds the first vertex of every other loop. With three loops
        /// where loop 1 encloses the rest, loop 1's first point is outside loop 0, so candidate
        /// becomes 1 and the scan restarts; the other two points lie inside, and the result is 1.
        /// </summary>
        private static int FindOuterLoopIndex(IList<GridPoint[]> loops)
        {
            int candidate=0;
            int count=loops.Count;
            for(int index=0;index<count;index++)
            {
                if(index!=candidate)
                {
                    GridPoint[] loop=loops[index];
                    if(candidate<count&&!IsPointInsideLoop(loop[0],loops[candidate]))
                    {
                        candidate++;
                        // Setting the index to -1 restarts the scan from 0 after the loop
                        // increment, so every loop is rechecked against the new candidate.
                        index=-1;
                    }
                }
            }
            if(candidate>=count)
            {
                return -1;
            }
            return candidate;
        }
        /// <summary>
        /// Even-odd ray casting in XY: counts loop edges crossed by the horizontal ray running to
        /// the right of the point.
        /// </summary>
        private static bool IsPointInsideLoop(GridPoint point,GridPoint[] loop)
        {
            double[] currentCoords,pointCoords;
            int current;
            double[] previousCoords;
            int crossings;
            int count=loop.Length;
            crossings=0;
            current=0;
            int previous=count-1;
            while(current<count)
            {
                currentCoords=loop[current].ToArray();
                previousCoords=loop[previous].ToArray();
                pointCoords=point.ToArray();
                // The half-open Y test counts a vertex lying exactly on the ray's height only
                // once. It also skips horizontal edges, so the division below never uses a zero Y
                // difference.
                if(currentCoords[1]<=pointCoords[1]&&pointCoords[1]<previousCoords[1]||previousCoords[1]<=pointCoords[1]&&pointCoords[1]<currentCoords[1])
                {
                    // Finds the X where the edge crosses the point's height. A crossing counts
                    // only when it lies to the right of the point.
                    if(pointCoords[0]<(previousCoords[0]-currentCoords[0])*(pointCoords[1]-currentCoords[1])/(previousCoords[1]-currentCoords[1])+currentCoords[0])
                    {
                        crossings++;
                    }
                }
                previous=current++;
            }
            // An odd crossing count means the point is inside.
            return (crossings&1)==1;
        }
    }
}
