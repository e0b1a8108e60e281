/*
 * Wraps raw native pointers in typed handle classes built on anb, each with an explicit cast from
 * IntPtr that yields null for a zero pointer instead of a handle. UwBufferHandle adds helpers that
 * pack items into arrays for jwi and jwk.
 */
using System;
using System.Runtime.InteropServices;

// ReSharper disable InconsistentNaming

[Guid("c0bfa96c-e089-44fb-8eaf-26f8796190da")]
internal sealed class AemHandle : anb<aem>
{
	public AemHandle(IntPtr intPtr)
		: base(intPtr)
	{

	}

	public static explicit operator AemHandle(IntPtr intPtr)
	{
		// A zero pointer becomes null rather than a handle, so callers must null-check the cast
		// result.
		if (intPtr == IntPtr.Zero) return null;
		return new AemHandle(intPtr);
	}
}

[Guid("c0bfa96c-e089-44fb-8eaf-26f8796190da")]
internal sealed class AdyHandle : anb<ady>
{
	public AdyHandle(IntPtr intPtr)
		: base(intPtr)
	{

	}

	public static explicit operator AdyHandle(IntPtr intPtr)
	{
		if (intPtr == IntPtr.Zero) return null;
		return new AdyHandle(intPtr);
	}
}

[Guid("c0bfa96c-e089-44fb-8eaf-26f8796190da")]
internal sealed class AccHandle : anb<acc>
{
	public AccHandle(IntPtr intPtr)
		: base(intPtr)
	{

	}

	public static explicit operator AccHandle(IntPtr intPtr)
	{
		if (intPtr == IntPtr.Zero) return null;
		return new AccHandle(intPtr);
	}
}

[Guid("c0bfa96c-e089-44fb-8eaf-26f8796190da")]
internal sealed partial class UwBufferHandle : anb<oe>
{
	public UwBufferHandle(IntPtr intPtr)
		: base(intPtr)
	{

	}

	/// <summary>
	/// Allocates a count-long array and hands it, with index, to jwi, then returns that same array;
	/// a negative count throws before jwi runs.
	/// </summary>
	public uw[] QueryItems(int index, int count)
	{
		uw[] items = new uw[count];
		jwi(index, count, items);
		return items;
	}

	public void AttachItem(int index, uw item)
	{
		// Position -1 is the same value AttachItems gives every item.
		AttachItemAt(index, item, -1);
	}

	public void AttachItemAt(int index, uw item, int position)
	{
		// Wraps the single item and its position in one-element arrays so jwk receives parallel
		// arrays of equal length.
		jwk(index, new uw[] { item }, new int[] { position });
	}

	public void AttachItems(int index, uw[] items)
	{
		// positions parallels items one-to-one, so three items give {-1, -1, -1}; a null items
		// array throws here.
		int[] positions = new int[items.Length];
		for (int i = 0; i < items.Length; i++)
		{
			positions[i] = -1;
		}
		jwk(index, items, positions);
	}

	public static explicit operator UwBufferHandle(IntPtr intPtr)
	{
		if (intPtr == IntPtr.Zero) return null;
		return new UwBufferHandle(intPtr);
	}
}

[Guid("c0bfa96c-e089-44fb-8eaf-26f8796190da")]
internal sealed class GkHandle : anb<gk>
{
	public GkHandle(IntPtr intPtr)
		: base(intPtr)
	{

	}

	public static explicit operator GkHandle(IntPtr intPtr)
	{
		if (intPtr == IntPtr.Zero) return null;
		return new GkHandle(intPtr);
	}
}
