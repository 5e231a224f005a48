/*
 * Declares five COM interfaces that the runtime binds onto existing COM objects, so C# code can
 * call their Database-based record methods directly. Each interface is ComImport with a fixed
 * Guid, so casting a COM object to it makes the runtime call QueryInterface with that Guid. After
 * that, every member is called through the object's vtable in declaration order, and no managed
 * code runs in these methods. Four interfaces share one sixteen-method sequence, while _PrcsCorp
 * keeps eleven of those methods. _PartTest and _PrcsDat also append properties after the methods.
 */
namespace BelviMex.Interop.quameTo {
	using System;
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	
	
	/// <summary>
	/// The Guid is the IID sent to QueryInterface when an object is cast to _PartTest, so it must
	/// equal the IID the COM object answers to; a mismatch makes the cast throw
	/// InvalidCastException. With no InterfaceType attribute the interface is treated as dual, so
	/// its own slots begin after the seven IUnknown and IDispatch entries.
	/// </summary>
	[Guid("D3EF56A6-2371-4A42-9032-8CB42827E17F")]
	[TypeLibType((Int16)4304)]
	[ComImport()]
	public interface _PartTest {
		/// <summary>
		/// Declaration order here is vtable order: Clear takes the first slot after IDispatch and
		/// each later member takes the next one. Inserting, removing or reordering a member shifts
		/// every slot after it and sends calls to the wrong COM method with no compile error.
		/// </summary>
		[DispId(1610809380)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void Clear();
		
		/// <summary>
		/// The SQLFlagConstants value crosses COM as the enum's underlying integer, and it is the
		/// same enum type that _PrcsDat uses for its per-field Flag properties.
		/// </summary>
		[DispId(1610809381)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void InitializeFlags([In()] SQLFlagConstants Value);
		
		/// <summary>
		/// DB crosses as a COM interface pointer, so it must be an object the marshaler can expose
		/// as the Database interface. Options is marked Optional, so C# callers may leave it out
		/// and the compiler then passes the enum's default value of zero.
		/// </summary>
		[DispId(1610809382)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool Add([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [Optional(), In()] DatabaseAddConstants Options);
		
		[DispId(1610809383)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool AddBuffer([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [Optional(), In()] DatabaseAddConstants Options);
		
		/// <summary>
		/// Each bool result is the method's retval, converted from a VARIANT_BOOL. The HRESULT is
		/// not returned, so a failing HRESULT from the COM side surfaces as a COMException instead.
		/// </summary>
		[DispId(1610809384)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool Edit([In(), MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809385)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool Delete([In(), MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809386)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool DeleteBuffer([In(), MarshalAs(UnmanagedType.Interface)] Database DB);
				
		/// <summary>
		/// Options here is a plain Int32, not DatabaseAddConstants as on Add, so no managed enum
		/// names its values. Omitting it passes 0.
		/// </summary>
		[DispId(1610809387)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool Find([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [Optional(), In()] Int32 Options);
				
		/// <summary>
		/// ListToFill is typed object but marshaled as an IDispatch pointer. The compiler therefore
		/// accepts any argument, while the call itself needs something the interop layer can expose
		/// through IDispatch, such as a COM object or a COM-visible managed object.
		/// </summary>
		[DispId(1610809388)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool FillList([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [In(), MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		
		/// <summary>
		/// UpdateRec and AddRec take another PartTest instead of a Database, passed as an interface
		/// pointer. They return nothing, so a failure reaches the caller only as a COMException.
		/// </summary>
		[DispId(1610809389)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void UpdateRec([In(), MarshalAs(UnmanagedType.Interface)] PartTest Value);
		
		[DispId(1610809390)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void AddRec([In(), MarshalAs(UnmanagedType.Interface)] PartTest Value);
		
		/// <summary>
		/// Index crosses as a 32-bit integer, and nothing on the managed side checks its range; the
		/// COM object alone decides which values succeed.
		/// </summary>
		[DispId(1610809391)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool GotoRec([In()] Int32 Index);
		
		/// <summary>
		/// FirstRec, NextRec, PrevRec and LastRec take no arguments and return only a bool.
		/// Whatever they act on is therefore held inside the COM object between calls, so results
		/// on one instance depend on the calls made before.
		/// </summary>
		[DispId(1610809392)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool FirstRec();
		
		[DispId(1610809393)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool NextRec();
		
		[DispId(1610809394)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool PrevRec();
		
		[DispId(1610809395)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool LastRec();

		// Record fields with their SQL flags, and the other members the VB callers use;
		// DispIds where the VB copies give them.
		[DispId(1745027072)]
		object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
		/// <summary>
		/// CountRec above is get-only and marshaled as a VARIANT, so the boxed value's runtime type
		/// follows the variant type the COM object returns. Part and Test carry no DispId and sit
		/// after the methods, each taking two more vtable slots, getter before setter.
		/// </summary>
		int Part { get; set; }
		int Test { get; set; }
	}
	
	/// <summary>
	/// _PrcdDat has the same sixteen methods in the same order as _PartTest, with its own Guid and
	/// DispIds; only UpdateRec and AddRec change their parameter type, to PrcdDat. It declares no
	/// properties, so LastRec is its final slot.
	/// </summary>
	[Guid("F0664535-D4AD-410B-A672-477AD90C124D")]
	[TypeLibType((Int16)4304)]
	[ComImport()]
	public interface _PrcdDat {
		[DispId(1610809362)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void Clear();
		
		[DispId(1610809363)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void InitializeFlags([In()] SQLFlagConstants Value);
		
		[DispId(1610809364)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool Add([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [Optional(), In()] DatabaseAddConstants Options);
		
		[DispId(1610809365)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool AddBuffer([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [Optional(), In()] DatabaseAddConstants Options);
		
		/// <summary>
		/// DispIds need to be unique only within one interface. The 1610809366 used on Edit here is
		/// also Clear's id on _PrcdInf, and late-bound calls resolve an id against the interface
		/// they were made through.
		/// </summary>
		[DispId(1610809366)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool Edit([In(), MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809367)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool Delete([In(), MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809368)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool DeleteBuffer([In(), MarshalAs(UnmanagedType.Interface)] Database DB);
		
		[DispId(1610809369)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool Find([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [Optional(), In()] Int32 Options);
				
		[DispId(1610809370)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool FillList([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [In(), MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		
		[DispId(1610809371)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void UpdateRec([In(), MarshalAs(UnmanagedType.Interface)] PrcdDat Value);
		
		[DispId(1610809372)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void AddRec([In(), MarshalAs(UnmanagedType.Interface)] PrcdDat Value);
		
		[DispId(1610809373)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool GotoRec([In()] Int32 Index);
		
		[DispId(1610809374)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool FirstRec();
		
		[DispId(1610809375)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool NextRec();
		
		[DispId(1610809376)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool PrevRec();
		
		[DispId(1610809377)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool LastRec();
	}
	
	/// <summary>
	/// _PrcdInf matches _PrcdDat member for member. It differs only in its Guid, in DispIds that
	/// are each four higher, and in taking PrcdInf on UpdateRec and AddRec.
	/// </summary>
	[Guid("AF618EC0-889A-43F4-ACC2-09A4EC2B1BBB")]
	[TypeLibType((Int16)4304)]
	[ComImport()]
	public interface _PrcdInf {
		[DispId(1610809366)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void Clear();
		
		[DispId(1610809367)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void InitializeFlags([In()] SQLFlagConstants Value);
		
		[DispId(1610809368)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool Add([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [Optional(), In()] DatabaseAddConstants Options);
		
		[DispId(1610809369)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool AddBuffer([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [Optional(), In()] DatabaseAddConstants Options);
		
		[DispId(1610809370)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool Edit([In(), MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809371)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool Delete([In(), MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809372)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool DeleteBuffer([In(), MarshalAs(UnmanagedType.Interface)] Database DB);
				
		[DispId(1610809373)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool Find([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [Optional(), In()] Int32 Options);
				
		[DispId(1610809374)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool FillList([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [In(), MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		
		[DispId(1610809375)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void UpdateRec([In(), MarshalAs(UnmanagedType.Interface)] PrcdInf Value);
		
		[DispId(1610809376)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void AddRec([In(), MarshalAs(UnmanagedType.Interface)] PrcdInf Value);
		
		[DispId(1610809377)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool GotoRec([In()] Int32 Index);
		
		[DispId(1610809378)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool FirstRec();
		
		[DispId(1610809379)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool NextRec();
		
		[DispId(1610809380)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool PrevRec();
		
		[DispId(1610809381)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool LastRec();
	}
	
	/// <summary>
	/// _PrcsCorp declares eleven methods and has no Add, AddBuffer, Edit, Delete or DeleteBuffer.
	/// That makes Find its third slot instead of its eighth, so its vtable is not a prefix of the
	/// other interfaces' and must be kept in this exact order on its own.
	/// </summary>
	[Guid("9DD43356-5FD2-4270-BE20-63E51DC25E1C")]
	[TypeLibType((Int16)4304)]
	[ComImport()]
	public interface _PrcsCorp {
		[DispId(1610809382)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void Clear();
		
		[DispId(1610809383)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void InitializeFlags([In()] SQLFlagConstants Value);
		
		[DispId(1610809384)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool Find([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [Optional(), In()] Int32 Options);
				
		[DispId(1610809385)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool FillList([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [In(), MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		
		/// <summary>
		/// The record parameter here is PrcsCorp, and the DispIds continue the consecutive run from
		/// 1610809382, so a member inserted in the middle would also collide with the ids after it.
		/// </summary>
		[DispId(1610809386)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void UpdateRec([In(), MarshalAs(UnmanagedType.Interface)] PrcsCorp Value);
		
		[DispId(1610809387)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void AddRec([In(), MarshalAs(UnmanagedType.Interface)] PrcsCorp Value);
		
		[DispId(1610809388)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool GotoRec([In()] Int32 Index);
		
		[DispId(1610809389)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool FirstRec();
		
		[DispId(1610809390)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool NextRec();
		
		[DispId(1610809391)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool PrevRec();
		
		[DispId(1610809392)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool LastRec();
	}
	
	/// <summary>
	/// _PrcsDat repeats the sixteen-method sequence with DispIds from 1610809372, then appends its
	/// record properties, which gives it the longest vtable in the file. Every property below adds
	/// a getter slot and a setter slot, except CountRec, which adds a getter only.
	/// </summary>
	[Guid("8E92058A-6734-42D5-A0F4-35D89C4E8C3C")]
	[TypeLibType((Int16)4304)]
	[ComImport()]
	public interface _PrcsDat {
		[DispId(1610809372)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void Clear();
		
		[DispId(1610809373)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void InitializeFlags([In()] SQLFlagConstants Value);
		
		[DispId(1610809374)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool Add([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [Optional(), In()] DatabaseAddConstants Options);
		
		[DispId(1610809375)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool AddBuffer([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [Optional(), In()] DatabaseAddConstants Options);
		
		[DispId(1610809376)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool Edit([In(), MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809377)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool Delete([In(), MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809378)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool DeleteBuffer([In(), MarshalAs(UnmanagedType.Interface)] Database DB);
		
		[DispId(1610809379)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool Find([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [Optional(), In()] Int32 Options);
				
		[DispId(1610809380)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool FillList([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [In(), MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		
		[DispId(1610809381)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void UpdateRec([In(), MarshalAs(UnmanagedType.Interface)] PrcsDat Value);
		
		[DispId(1610809382)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void AddRec([In(), MarshalAs(UnmanagedType.Interface)] PrcsDat Value);
		
		[DispId(1610809383)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool GotoRec([In()] Int32 Index);
		
		[DispId(1610809384)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool FirstRec();
		
		[DispId(1610809385)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool NextRec();
		
		[DispId(1610809386)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool PrevRec();
		
		[DispId(1610809387)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool LastRec();

		// Record fields with their SQL flags, and the other members the VB callers use;
		// DispIds where the VB copies give them.
		string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		/// <summary>
		/// Each data field is followed by a Flag property of SQLFlagConstants, the type
		/// InitializeFlags takes. Thirteen fields have a Flag: Abbr, Crtm, Dsbl, Edtm, Fctr, Name,
		/// Prcs, Prgp, Prut, Rfc, Text, Trtm and User.
		/// </summary>
		SQLFlagConstants AbbrFlag { get; set; }
		/// <summary>
		/// Buffer sits between AbbrFlag and CountRec and has no Flag property, so it breaks the
		/// field-then-Flag pattern; its slot position still counts like any other.
		/// </summary>
		int Buffer { get; set; }
		/// <summary>
		/// CountRec has the same DispId, 1745027072, as on _PartTest. It is get-only and returns a
		/// VARIANT, so callers should check the boxed type before casting.
		/// </summary>
		[DispId(1745027072)]
		object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
		/// <summary>
		/// DateTime members such as Crtm, Edtm and Trtm cross COM as OLE Automation DATE values, a
		/// double count of days, so the marshaler converts the value on every get and set.
		/// </summary>
		DateTime Crtm { get; set; }
		SQLFlagConstants CrtmFlag { get; set; }
		int Dsbl { get; set; }
		SQLFlagConstants DsblFlag { get; set; }
		DateTime Edtm { get; set; }
		SQLFlagConstants EdtmFlag { get; set; }
		/// <summary>
		/// Fctr is the only floating-point field and crosses as an 8-byte double without
		/// conversion.
		/// </summary>
		double Fctr { get; set; }
		SQLFlagConstants FctrFlag { get; set; }
		/// <summary>
		/// Abbr, Name and Text are marshaled as BSTRs. Each get copies the BSTR into a new managed
		/// string, and each set passes a BSTR that the marshaler allocates and frees around the
		/// call.
		/// </summary>
		string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		SQLFlagConstants NameFlag { get; set; }
		/// <summary>
		/// Prcs, Prgp, Prut, Rfc, Dsbl and User are 32-bit integers, and nothing on this side
		/// limits their values.
		/// </summary>
		int Prcs { get; set; }
		SQLFlagConstants PrcsFlag { get; set; }
		int Prgp { get; set; }
		SQLFlagConstants PrgpFlag { get; set; }
		int Prut { get; set; }
		SQLFlagConstants PrutFlag { get; set; }
		int Rfc { get; set; }
		SQLFlagConstants RfcFlag { get; set; }
		string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		SQLFlagConstants TextFlag { get; set; }
		DateTime Trtm { get; set; }
		SQLFlagConstants TrtmFlag { get; set; }
		int User { get; set; }
		/// <summary>
		/// UserFlag is the last slot. A member added on the COM side must appear here at the same
		/// position relative to the others, or every later slot shifts and accessors call the wrong
		/// COM method.
		/// </summary>
		SQLFlagConstants UserFlag { get; set; }
	}
}
