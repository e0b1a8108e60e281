/// <summary>
/// Keys a Halfspace by its index list with one position skipped, so two halfspaces that share every
/// other index in the same order get equal keys. SwapLinks then writes each owner's Id into the
/// other owner's Neighbors at its own skipped position. Next and Previous let keys sit in linked
/// lists.
/// </summary>
internal sealed class AdjacencyKey
{
    public int skipIndex;

    public Halfspace owner;

    public uint hash;

    public AdjacencyKey Next;

    public AdjacencyKey Previous;

    public int[] values;

    public AdjacencyKey(int initialSize)
    {
        values = new int[initialSize - 1];
    }

    public void Assign(Halfspace seg, int pt, int otherPt)
    {
        owner = seg;
        skipIndex = pt;

        // The hash starts at 23, and each kept index v does h += 31·h + v in wrapping uint
        // arithmetic; values [1, 2] give 737, then 23586.
        uint hashValue = 23u;
        int[] data = seg.Indices;
        int j = 0;
        for (int i = 0; i < pt; i++)
        {
            values[j++] = data[i];
            hashValue += 31u * hashValue + (uint)data[i];
        }

        for (int i = pt + 1; i < data.Length; i++)
        {
            values[j++] = data[i];
            hashValue += 31u * hashValue + (uint)data[i];
        }

        hash = hashValue;
    }

    public static bool AreEqual(AdjacencyKey pair1, AdjacencyKey pair2, int checkMode)
    {
        if (pair1.hash != pair2.hash)
        {
            return false;
        }

        int[] data1 = pair1.values;
        int[] data2 = pair2.values;

        for (int i = 0; i < data1.Length; i++)
        {
            if (data1[i] != data2[i])
            {
                return false;
            }
        }

        return true;
    }

    public static void SwapLinks(AdjacencyKey nextPairFromSeg1, AdjacencyKey nextPairFromSeg2)
    {
        nextPairFromSeg1.owner.Neighbors[nextPairFromSeg1.skipIndex] =
            nextPairFromSeg2.owner.Id;

        nextPairFromSeg2.owner.Neighbors[nextPairFromSeg2.skipIndex] =
            nextPairFromSeg1.owner.Id;
    }
}
