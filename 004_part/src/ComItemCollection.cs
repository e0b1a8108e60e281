/*
 * Gives an aha<ahu> pointer array helpers: Allocate fills a new array through nvd, and every
 * insert reaches nvf with parallel item and position arrays.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;

[Guid("c0bfa96c-e089-44fb-8eaf-26f8796190da")]
internal sealed partial class ComItemCollection : aha<ahu>
{
    public ComItemCollection(IntPtr pointer) : base(pointer)
    {
    }

    /// <summary>
    /// A negative count throws when the array is created, before nvd runs.
    /// </summary>
    public ahy[] Allocate(int index, int count)
    {
        ahy[] ahyArray = new ahy[count];
        this.nvd(index, count, ahyArray);
        return ahyArray;
    }

    public void Add(int index, ahy item)
    {
        // Uses -1 as the position, as InsertRange does for each item.
        this.Insert(index, item, -1);
    }

    public void Insert(int index, ahy item, int position)
    {
        this.nvf(index, new ahy[] { item }, new int[] { position });
    }

    public void InsertRange(int index, ahy[] items)
    {
        int[] numArray = new int[items.Length];
        for (int i = 0; i < items.Length; i++)
        {
            // Each item gets -1, so both arrays have equal length; empty items sends two empty
            // arrays.
            numArray[i] = -1;
        }
        this.nvf(index, items, numArray);
    }

    public static explicit operator ComItemCollection(IntPtr pointer)
    {
        if (!(pointer == IntPtr.Zero))
        {
            return new ComItemCollection(pointer);
        }
        return null;
    }
}
