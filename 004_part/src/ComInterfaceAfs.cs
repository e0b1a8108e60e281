/*
 * Passes a native pointer to the aha<aeq> base constructor; the explicit IntPtr cast yields null
 * for IntPtr.Zero.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;

[Guid("c0bfa96c-e089-44fb-8eaf-26f8796190da")]
internal sealed class ComInterfaceAfs : aha<aeq>
{
    public ComInterfaceAfs(IntPtr pointer) : base(pointer)
    {
    }

    public static explicit operator ComInterfaceAfs(IntPtr pointer)
    {
        // A zero pointer casts to null, so callers must null-check.
        if (!(pointer == IntPtr.Zero))
        {
            return new ComInterfaceAfs(pointer);
        }
        return null;
    }
}
