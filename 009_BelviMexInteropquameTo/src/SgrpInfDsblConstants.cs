/*
 * Names two integer codes, 1 and 2, and leaves 0 without a member.
 */
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo;

[Guid("6DE98754-C92A-4676-8777-1EEF26A13062")]
public enum SgrpInfDsblConstants
{
	Disabled = 1,
	Incomplete = 2
}
