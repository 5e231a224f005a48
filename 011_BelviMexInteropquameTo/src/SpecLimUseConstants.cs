/*
 * Each member is a single bit, so values combine with OR; without [Flags], UseUSL | UseLSL (0x22)
 * prints as 34.
 */
namespace BelviMex.Interop.quameTo
{
	using System;
	using System.Runtime.InteropServices;

	[Guid("82A45732-A976-418D-90AD-2483E77F3A2D")]
	public enum SpecLimUseConstants
	{
		UseURL = 0x1,
		UseUSL = 0x2,
		UseUGB = 0x4,
		UseTAR = 0x8,
		UseLGB = 0x10,
		UseLSL = 0x20,
		UseLRL = 0x40,
		UseUWP = 0x100,
		UseLWP = 0x200,
		UseUSG = 0x1000,
		UseLSG = 0x2000,
		UseUDS = 0x10000,
		UseLDS = 0x20000
	}
}
