/*
 * Variable is 1, Defects is implicitly 2 and Defectives is 4, so each is a distinct bit.
 */
namespace BelviMex.Interop.quameTo
{
	using System;
	using System.Runtime.InteropServices;

	[Guid("F11F09D5-DA3E-4D8F-8536-ED05433FCC8A")]
	public enum TestDatTypeConstants
	{
		Variable = 1,
		Defects,
		Defectives = 4
	}
}
