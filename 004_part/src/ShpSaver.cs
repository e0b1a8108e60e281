/*
 * Wraps native COM interface pointers in sealed classes that all derive from ComObjectBase with a
 * specific interface type and carry the same Guid attribute. Each class offers a constructor and
 * an explicit cast from IntPtr, and the cast maps a zero pointer to null. ItemCollection adds
 * overloads that reduce single-item and flag-less writes to one array-based SetItems call, and a
 * GetItems that allocates the result array for the caller.
 */
using System;
using System.Runtime.InteropServices;

[Guid("c0bfa96c-e089-44fb-8eaf-26f8796190da")]
internal sealed class ComObjectFy : ComObjectBase<IFirstInterface>
{
    public ComObjectFy(IntPtr pointer)
        : base(pointer)
    {
    }

    public static explicit operator ComObjectFy(IntPtr pointer)
    {
        // A zero pointer yields null instead of a wrapper, so callers can cast a native pointer
        // directly and then test the result for null.
        if (pointer != IntPtr.Zero)
        {
            return new ComObjectFy(pointer);
        }
        return null;
    }
}

[Guid("c0bfa96c-e089-44fb-8eaf-26f8796190da")]
internal sealed class ComObjectOl : ComObjectBase<ISecondInterface>
{
    public ComObjectOl(IntPtr pointer)
        : base(pointer)
    {
    }

    public static explicit operator ComObjectOl(IntPtr pointer)
    {
        if (pointer != IntPtr.Zero)
        {
            return new ComObjectOl(pointer);
        }
        return null;
    }
}

[Guid("c0bfa96c-e089-44fb-8eaf-26f8796190da")]
internal sealed class ComObjectPw : ComObjectBase<IThirdInterface>
{
    public ComObjectPw(IntPtr pointer)
        : base(pointer)
    {
    }

    public static explicit operator ComObjectPw(IntPtr pointer)
    {
        if (pointer != IntPtr.Zero)
        {
            return new ComObjectPw(pointer);
        }
        return null;
    }
}

[Guid("c0bfa96c-e089-44fb-8eaf-26f8796190da")]
internal sealed partial class ItemCollection : ComObjectBase<IItemInterface>
{
    public ItemCollection(IntPtr pointer)
        : base(pointer)
    {
    }

    public CollectionItem[] GetItems(int start, int count)
    {
        // The array holds count entries and is filled by the three-argument GetItems; a negative
        // count throws OverflowException here.
        CollectionItem[] items = new CollectionItem[count];
        GetItems(start, count, items);
        return items;
    }

    public void SetItem(int index, CollectionItem item)
    {
        // Uses flag -1, the same value SetItems(index, items) gives each item.
        SetItem(index, item, -1);
    }

    public void SetItem(int index, CollectionItem item, int flag)
    {
        // Wrapping the item and flag in one-element arrays sends every write through the
        // array-based SetItems.
        SetItems(index, new CollectionItem[] { item }, new int[] { flag });
    }

    public void SetItems(int index, CollectionItem[] items)
    {
        // The flags array runs parallel to items, one -1 per item, so three items give {-1, -1,
        // -1}.
        int[] flags = new int[items.Length];
        for (int i = 0; i < items.Length; i++)
        {
            flags[i] = -1;
        }
        SetItems(index, items, flags);
    }

    public static explicit operator ItemCollection(IntPtr pointer)
    {
        if (pointer != IntPtr.Zero)
        {
            return new ItemCollection(pointer);
        }
        return null;
    }
}

[Guid("c0bfa96c-e089-44fb-8eaf-26f8796190da")]
internal sealed class ComObjectAko : ComObjectBase<IFourthInterface>
{
    public ComObjectAko(IntPtr pointer)
        : base(pointer)
    {
    }

    public static explicit operator ComObjectAko(IntPtr pointer)
    {
        if (pointer != IntPtr.Zero)
        {
            return new ComObjectAko(pointer);
        }
        return null;
    }
}

[Guid("c0bfa96c-e089-44fb-8eaf-26f8796190da")]
internal sealed class ComObjectAkz : ComObjectBase<IFifthInterface>
{
    public ComObjectAkz(IntPtr pointer)
        : base(pointer)
    {
    }

    public static explicit operator ComObjectAkz(IntPtr pointer)
    {
        if (pointer != IntPtr.Zero)
        {
            return new ComObjectAkz(pointer);
        }
        return null;
    }
}
