namespace Licensing;

using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

using App.Crypto;

internal partial class CryptoLicenseProvider : LicenseProvider
{
	internal partial class SecretBlob
	{
		private sealed partial class FibonacciSolver
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			public static SecretBlob ComputeFibonacci(SecretBlob value, SecretBlob modulus)
			{
				if (modulus.DataLength == 1u)
				{
					return (SecretBlob)SolveSingleDigit(value, modulus.Data[0]);
				}
				SecretBlob[] factors = new SecretBlob[2];
				factors[0] = (SecretBlob)0;
				factors[1] = (SecretBlob)1;
				SecretBlob[] quotients = new SecretBlob[2];
				SecretBlob[] remainders = new SecretBlob[2];
				remainders[0] = (SecretBlob)0;
				remainders[1] = (SecretBlob)0;
				int step = 0;
				SecretBlob previous = modulus;
				SecretBlob current = value;
				MatrixState state = new MatrixState(modulus);
				while (current != 0u)
				{
					if (step > 1)
					{
						SecretBlob next = state.Reduce(factors[0], factors[1] * quotients[0]);
						factors[0] = factors[1];
						factors[1] = next;
					}
					SecretBlob[] division = DivideWithRemainder(previous, current);
					quotients[0] = quotients[1];
					quotients[1] = division[0];
					remainders[0] = remainders[1];
					remainders[1] = division[1];
					previous = current;
					current = division[1];
					step++;
				}
				if (remainders[0] != 1u)
				{
					throw new ArithmeticException(ResourceKeyLoader.LoadString(1100));
				}
				return state.Reduce(factors[0], factors[1] * quotients[0]);
			}
		}
	}

	internal struct NativeRecord
	{
		public IntPtr Handle;

		public int Flags;

		[MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
		public string FileName;

		[MarshalAs(UnmanagedType.ByValTStr, SizeConst = 132)]
		public string AlternateName;

		public uint Attributes;

		[MarshalAs(UnmanagedType.ByValArray, SizeConst = 8)]
		public byte[] Reserved;

		public int Status;

		public uint CreatedStamp;

		public uint AccessedStamp;

		public IntPtr Token;

		public TreeNode LeftNode;

		public TreeNode RightNode;

		public TreeNode ParentNode;

		public bool IsLeaf;

		public TreeNode NextNode;

		public TreeNode PreviousNode;

		public int Depth;

		public int Size;
	}

	internal struct TreeNode
	{
		public IntPtr Address;

		public LabelBuffer LeftLabel;

		public LabelBuffer RightLabel;

		public int Level;
	}

	[GeneratedCode("wsdl", "2.0.50727.42")]
	internal delegate void ActivateCompletedEventHandler(object sender, ActivateCompletedEventArgs e);

	internal struct LabelBuffer
	{
		[MarshalAs(UnmanagedType.ByValTStr, SizeConst = 16)]
		public string Text;
	}
}
