/*
 * Query options for a field. Comparison kinds use the values 0 to 9, while the return, update and
 * ordering options are separate bits from 16 to 512.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
	 [Guid("A5075C9F-1045-43F4-928B-CB2D155D46F3")]
	 public enum SQLFlagConstants : int
	{
		NoSQLFlags = 0,
		WhereEqual = 1,
		WhereGreater = 2,
		WhereGreaterEqual = 3,
		WhereLess = 4,
		WhereLessEqual = 5,
		WhereNotEqual = 6,
		WhereBitSet = 8,
		WhereBetween = 9,
		ReturnField = 16,
		UpdateField = 32,
		ReturnItemData = 64,
		OrderByAscending = 256,
		OrderByDescending = 512,
	}
}
