/// <summary>
/// Pairs a Point2 with a double weight; both fields are public and mutable.
/// </summary>
sealed class WeightedPoint
{
    public double weight;

    public Point2 point = new Point2(2);


    public WeightedPoint()
    {
    }


    public WeightedPoint(double weight, Point2 point)
    {
        this.weight = weight;
        this.point = point;
    }
}
