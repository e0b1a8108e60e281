/*
 * Stores points in one flat coordinate array, with point i at offset i * dimension, and builds
 * hyperplanes through sets of those points. ComputeSupportPlane gets a unit normal from
 * ComputeNormal, then turns the plane so a reference point lies on its non-positive side;
 * EvaluateAt measures other points against that plane. ComputeNormal uses closed forms for
 * dimensions 2 to 4 and cofactor determinants from LuDecompose above that. ComputeVolume and
 * Determinant reuse the same LU routine. The edge, LU and pivot buffers are scratch space that
 * every normal computation overwrites.
 */
using System;

internal sealed class HyperplaneSolver
{
    private readonly int dimension;
    private readonly int[] pivots;
    /// <summary>
    /// Row-major scratch matrix for ComputeNormalND. LuDecompose overwrites it, so it is refilled
    /// for every column.
    /// </summary>
    private readonly double[] luMatrix;
    private readonly double[] luColumn;
    private readonly double[] edgeA;
    private readonly double[] edgeB;
    private readonly double[] edgeC;
    /// <summary>
    /// Holds the caller's array by reference. Perturb writes into it, and every reader takes point
    /// i from offsets i * dimension through i * dimension + dimension - 1.
    /// </summary>
    private readonly double[] coordinates;
    private readonly Random random = new Random();

    internal HyperplaneSolver(int dimension, double[] coordinates)
    {
        this.coordinates = coordinates;
        this.dimension = dimension;
        edgeA = new double[dimension];
        edgeB = new double[dimension];
        edgeC = new double[dimension];
        luColumn = new double[dimension];
        luMatrix = new double[dimension * dimension];
        pivots = new int[dimension];
    }

    /// <summary>
    /// Fills halfspace.iul with the unit normal of the plane through the first dimension indices of
    /// halfspace.iup, and sets ium so that n·x + ium is zero on that plane. Degenerate points give
    /// a zero-length normal; 1/length is then infinite and 0 * infinity is NaN, which the normal[0]
    /// test catches.
    /// </summary>
    internal bool ComputeSupportPlane(Halfspace halfspace, double[] referencePoint)
    {
        var vertices = halfspace.iup;
        var normal = halfspace.iul;
        ComputeNormal(vertices, normal);
        if (double.IsNaN(normal[0]))
        {
            return false;
        }

        var offset = 0d;
        var reference = 0d;
        var baseIndex = vertices[0] * dimension;
        for (var i = 0; i < dimension; i++)
        {
            var component = normal[i];
            offset += component * coordinates[baseIndex + i];
            reference += component * referencePoint[i];
        }

        halfspace.ium = -offset;
        reference -= offset;
        // A positive value means referencePoint lies on the positive side, so the plane is flipped
        // and iuj records the flip. In 2D, the plane x = 1 with n = (1, 0) gives ium = -1; r = (3,
        // 0) gives 2 > 0, so n becomes (-1, 0), ium becomes 1 and EvaluateAt(r) is -2. A point
        // exactly on the plane keeps the computed orientation.
        if (reference > 0d)
        {
            for (var i = 0; i < dimension; i++)
            {
                normal[i] = -normal[i];
            }
            halfspace.ium = offset;
            halfspace.iuj = true;
        }
        else
        {
            halfspace.iuj = false;
        }

        return true;
    }

    /// <summary>
    /// Returns n·p + ium, the signed distance because n is unit length; the reference point's side
    /// is negative.
    /// </summary>
    internal double EvaluateAt(int pointIndex, Halfspace halfspace)
    {
        var normal = halfspace.iul;
        var baseIndex = pointIndex * dimension;
        var value = halfspace.ium;
        for (var i = 0; i < normal.Length; i++)
        {
            value += normal[i] * coordinates[baseIndex + i];
        }
        return value;
    }

    internal double[] Difference(int first, int second)
    {
        var result = new double[dimension];
        Difference(first, second, result);
        return result;
    }

    private void Difference(int first, int second, double[] result)
    {
        var firstIndex = first * dimension;
        var secondIndex = second * dimension;
        for (var i = 0; i < dimension; i++)
        {
            result[i] = coordinates[firstIndex + i] - coordinates[secondIndex + i];
        }
    }

    /// <summary>
    /// Moves only the last coordinate, by at most ±0.00005 * magnitude. One Random per instance is
    /// reused across calls, because on .NET Framework a new Random is seeded from the clock.
    /// </summary>
    internal void Perturb(int pointIndex, double magnitude)
    {
        var index = pointIndex * dimension + dimension - 1;
        coordinates[index] += 0.0001 * magnitude * (random.NextDouble() - 0.5);
    }

