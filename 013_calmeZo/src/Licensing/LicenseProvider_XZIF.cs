using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Licensing
{
	[DesignTimeVisible(false)]
	internal partial class AppLicenseProvider : LicenseProvider
	{
		internal partial class BigUInt
		{
			private sealed partial class BigMath
			{
				[MethodImpl(MethodImplOptions.NoInlining)]
				public static BigUInt ShiftRight(BigUInt value, int shift)
				{
					if (shift == 0)
					{
						return new BigUInt(value);
					}
					int wordShift = shift >> 5;
					int bitShift = shift & 0x1F;
					BigUInt result = new BigUInt(BigUIntSign.Positive, value.length - (uint)wordShift + 1u);
					uint i = (uint)(result.data.Length - 1);
					if (bitShift != 0)
					{
						uint carry = 0u;
						while (i-- > 0u)
						{
							uint word = value.data[i + wordShift];
							result.data[i] = (word >> shift) | carry;
							carry = word << 32 - shift;
						}
					}
					else
					{
						while (i-- > 0u)
						{
							result.data[i] = value.data[i + wordShift];
						}
					}
					result.Normalize();
					return result;
				}

				[MethodImpl(MethodImplOptions.NoInlining)]
				public static BigUInt MultiplyByScalar(BigUInt value, uint factor)
				{
					BigUInt result = new BigUInt(BigUIntSign.Positive, value.length + 1u);
					uint i = 0u;
					ulong carry = 0uL;
					do
					{
						carry += (ulong)value.data[i] * (ulong)factor;
						result.data[i] = (uint)carry;
						carry >>= 32;
					}
					while (++i < value.length);
					result.data[i] = (uint)carry;
					result.Normalize();
					return result;
				}

				[MethodImpl(MethodImplOptions.NoInlining)]
				public static void MultiplyAddRow(uint[] x, uint xOffset, uint xLength, uint[] y, uint yOffset, uint yLength, uint[] dest, uint destOffset)
				{
					uint xEnd = xOffset + xLength;
					uint yEnd = yOffset + yLength;
					uint destIndex = destOffset;
					for (uint i = xOffset; i < xEnd; i++, destIndex++)
					{
						if (x[i] == 0u)
						{
							continue;
						}
						ulong carry = 0uL;
						uint k = destIndex;
						for (uint j = yOffset; j < yEnd; j++, k++)
						{
							carry += (ulong)x[i] * (ulong)y[j] + dest[k];
							dest[k] = (uint)carry;
							carry >>= 32;
						}
						if (carry != 0uL)
						{
							dest[k] = (uint)carry;
						}
					}
				}

				[MethodImpl(MethodImplOptions.NoInlining)]
				public static void AddMultipleRange(uint[] x, int xOffset, int xLength, uint[] y, int yOffset, int yLength, uint[] dest, int destOffset, int destLength)
				{
					uint xEnd = (uint)xOffset + (uint)xLength;
					uint yEnd = (uint)yOffset + (uint)yLength;
					uint destIndex = (uint)destOffset;
					uint destEnd = destIndex + (uint)destLength;
					for (uint i = (uint)xOffset; i < xEnd; i++, destIndex++)
					{
						if (x[i] == 0u)
						{
							continue;
						}
						ulong carry = 0uL;
						uint k = destIndex;
						for (uint j = (uint)yOffset; j < yEnd && k < destEnd; j++, k++)
						{
							carry += (ulong)x[i] * (ulong)y[j] + dest[k];
							dest[k] = (uint)carry;
							carry >>= 32;
						}
						if (carry != 0uL && k < destEnd)
						{
							dest[k] = (uint)carry;
						}
					}
				}

				[MethodImpl(MethodImplOptions.NoInlining)]
				public static BigUInt GreatestCommonDivisor(BigUInt a, BigUInt b)
				{
					BigUInt x = a;
					BigUInt y = b;
					BigUInt g = y;
					while (x.length > 1u)
					{
						g = x;
						x = y % x;
						y = g;
					}
					if (x == 0u)
					{
						return g;
					}
					uint xs = x.data[0];
					uint ys = y % xs;
					int shift = 0;
					while (((ys | xs) & 1u) == 0u)
					{
						ys >>= 1;
						xs >>= 1;
						shift++;
					}
					while (ys != 0u)
					{
						while ((ys & 1u) == 0u)
						{
							ys >>= 1;
						}
						while ((xs & 1u) == 0u)
						{
							xs >>= 1;
						}
						if (ys >= xs)
						{
							ys = ys - xs >> 1;
						}
						else
						{
							xs = xs - ys >> 1;
						}
					}
					return (BigUInt)(xs << shift);
				}

				[MethodImpl(MethodImplOptions.NoInlining)]
				public static uint InverseModulo(BigUInt value, uint modulus)
				{
					uint b = modulus;
					uint a = value % modulus;
					uint p0 = 0u;
					uint p1 = 1u;
					while (a != 0u)
					{
						if (a == 1u)
						{
							return p1;
						}
						p0 += b / a * p1;
						b %= a;
						if (b == 0u)
						{
							break;
						}
						if (b == 1u)
						{
							return modulus - p0;
						}
						p1 += a / b * p0;
						a %= b;
					}
					return 0u;
				}

				[MethodImpl(MethodImplOptions.NoInlining)]
				public static BigUInt ModularExponent(BigUInt value, BigUInt modulus)
				{
					if (modulus.length == 1u)
					{
						return (BigUInt)InverseModulo(value, modulus.data[0]);
					}
					BigUInt[] p = new BigUInt[2];
					p[0] = (BigUInt)0;
					p[1] = (BigUInt)1;
					BigUInt[] q = new BigUInt[2];
					BigUInt[] r = new BigUInt[2];
					r[0] = (BigUInt)0;
					r[1] = (BigUInt)0;
					int step = 0;
					BigUInt a = modulus;
					BigUInt b = value;
					ModularReducer reducer = new ModularReducer(modulus);
					while (b != 0u)
					{
						if (step > 1)
						{
							BigUInt next = reducer.Difference(p[0], p[1] * q[0]);
							p[0] = p[1];
							p[1] = next;
						}
						BigUInt[] quotientAndRemainder = DivideWithRemainder(a, b);
						q[0] = q[1];
						q[1] = quotientAndRemainder[0];
						r[0] = r[1];
						r[1] = quotientAndRemainder[1];
						a = b;
						b = quotientAndRemainder[1];
						step++;
					}
					if (r[0] != 1u)
					{
						throw new ArithmeticException(c.ae.lc(1728));
					}
					return reducer.Difference(p[0], p[1] * q[0]);
				}
			}
		}

		internal struct FileEntryRecord
		{
			public IntPtr Handle;

			public int ProcessId;

			[MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
			public string FilePath;

			[MarshalAs(UnmanagedType.ByValTStr, SizeConst = 132)]
			public string FileName;

			public uint ThreadCount;

			[MarshalAs(UnmanagedType.ByValArray, SizeConst = 8)]
			public byte[] Signature;

			public int Flags;

			public uint UsageCount;

			public uint ParentCount;

			public IntPtr BaseAddress;

			public ChainLink Left;

			public ChainLink Right;

			public ChainLink Parent;

			public bool IsRoot;

			public ChainLink FirstChild;

			public ChainLink NextSibling;

			public int Depth;

			public int Order;
		}

		internal struct ChainLink
		{
			public IntPtr Address;

			public LabelBuffer Head;

			public LabelBuffer Tail;

			public int Length;
		}

		[GeneratedCode("wsdl", "2.0.50727.42")]
		internal delegate void StatusChangedHandler(object sender, StatusEventArgs e);

		internal struct LabelBuffer
		{
			[MarshalAs(UnmanagedType.ByValTStr, SizeConst = 16)]
			public string Text;
		}
	}
}

namespace FeatureFlags
{
	[ComVisible(true)]
	[AttributeUsage(AttributeTargets.Assembly | AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Enum | AttributeTargets.Method | AttributeTargets.Property | AttributeTargets.Field | AttributeTargets.Event | AttributeTargets.Interface | AttributeTargets.Parameter | AttributeTargets.Delegate, AllowMultiple = true, Inherited = false)]
	internal sealed class FeatureFlagAttribute : Attribute
	{
		private bool isLocked;

		private bool isVisible;

		private bool isEnabled;

		private string label;

		[MethodImpl(MethodImplOptions.NoInlining)]
		[SpecialName]
		public bool GetIsLocked()
		{
			return isLocked;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		[SpecialName]
		public void SetIsLocked(bool e)
		{
			isLocked = e;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		[SpecialName]
		public bool GetIsVisible()
		{
			return isVisible;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		[SpecialName]
		public void SetIsVisible(bool e)
		{
			isVisible = e;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		[SpecialName]
		public string GetLabel()
		{
			return label;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		[SpecialName]
		public void SetLabel(string e)
		{
			label = e;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		[SpecialName]
		public bool GetIsEnabled()
		{
			return isEnabled;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		[SpecialName]
		public void SetIsEnabled(bool e)
		{
			isEnabled = e;
		}
	}
}

namespace Markers
{
	[AttributeUsage(AttributeTargets.Class | AttributeTargets.Struct, AllowMultiple = false, Inherited = false)]
	internal sealed class MarkerAttribute : Attribute
	{
		[MethodImpl(MethodImplOptions.NoInlining)]
		public MarkerAttribute()
		{
		}
	}
}

namespace SyncHelpers
{
	using Licensing;

	internal class SynchronizedFormatter
	{
		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string FormatSynchronized(bool option1, bool option2, bool option3, bool option4, bool option5, bool option6)
		{
			lock (AppLicenseProvider.SyncLock)
			{
				AppLicenseProvider.SetFlag(false);
				return AppLicenseProvider.FormatInfo(option1, option3, option4, option2, option5, option6);
			}
		}
	}
}
