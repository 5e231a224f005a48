/*
 * Standard, Audit and Archive are implicitly 0, 1 and 2; TableTypeMask is 15, the low four bits.
 */
namespace BelviMex.Interop.quameTo
{
	using System;
	using System.Runtime.InteropServices;

	[Guid("48869001-7C17-4ED9-8A0E-920D15A331A6")]
	public enum TableTypes
	{
		TableTypeStandard,
		TableTypeAudit,
		TableTypeArchive,
		TableTypeMask = 15
	}
}
