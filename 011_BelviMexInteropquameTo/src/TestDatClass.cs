/*
 * Exposes a second COM class with the same record-handling methods as SpecLimClass, but over a
 * different set of fields, and with AddRec and UpdateRec typed to TestDat. Every member is extern,
 * so each call runs in the COM object; results come back as bools and as properties paired with
 * SQLFlagConstants flags. The class also adds a read-only CountRec.
 */
namespace BelviMex.Interop.quameTo
{
	using System;
	using System.Runtime.InteropServices;

	/// <summary>
	/// Constructing the class creates the COM object registered under this Guid as its class
	/// identifier; the attributes match those on SpecLimClass.
	/// </summary>
	[ComImport()]
	[Guid("573FA86F-EF97-405A-B204-DEDCCA69DA6A")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	public class TestDatClass : _TestDat, TestDat
	{
		/// <summary>
		/// These DispIds number the members of this interface only. Some values overlap those in
		/// TestDscClass, and this works because each COM interface resolves its own numbers.
		/// </summary>
		[DispId(1610809378)]
		public virtual extern void Clear();
		[DispId(1610809379)]
		public virtual extern void InitializeFlags([In()] BelviMex.Interop.quameTo.SQLFlagConstants Value);
		[DispId(1610809380)]
		public virtual extern bool Add([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [Optional()][In()] BelviMex.Interop.quameTo.DatabaseAddConstants Options);
		[DispId(1610809381)]
		public virtual extern bool AddBuffer([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [Optional()][In()] BelviMex.Interop.quameTo.DatabaseAddConstants Options);
		[DispId(1610809382)]
		public virtual extern bool Edit([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB);
		[DispId(1610809383)]
		public virtual extern bool Delete([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB);
		[DispId(1610809384)]
		public virtual extern bool DeleteBuffer([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB);
		/// <summary>
		/// Find's Options is a plain int, unlike the DatabaseAddConstants options on Add and
		/// AddBuffer.
		/// </summary>
		[DispId(1610809385)]
		public virtual extern bool Find([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [Optional()][In()] int Options);
		[DispId(1610809386)]
		public virtual extern bool FillList([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [In()][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// UpdateRec and AddRec expect a TestDat, so the compiler rejects a record from another
		/// wrapper, such as a SpecLim.
		/// </summary>
		[DispId(1610809387)]
		public virtual extern void UpdateRec([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.TestDat Value);
		[DispId(1610809388)]
		public virtual extern void AddRec([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.TestDat Value);
		[DispId(1610809389)]
		public virtual extern bool GotoRec([In()] int Index);
		[DispId(1610809390)]
		public virtual extern bool FirstRec();
		[DispId(1610809391)]
		public virtual extern bool NextRec();
		[DispId(1610809392)]
		public virtual extern bool PrevRec();
		[DispId(1610809393)]
		public virtual extern bool LastRec();

		// The members of the implemented interfaces that this class did not declare.
		public virtual extern string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		public virtual extern SQLFlagConstants AbbrFlag { get; set; }
		/// <summary>
		/// As in SpecLimClass, Buffer has no Flag companion, unlike the other value properties.
		/// </summary>
		public virtual extern int Buffer { get; set; }
		/// <summary>
		/// CountRec is get-only and returns a VARIANT unboxed into object, so callers must cast or
		/// convert it, for example with Convert.ToInt32(rec.CountRec) when it holds a number.
		/// </summary>
		[DispId(1745027072)]
		public virtual extern object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
		/// <summary>
		/// Crtm, Edtm and Trtm are DateTime values, which are marshaled by default as the COM DATE
		/// type.
		/// </summary>
		public virtual extern DateTime Crtm { get; set; }
		public virtual extern SQLFlagConstants CrtmFlag { get; set; }
		public virtual extern int Dfgp { get; set; }
		public virtual extern SQLFlagConstants DfgpFlag { get; set; }
		public virtual extern int Dsbl { get; set; }
		public virtual extern SQLFlagConstants DsblFlag { get; set; }
		public virtual extern DateTime Edtm { get; set; }
		public virtual extern SQLFlagConstants EdtmFlag { get; set; }
		public virtual extern double Fctr { get; set; }
		public virtual extern SQLFlagConstants FctrFlag { get; set; }
		public virtual extern int Mtyp { get; set; }
		public virtual extern SQLFlagConstants MtypFlag { get; set; }
		/// <summary>
		/// Name, like Abbr above and Text below, crosses as a BSTR through the explicit MarshalAs
		/// on both accessors.
		/// </summary>
		public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		public virtual extern SQLFlagConstants NameFlag { get; set; }
		public virtual extern int Rfc { get; set; }
		public virtual extern SQLFlagConstants RfcFlag { get; set; }
		public virtual extern int Test { get; set; }
		public virtual extern SQLFlagConstants TestFlag { get; set; }
		public virtual extern string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		public virtual extern SQLFlagConstants TextFlag { get; set; }
		public virtual extern DateTime Trtm { get; set; }
		public virtual extern SQLFlagConstants TrtmFlag { get; set; }
		public virtual extern int Tsgp { get; set; }
		public virtual extern SQLFlagConstants TsgpFlag { get; set; }
		public virtual extern int Typ { get; set; }
		public virtual extern SQLFlagConstants TypFlag { get; set; }
		public virtual extern int User { get; set; }
		public virtual extern SQLFlagConstants UserFlag { get; set; }
		public virtual extern int Utyp { get; set; }
		public virtual extern SQLFlagConstants UtypFlag { get; set; }
	}
}
