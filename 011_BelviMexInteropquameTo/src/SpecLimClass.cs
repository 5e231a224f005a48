/*
 * Exposes a COM class to .NET. Every member is extern with no managed body, so each call runs
 * inside the COM object. Callers set value properties and their paired SQLFlagConstants
 * properties, then pass a Database to record operations such as Add, Edit, Delete or Find, and
 * move between records with the navigation methods. UpdateRec and AddRec take the SpecLim
 * interface that this class implements, so one instance can be handed to another.
 */
namespace BelviMex.Interop.quameTo
{
	using System;
	using System.Runtime.InteropServices;

	/// <summary>
	/// ComImport with this Guid makes new SpecLimClass() create the registered COM object with that
	/// class identifier. FCanCreate marks it creatable, and ClassInterfaceType.None means no extra
	/// class interface is generated, so calls go through _SpecLim and SpecLim.
	/// </summary>
	[ComImport()]
	[Guid("CA870456-F348-4ac1-97AD-5EE6D4D954E0")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	public class SpecLimClass : _SpecLim, SpecLim
	{
		/// <summary>
		/// These DispId values must match the COM type information, because late-bound IDispatch
		/// calls find members by number; renumbering them would send calls to the wrong member.
		/// </summary>
		[DispId(1610809418)]
		public virtual extern void Clear();
		[DispId(1610809419)]
		public virtual extern void InitializeFlags([In()] BelviMex.Interop.quameTo.SQLFlagConstants Value);
		/// <summary>
		/// Add and AddBuffer report their outcome only as a bool. Options carries [Optional], which
		/// marks it as omittable in the COM type information.
		/// </summary>
		[DispId(1610809420)]
		public virtual extern bool Add([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [Optional()][In()] BelviMex.Interop.quameTo.DatabaseAddConstants Options);
		[DispId(1610809421)]
		public virtual extern bool AddBuffer([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [Optional()][In()] BelviMex.Interop.quameTo.DatabaseAddConstants Options);
		[DispId(1610809422)]
		public virtual extern bool Edit([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB);
		[DispId(1610809423)]
		public virtual extern bool Delete([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB);
		[DispId(1610809424)]
		public virtual extern bool DeleteBuffer([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB);
		/// <summary>
		/// Find takes a plain int for Options rather than DatabaseAddConstants, so any integer
		/// value is passed through.
		/// </summary>
		[DispId(1610809425)]
		public virtual extern bool Find([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [Optional()][In()] int Options);
		/// <summary>
		/// ListToFill is marshaled as IDispatch, so the list object is handed to the COM side
		/// through its dispatch interface.
		/// </summary>
		[DispId(1610809426)]
		public virtual extern bool FillList([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [In()][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// UpdateRec and AddRec take another SpecLim, which is passed as a COM interface pointer.
		/// </summary>
		[DispId(1610809427)]
		public virtual extern void UpdateRec([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.SpecLim Value);
		[DispId(1610809428)]
		public virtual extern void AddRec([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.SpecLim Value);
		/// <summary>
		/// GotoRec and the First, Next, Prev and Last methods return only a bool; Index is a plain
		/// int with no range check on this side.
		/// </summary>
		[DispId(1610809429)]
		public virtual extern bool GotoRec([In()] int Index);
		[DispId(1610809430)]
		public virtual extern bool FirstRec();
		[DispId(1610809431)]
		public virtual extern bool NextRec();
		[DispId(1610809432)]
		public virtual extern bool PrevRec();
		[DispId(1610809433)]
		public virtual extern bool LastRec();

		// The members of the implemented interfaces that this class did not declare.
		public virtual extern int Aflag { get; set; }
		/// <summary>
		/// Each value property is followed by a companion of type SQLFlagConstants with a Flag
		/// suffix, which is the same type that InitializeFlags takes as its single argument.
		/// </summary>
		public virtual extern SQLFlagConstants AflagFlag { get; set; }
		/// <summary>
		/// Buffer is the one value property here with no Flag companion.
		/// </summary>
		public virtual extern int Buffer { get; set; }
		public virtual extern double Cp { get; set; }
		public virtual extern SQLFlagConstants CpFlag { get; set; }
		public virtual extern double Cpk { get; set; }
		public virtual extern SQLFlagConstants CpkFlag { get; set; }
		/// <summary>
		/// DateTime properties use the default COM marshaling for DateTime, which is the OLE
		/// Automation DATE type.
		/// </summary>
		public virtual extern DateTime Crtm { get; set; }
		public virtual extern SQLFlagConstants CrtmFlag { get; set; }
		public virtual extern int Dsbl { get; set; }
		public virtual extern SQLFlagConstants DsblFlag { get; set; }
		public virtual extern DateTime Edtm { get; set; }
		public virtual extern SQLFlagConstants EdtmFlag { get; set; }
		public virtual extern int Eflag { get; set; }
		public virtual extern SQLFlagConstants EflagFlag { get; set; }
		public virtual extern double Fctr { get; set; }
		public virtual extern SQLFlagConstants FctrFlag { get; set; }
		public virtual extern int Fit { get; set; }
		public virtual extern SQLFlagConstants FitFlag { get; set; }
		public virtual extern int Job { get; set; }
		public virtual extern SQLFlagConstants JobFlag { get; set; }
		public virtual extern double Lds { get; set; }
		public virtual extern SQLFlagConstants LdsFlag { get; set; }
		public virtual extern double Lgb { get; set; }
		public virtual extern SQLFlagConstants LgbFlag { get; set; }
		public virtual extern int Lot { get; set; }
		public virtual extern SQLFlagConstants LotFlag { get; set; }
		public virtual extern double Lrl { get; set; }
		public virtual extern SQLFlagConstants LrlFlag { get; set; }
		public virtual extern double Lsg { get; set; }
		public virtual extern SQLFlagConstants LsgFlag { get; set; }
		public virtual extern double Lsl { get; set; }
		public virtual extern SQLFlagConstants LslFlag { get; set; }
		public virtual extern int Ltyp { get; set; }
		public virtual extern SQLFlagConstants LtypFlag { get; set; }
		public virtual extern double Lwp { get; set; }
		public virtual extern SQLFlagConstants LwpFlag { get; set; }
		public virtual extern int Part { get; set; }
		public virtual extern SQLFlagConstants PartFlag { get; set; }
		public virtual extern double Pp { get; set; }
		public virtual extern SQLFlagConstants PpFlag { get; set; }
		public virtual extern double Ppk { get; set; }
		public virtual extern SQLFlagConstants PpkFlag { get; set; }
		public virtual extern int Prcs { get; set; }
		public virtual extern SQLFlagConstants PrcsFlag { get; set; }
		public virtual extern int Rev { get; set; }
		public virtual extern SQLFlagConstants RevFlag { get; set; }
		public virtual extern int Rfc { get; set; }
		public virtual extern SQLFlagConstants RfcFlag { get; set; }
		public virtual extern double Rrmar { get; set; }
		public virtual extern SQLFlagConstants RrmarFlag { get; set; }
		public virtual extern double Rrmax { get; set; }
		public virtual extern SQLFlagConstants RrmaxFlag { get; set; }
		public virtual extern int Scal { get; set; }
		public virtual extern SQLFlagConstants ScalFlag { get; set; }
		public virtual extern int Spec { get; set; }
		public virtual extern SQLFlagConstants SpecFlag { get; set; }
		public virtual extern double Tar { get; set; }
		public virtual extern SQLFlagConstants TarFlag { get; set; }
		public virtual extern int Test { get; set; }
		public virtual extern SQLFlagConstants TestFlag { get; set; }
		/// <summary>
		/// Text is the only string property here. It crosses as a BSTR in both directions through
		/// the explicit MarshalAs on the getter's return and on the setter's parameter.
		/// </summary>
		public virtual extern string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		public virtual extern SQLFlagConstants TextFlag { get; set; }
		public virtual extern DateTime Trtm { get; set; }
		public virtual extern SQLFlagConstants TrtmFlag { get; set; }
		public virtual extern double Uds { get; set; }
		public virtual extern SQLFlagConstants UdsFlag { get; set; }
		public virtual extern double Ugb { get; set; }
		public virtual extern SQLFlagConstants UgbFlag { get; set; }
		public virtual extern double Url { get; set; }
		public virtual extern SQLFlagConstants UrlFlag { get; set; }
		public virtual extern int User { get; set; }
		public virtual extern SQLFlagConstants UserFlag { get; set; }
		public virtual extern double Usg { get; set; }
		public virtual extern SQLFlagConstants UsgFlag { get; set; }
		public virtual extern double Usl { get; set; }
		public virtual extern SQLFlagConstants UslFlag { get; set; }
		public virtual extern double Uwp { get; set; }
		/// <summary>
		/// These extern members implement the interface members implicitly by name and signature,
		/// so a renamed property or a changed type would stop matching its interface member.
		/// </summary>
		public virtual extern SQLFlagConstants UwpFlag { get; set; }
	}
}