    /// <summary>
    /// Each variant reads the first dimension entries of vertices. The direction these routines
    /// produce is arbitrary; ComputeSupportPlane fixes the side afterwards.
    /// </summary>
    private void ComputeNormal(int[] vertices, double[] normal)
    {
        switch (dimension)
        {
            case 2:
                ComputeNormal2D(vertices, normal);
                return;
            case 3:
                ComputeNormal3D(vertices, normal);
                return;
            case 4:
                ComputeNormal4D(vertices, normal);
                return;
            default:
                ComputeNormalND(vertices, normal);
                return;
        }
    }

    /// <summary>
    /// Rotates the edge (dx, dy) to (-dy, dx), then scales it to unit length.
    /// </summary>
    private void ComputeNormal2D(int[] vertices, double[] normal)
    {
        Difference(vertices[1], vertices[0], edgeA);
        var x = -edgeA[1];
        var y = edgeA[0];
        var length = Math.Sqrt(x * x + y * y);
        var scale = 1d / length;
        normal[0] = scale * x;
        normal[1] = scale * y;
    }

    private void ComputeNormal3D(int[] vertices, double[] normal)
    {
        Difference(vertices[1], vertices[0], edgeA);
        Difference(vertices[2], vertices[1], edgeB);
        var x = edgeA[1] * edgeB[2] - edgeA[2] * edgeB[1];
        var y = edgeA[2] * edgeB[0] - edgeA[0] * edgeB[2];
        var z = edgeA[0] * edgeB[1] - edgeA[1] * edgeB[0];
        var length = Math.Sqrt(x * x + y * y + z * z);
        var scale = 1d / length;
        normal[0] = scale * x;
        normal[1] = scale * y;
        normal[2] = scale * z;
    }

    /// <summary>
    /// Four-dimensional analogue of the cross product. Each component is a signed 3×3 minor of the
    /// three edges, so the result is orthogonal to all of them.
    /// </summary>
    private void ComputeNormal4D(int[] vertices, double[] normal)
    {
        Difference(vertices[1], vertices[0], edgeA);
        Difference(vertices[2], vertices[1], edgeB);
        Difference(vertices[3], vertices[2], edgeC);
        var a = edgeA;
        var b = edgeB;
        var c = edgeC;
        var x = a[3] * (b[2] * c[1] - b[1] * c[2]) + a[2] * (b[1] * c[3] - b[3] * c[1]) + a[1] * (b[3] * c[2] - b[2] * c[3]);
        var y = a[3] * (b[0] * c[2] - b[2] * c[0]) + a[2] * (b[3] * c[0] - b[0] * c[3]) + a[0] * (b[2] * c[3] - b[3] * c[2]);
        var z = a[3] * (b[1] * c[0] - b[0] * c[1]) + a[1] * (b[0] * c[3] - b[3] * c[0]) + a[0] * (b[3] * c[1] - b[1] * c[3]);
        var w = a[2] * (b[0] * c[1] - b[1] * c[0]) + a[1] * (b[2] * c[0] - b[0] * c[2]) + a[0] * (b[1] * c[2] - b[2] * c[1]);
        var length = Math.Sqrt(x * x + y * y + z * z + w * w);
        var scale = 1d / length;
        normal[0] = scale * x;
        normal[1] = scale * y;
        normal[2] = scale * z;
        normal[3] = scale * w;
    }

    /// <summary>
    /// For each column c, the rows are the vertex coordinates with column c replaced by ones. Up to
    /// one sign shared by all columns, each determinant is the cofactor giving normal component c.
    /// The matrix is rebuilt for every column because LuDecompose factors it in place.
    /// </summary>
    private void ComputeNormalND(int[] vertices, double[] normal)
    {
        var rowPivots = pivots;
        var matrix = luMatrix;
        var sumSquares = 0d;
        for (var column = 0; column < dimension; column++)
        {
            for (var row = 0; row < dimension; row++)
            {
                var offset = vertices[row] * dimension;
                for (var k = 0; k < dimension; k++)
                {
                    matrix[dimension * row + k] = k == column ? 1d : coordinates[offset + k];
                }
            }

            LuDecompose(matrix, dimension, rowPivots, luColumn);
            var determinant = 1d;
            for (var i = 0; i < dimension; i++)
            {
                if (rowPivots[i] != i)
                {
                    determinant *= -matrix[dimension * i + i];
                }
                else
                {
                    determinant *= matrix[dimension * i + i];
                }
            }

            normal[column] = determinant;
            sumSquares += determinant * determinant;
        }

        // Degenerate points make every determinant 0, so scale is infinite and each component
        // becomes NaN.
        var scale = 1d / Math.Sqrt(sumSquares);
        for (var i = 0; i < normal.Length; i++)
        {
            normal[i] *= scale;
        }
    }

