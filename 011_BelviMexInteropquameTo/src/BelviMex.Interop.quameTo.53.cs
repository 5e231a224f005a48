/*
 * Declares COM-imported coclasses so managed code can create five COM record objects by class GUID
 * and call them through the interfaces each class lists. Every member is an extern InternalCall
 * declaration with no managed body, so the runtime forwards each call to the underlying COM
 * object. The classes share a common shape. Methods taking a Database return bool, as do the five
 * index and navigation methods, while UpdateRec and AddRec take another object of the class's own
 * interface and return nothing. Record values and their SQLFlagConstants flags live in the COM
 * object, not in managed fields.
 */
using BelviMex;
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;
namespace BelviMex.Interop.quameTo
{
	/// <summary>
	/// ComImport with this Guid makes `new DselSiteClass()` create the COM class registered under
	/// that CLSID. ClassInterface((short)0) is ClassInterfaceType.None, so no extra class interface
	/// is generated and callers reach members through _DselSite and DselSite.
	/// </summary>
	[ComImport, ClassInterface((short)0), Guid("85307859-EC18-40EF-AAE4-E87EE5D6B546"), TypeLibType((short)2)]
	public class DselSiteClass : _DselSite, DselSite
	{
		/// <summary>
		/// DispIds 1610809364 through 1610809379 here are the same values DselTestClass and
		/// DselTsgpClass use for the same member names, so the three classes line up member for
		/// member.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809364)]
		public virtual extern void Clear();
		/// <summary>
		/// InitializeFlags takes one SQLFlagConstants value, the same type as the per-field Flag
		/// properties declared on EmplInfClass.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809365)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
		/// <summary>
		/// Options carries the Optional attribute, so C# callers may leave it out. DB is passed as
		/// a COM interface pointer rather than through IDispatch.
		/// </summary>
		[DispId(1610809366), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
		/// <summary>
		/// AddBuffer has exactly the same parameters and result type as Add, so the compiler cannot
		/// catch a call to one that was meant for the other. Only the DispId, one higher, tells
		/// them apart.
		/// </summary>
		[DispId(1610809367), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
		[DispId(1610809368), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809369)]
		public virtual extern bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		/// <summary>
		/// DeleteBuffer repeats Delete's signature, so as with Add and AddBuffer, only the member
		/// name and DispId keep them apart.
		/// </summary>
		[DispId(1610809370), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809371)]
		public virtual extern bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809372)]
		public virtual extern bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809373)]
		public virtual extern void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] DselSite Value);
		[DispId(1610809374), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void AddRec([In][MarshalAs(UnmanagedType.Interface)] DselSite Value);
		[DispId(1610809375), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool GotoRec([In] int Index);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809376)]
		public virtual extern bool FirstRec();
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809377)]
		public virtual extern bool NextRec();
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809378)]
		public virtual extern bool PrevRec();
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809379)]
		public virtual extern bool LastRec();
	}
	/// <summary>
	/// Has the same member list and DispIds as DselSiteClass, but UpdateRec and AddRec take
	/// DselTest, so only DselTest objects can be passed to them.
	/// </summary>
	[TypeLibType((short)2), ClassInterface((short)0), ComImport, Guid("90C7A8B7-D621-477A-95DE-35C05047B98B")]
	public class DselTestClass : _DselTest, DselTest
	{
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809364)]
		public virtual extern void Clear();
		[DispId(1610809365), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
		[DispId(1610809366), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);
		[DispId(1610809367), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809368)]
		public virtual extern bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809369), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);
		[DispId(1610809370), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809371), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809372)]
		public virtual extern bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		[DispId(1610809373), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface), In] DselTest Value);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809374)]
		public virtual extern void AddRec([In][MarshalAs(UnmanagedType.Interface)] DselTest Value);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809375)]
		public virtual extern bool GotoRec([In] int Index);
		[DispId(1610809376), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FirstRec();
		[DispId(1610809377), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool NextRec();
		[DispId(1610809378), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool PrevRec();
		[DispId(1610809379), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool LastRec();
	}
	/// <summary>
	/// Repeats the DselSiteClass layout with DselTsgp as the argument of UpdateRec and AddRec.
	/// Apart from its interfaces and those argument types, its CLSID is what sets it apart.
	/// </summary>
	[TypeLibType((short)2), ClassInterface((short)0), ComImport, Guid("97C3B75A-DC10-47FE-BC20-DEDBB2D45060")]
	public class DselTsgpClass : _DselTsgp, DselTsgp
	{
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809364)]
		public virtual extern void Clear();
		[DispId(1610809365), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809366)]
		public virtual extern bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);
		[DispId(1610809367), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809368)]
		public virtual extern bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809369)]
		public virtual extern bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809370)]
		public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809371)]
		public virtual extern bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809372)]
		public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		[DispId(1610809373), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] DselTsgp Value);
		[DispId(1610809374), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void AddRec([In][MarshalAs(UnmanagedType.Interface)] DselTsgp Value);
		[DispId(1610809375), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool GotoRec([In] int Index);
		[DispId(1610809376), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FirstRec();
		[DispId(1610809377), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool NextRec();
		[DispId(1610809378), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool PrevRec();
		[DispId(1610809379), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool LastRec();
	}
	/// <summary>
	/// Declares no Add, AddBuffer, Edit, Delete or DeleteBuffer, so through this class a Database
	/// is reached only by Find and FillList. Its DispIds start at 1610809378, so the same member
	/// names carry different IDs than in the Dsel classes.
	/// </summary>
	[ComImport, ClassInterface((short)0), Guid("2DBF8225-228B-4CC8-9417-16B4C7910E48"), TypeLibType((short)2)]
	public class EmplCorpViewClass : _EmplCorpView, EmplCorpView
	{
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809378)]
		public virtual extern void Clear();
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809379)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809380)]
		public virtual extern bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
		[DispId(1610809381), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
		[DispId(1610809382), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] EmplCorpView Value);
		[DispId(1610809383), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void AddRec([In][MarshalAs(UnmanagedType.Interface)] EmplCorpView Value);
		[DispId(1610809384), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool GotoRec([In] int Index);
		[DispId(1610809385), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FirstRec();
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809386)]
		public virtual extern bool NextRec();
		[DispId(1610809387), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool PrevRec();
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809388)]
		public virtual extern bool LastRec();
	}
	/// <summary>
	/// Combines the full Dsel method set with extern properties for its record fields. Its method
	/// DispIds run from 1610809372 to 1610809387, which differs from both the Dsel classes and
	/// EmplCorpViewClass.
	/// </summary>
	[TypeLibType((short)2), ClassInterface((short)0), ComImport, Guid("E6AC1EB9-FDEF-4C1C-845C-7D9722839490")]
	public class EmplInfClass : _EmplInf, EmplInf
	{
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809372)]
		public virtual extern void Clear();
		[DispId(1610809373), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809374)]
		public virtual extern bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);
		[DispId(1610809375), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);
		[DispId(1610809376), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809377)]
		public virtual extern bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809378)]
		public virtual extern bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809379)]
		public virtual extern bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809380)]
		public virtual extern bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		[DispId(1610809381), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] EmplInf Value);
		[DispId(1610809382), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void AddRec([In][MarshalAs(UnmanagedType.Interface)] EmplInf Value);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809383)]
		public virtual extern bool GotoRec([In] int Index);
		[DispId(1610809384), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FirstRec();
		[DispId(1610809385), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool NextRec();
		[DispId(1610809386), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool PrevRec();
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1610809387)]
		public virtual extern bool LastRec();

		// The members of the implemented interfaces that this class did not declare.
		public virtual extern int Buffer { get; set; }
		/// <summary>
		/// CountRec is read-only and returned as an object marshalled as a VARIANT
		/// (UnmanagedType.Struct). Callers get a boxed value whose runtime type is chosen by the
		/// COM object and must convert it before using it as a number.
		/// </summary>
		[DispId(1745027072)]
		public virtual extern object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
		/// <summary>
		/// DateTime properties such as Crtm cross to COM as automation dates. Each value property
		/// is paired with a SQLFlagConstants property named with a Flag suffix.
		/// </summary>
		[DispId(1745027094)]
		public virtual extern DateTime Crtm { get; set; }
		[DispId(1745027095)]
		public virtual extern SQLFlagConstants CrtmFlag { get; set; }
		public virtual extern int Dept { get; set; }
		public virtual extern SQLFlagConstants DeptFlag { get; set; }
		public virtual extern int Dsbl { get; set; }
		public virtual extern SQLFlagConstants DsblFlag { get; set; }
		[DispId(1745027092)]
		public virtual extern DateTime Edtm { get; set; }
		[DispId(1745027093)]
		public virtual extern SQLFlagConstants EdtmFlag { get; set; }
		/// <summary>
		/// Email, like Epid and Name, is marshalled as a BSTR in both directions. The marshaller
		/// converts the returned BSTR to a .NET string and frees it.
		/// </summary>
		public virtual extern string Email { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		public virtual extern SQLFlagConstants EmailFlag { get; set; }
		/// <summary>
		/// Paired properties get consecutive DispIds where IDs are given. For example, Empl and
		/// EmplFlag are 1745027096 and 1745027097, Crtm and CrtmFlag are 1745027094 and 1745027095,
		/// and Epid and EpidFlag are 1745027086 and 1745027087.
		/// </summary>
		[DispId(1745027096)]
		public virtual extern int Empl { get; set; }
		[DispId(1745027097)]
		public virtual extern SQLFlagConstants EmplFlag { get; set; }
		[DispId(1745027086)]
		public virtual extern string Epid { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		[DispId(1745027087)]
		public virtual extern SQLFlagConstants EpidFlag { get; set; }
		/// <summary>
		/// Fctr is the only double-valued field in this class; the others are int, DateTime, string
		/// or the VARIANT CountRec.
		/// </summary>
		[DispId(1745027080)]
		public virtual extern double Fctr { get; set; }
		public virtual extern SQLFlagConstants FctrFlag { get; set; }
		[DispId(1745027088)]
		public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		public virtual extern SQLFlagConstants NameFlag { get; set; }
		public virtual extern int Rfc { get; set; }
		public virtual extern SQLFlagConstants RfcFlag { get; set; }
		public virtual extern int Stat { get; set; }
		public virtual extern SQLFlagConstants StatFlag { get; set; }
		/// <summary>
		/// Trtm is a DateTime like Crtm and Edtm and carries its own TrtmFlag partner.
		/// </summary>
		public virtual extern DateTime Trtm { get; set; }
		public virtual extern SQLFlagConstants TrtmFlag { get; set; }
		/// <summary>
		/// User and UserFlag complete the list of value and Flag pairs. A field added here would
		/// follow the same pattern of a value property plus a SQLFlagConstants partner.
		/// </summary>
		public virtual extern int User { get; set; }
		public virtual extern SQLFlagConstants UserFlag { get; set; }
	}
}
