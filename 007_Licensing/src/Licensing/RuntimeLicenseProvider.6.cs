using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using App.Resources2;

namespace Licensing
{
    internal partial class RuntimeLicenseProvider : LicenseProvider
    {
        #region Public classes

        internal partial class FieldElement
        {
            private sealed partial class FieldMath
            {
                [MethodImpl( MethodImplOptions.NoInlining )]
                public static FieldElement ExtendedGcd
                    ( FieldElement value,
                      FieldElement modulus )
                {
                    if ( modulus.IIOIPCNBOBECKGGNAFFDMIBKNELHFECDHEPH == 1u )
                    {
                        return (FieldElement)OOEECHFNKGGGKCFNOALDDNEBJGFDBEKANMKI( value,
                            modulus.FFHPINGBCKCCOAIMOFHCBIFILMAGLGLNOHCG[0] );
                    }

                    var coefficients = new FieldElement[2];
                    coefficients[0] = (FieldElement)0;
                    coefficients[1] = (FieldElement)1;
                    var quotients = new FieldElement[2];
                    var remainders = new FieldElement[2];
                    remainders[0] = (FieldElement)0;
                    remainders[1] = (FieldElement)0;
                    var step = 0;
                    var dividend = modulus;
                    var divisor = value;
                    var reducer = new FieldElement.DOMPBJPBOCCKBIPNDEGDIDHGFNFEGEGMIMKD( modulus );

                    while ( divisor != 0u )
                    {
                        if ( step > 1 )
                        {
                            var next = reducer.APEOEFBDJODCHGDGLIJIDPDDHDODNHGHDDEE( coefficients[0],
                                coefficients[1] * quotients[0] );
                            coefficients[0] = coefficients[1];
                            coefficients[1] = next;
                        }

                        var division = CMFAAIDAABDOABJNMMKLICPMJLEIGNGMMPNM( dividend, divisor );
                        quotients[0] = quotients[1];
                        quotients[1] = division[0];
                        remainders[0] = remainders[1];
                        remainders[1] = division[1];
                        dividend = divisor;
                        divisor = division[1];
                        step++;
                    }

                    if ( remainders[0] != 1u )
                    {
                        throw new ArithmeticException( EmbeddedStringLoader.LookupString( 984 ) );
                    }

                    return reducer.APEOEFBDJODCHGDGLIJIDPDDHDODNHGHDDEE( coefficients[0],
                        coefficients[1] * quotients[0] );
                }
            }
        }
        #endregion

        #region Nested Struct

        internal struct NativeLicenseInfo
        {
            public nint Handle;

            public int StructSize;

            [MarshalAs(
                 UnmanagedType.ByValTStr
               , SizeConst = 260 )]
            public string FileName;

            [MarshalAs(
                 UnmanagedType.ByValTStr
               , SizeConst = 132 )]
            public string Description;

            public uint Flags;

            [MarshalAs(
                 UnmanagedType.ByValArray
               , SizeConst = 8 )]
            public byte[] Reserved;

            public int Status;

            public uint Timestamp;

            public uint Checksum;

            public nint Token;

            public NativeLinkNode FirstLink;

            public NativeLinkNode SecondLink;

            public NativeLinkNode ThirdLink;

            public bool IsActive;

            public NativeLinkNode Parent;

            public NativeLinkNode Child;

            public int Index;

            public int Count;
        }

        [StructLayout( LayoutKind.Sequential )]
        internal struct NativeLinkNode
        {
            public nint Address;

            public NativeKeyBlock KeyBlock;

            public NativeKeyBlock AltKeyBlock;

            public int Version;
        }

        [GeneratedCode( "wsdl",
             "2.0.50727.42" )]
        internal delegate void LicenseChangedHandler
            ( object sender, JCOKOIDDPFKLHGGNJONGFKLALHIHLGNBKPMO e );

        [StructLayout( LayoutKind.Sequential )]
        internal struct NativeKeyBlock
        {
            [MarshalAs(
                 UnmanagedType.ByValTStr
               , SizeConst = 16 )]
            public string KeyText;
        }
        #endregion
    }
}