    /// <summary>
    /// Returns |det| of a square matrix whose rows 0..lastRow come from rows; every later entry is
    /// (-1)^index * index / scale, where index is its flat position. With dimension 3, lastRow 1
    /// and scale 2, the third row is (3, -3.5, 4) from indices 6, 7 and 8.
    /// </summary>
    internal double ComputeVolume(double[][] rows, int lastRow, double scale)
    {
        var matrix = new double[dimension * dimension];
        var index = 0;
        for (var i = 0; i < dimension; i++)
        {
            for (var j = 0; j < dimension; j++)
            {
                if (i <= lastRow)
                {
                    matrix[index++] = rows[i][j];
                }
                else
                {
                    matrix[index] = Math.Pow(-1d, index) * index / scale;
                    index++;
                }
            }
        }
        return Math.Abs(Determinant(matrix));
    }

    /// <summary>
    /// Sizes 0 to 3 use closed forms, Sarrus' rule for 3. Larger sizes go through LuDecompose,
    /// which overwrites matrix.
    /// </summary>
    private double Determinant(double[] matrix)
    {
        switch (dimension)
        {
            case 0:
                return 0d;
            case 1:
                return matrix[0];
            case 2:
                return matrix[0] * matrix[3] - matrix[1] * matrix[2];
            case 3:
                return matrix[0] * matrix[4] * matrix[8] + matrix[1] * matrix[5] * matrix[6] + matrix[2] * matrix[3] * matrix[7]
                     - matrix[0] * matrix[5] * matrix[7] - matrix[1] * matrix[3] * matrix[8] - matrix[2] * matrix[4] * matrix[6];
            default:
                var rowPivots = new int[dimension];
                var column = new double[dimension];
                LuDecompose(matrix, dimension, rowPivots, column);
                var determinant = 1d;
                for (var i = 0; i < rowPivots.Length; i++)
                {
                    determinant *= matrix[dimension * i + i];
                    if (rowPivots[i] != i)
                    {
                        determinant *= -1d;
                    }
                }
                return determinant;
        }
    }

    /// <summary>
    /// Factors in place with partial pivoting, treating each stored row as a column of the factor;
    /// this factors the transpose, which has the same determinant. On return the diagonal holds U's
    /// pivots and rowPivots[r] is the index swapped with r, or r itself. Each differing entry means
    /// one sign change.
    /// </summary>
    private static void LuDecompose(double[] matrix, int size, int[] rowPivots, double[] column)
    {
        for (var i = 0; i < size; i++)
        {
            rowPivots[i] = i;
        }

        for (var row = 0; row < size; row++)
        {
            var rowOffset = row * size;
            var diagonal = rowOffset + row;
            // Copies the current stored row, then subtracts the sums over the first min(j, row)
            // earlier rows, writing the reduced values back.
            for (var i = 0; i < size; i++)
            {
                column[i] = matrix[rowOffset + i];
            }

            for (var j = 0; j < size; j++)
            {
                var limit = Math.Min(j, row);
                var sum = 0d;
                for (var k = 0; k < limit; k++)
                {
                    sum += matrix[k * size + j] * column[k];
                }
                column[j] -= sum;
                matrix[rowOffset + j] = column[j];
            }

            // Picks the largest magnitude at or after the diagonal and swaps that position with
            // the diagonal in every stored row.
            var pivot = row;
            for (var i = row + 1; i < size; i++)
            {
                if (Math.Abs(column[i]) > Math.Abs(column[pivot]))
                {
                    pivot = i;
                }
            }

            if (pivot != row)
            {
                for (var k = 0; k < size; k++)
                {
                    var offset = k * size;
                    var first = offset + pivot;
                    var second = offset + row;
                    var swap = matrix[first];
                    matrix[first] = matrix[second];
                    matrix[second] = swap;
                }
                rowPivots[row] = pivot;
            }

            // A zero pivot skips the division. The zero diagonal then makes the determinant zero.
            if (matrix[diagonal] != 0d)
            {
                for (var j = row + 1; j < size; j++)
                {
                    matrix[rowOffset + j] /= matrix[diagonal];
                }
            }
        }
    }
}
