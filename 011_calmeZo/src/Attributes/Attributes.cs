using System;
using System.Runtime.InteropServices;

namespace Attributes
{
	/// <summary>
	/// Can be applied several times to the same target, and derived types do not inherit it.
	/// </summary>
	[ComVisible(true)]
	[AttributeUsage(AttributeTargets.Assembly | AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Enum | AttributeTargets.Method | AttributeTargets.Property | AttributeTargets.Field | AttributeTargets.Event | AttributeTargets.Interface | AttributeTargets.Parameter | AttributeTargets.Delegate, AllowMultiple = true, Inherited = false)]
	internal sealed class MemberScopeAttribute : Attribute
	{
		public bool Exclude { get; set; }

		public bool ApplyToMembers { get; set; }

		public string Feature { get; set; }

		public bool StripAfterBuild { get; set; }
	}
}

namespace Markers
{
	/// <summary>
	/// At most once per class or struct, and not inherited.
	/// </summary>
	[AttributeUsage(AttributeTargets.Class | AttributeTargets.Struct, AllowMultiple = false, Inherited = false)]
	internal sealed class ClassMarkerAttribute : Attribute
	{
	}
}
