/*
 * Passes a native pointer to the aha<zp> base constructor; the explicit IntPtr cast yields null
 * for IntPtr.Zero.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;

[Guid("c0bfa96c-e089-44fb-8eaf-26f8796190da")]
internal sealed class ComInterfaceTo : aha<zp>
{
    public ComInterfaceTo(IntPtr pointer) : base(pointer)
    {
    }

    public static explicit operator ComInterfaceTo(IntPtr pointer)
    {
        // A zero pointer casts to null, so callers must null-check.
        if (!(pointer == IntPtr.Zero))
        {
            return new ComInterfaceTo(pointer);
        }
        return null;
    }
}
