/*
 * Declares creatable COM classes that let managed code call native record objects. Each class
 * carries its CLSID in its Guid attribute, and every method is an extern InternalCall stub with no
 * managed body, so the runtime forwards each call to the COM object. Four classes share one record
 * shape: flag setup, Database operations (Add, AddBuffer, Edit, Delete, DeleteBuffer, Find,
 * FillList), record copying, and navigation with GotoRec and First/Next/Prev/LastRec. The mail
 * recipient class instead exposes three integer properties as get/set pairs, plus a Find that
 * takes a Database.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
	 /// <summary>
	 /// Because of ComImport and FCanCreate, new RequInfClass() creates the native object from the
	 /// Guid. ClassInterfaceType.None generates no class interface, so late-bound callers reach
	 /// members only through _RequInf and RequInf. Each DispId must match the type library; if one
	 /// is renumbered, late-bound calls reach the wrong member or fail.
	 /// </summary>
	 [ComImport]
	 [ClassInterface(ClassInterfaceType.None)]
	 [TypeLibType(TypeLibTypeFlags.FCanCreate)]
	 [Guid("CC65FB49-CAAC-4508-9D05-2D5586474E35")]
	 public class RequInfClass : _RequInf, RequInf
	{
		 /// <summary>
		 /// Takes no arguments and returns nothing, so the caller cannot tell from this call
		 /// whether it succeeded.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809366)]
		 public virtual extern void Clear();
		
		 /// <summary>
		 /// The SQLFlagConstants enum value is passed by value as its underlying integer.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809367)]
		 public virtual extern void InitializeFlags(
			[In]SQLFlagConstants Value);
		
		 /// <summary>
		 /// Options is marked Optional, so C# callers may omit it and the compiler passes the
		 /// enum's default value. DB is marshaled as a COM interface pointer, so it must be a
		 /// COM-backed Database.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809368)]
		 public virtual extern bool Add(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB,
			[In, Optional]DatabaseAddConstants Options);
		
		 /// <summary>
		 /// Has the same signature and marshaling as Add. Only the DispId and the native
		 /// implementation differ.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809369)]
		 public virtual extern bool AddBuffer(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB,
			[In, Optional]DatabaseAddConstants Options);
		
		 /// <summary>
		 /// Takes only the Database, with no options. The bool result comes straight from the COM
		 /// object.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809370)]
		 public virtual extern bool Edit(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB);
		
		 /// <summary>
		 /// Takes only the Database. The bool result is returned unchanged from the native call.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809371)]
		 public virtual extern bool Delete(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB);
		
		 /// <summary>
		 /// Is the buffer counterpart of Delete, with the same single Database argument.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809372)]
		 public virtual extern bool DeleteBuffer(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB);
		
		 /// <summary>
		 /// Unlike Add, Options here is a plain optional int, so an omitted argument arrives as 0.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809373)]
		 public virtual extern bool Find(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB,
			[In, Optional]int Options);
		
		 /// <summary>
		 /// ListToFill is marshaled as an IDispatch pointer, so the object passed must support
		 /// IDispatch. A plain managed object that is not COM-visible cannot be marshaled this way.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809374)]
		 public virtual extern bool FillList(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB,
			[In, MarshalAs(UnmanagedType.IDispatch)]object ListToFill);
		
		 /// <summary>
		 /// Value is another RequInf marshaled as an interface pointer, so a RequInfClass instance
		 /// can be passed to copy from.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809375)]
		 public virtual extern void UpdateRec(
			[In, MarshalAs(UnmanagedType.Interface)]RequInf Value);
		
		 /// <summary>
		 /// Takes a RequInf interface pointer, like UpdateRec, and returns nothing.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809376)]
		 public virtual extern void AddRec(
			[In, MarshalAs(UnmanagedType.Interface)]RequInf Value);
		
		 /// <summary>
		 /// Index is passed by value as an int. Whatever range it accepts is decided by the native
		 /// side.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809377)]
		 public virtual extern bool GotoRec(
			[In]int Index);
		
		 /// <summary>
		 /// FirstRec, NextRec, PrevRec and LastRec take no arguments. Each returns a bool produced
		 /// by the COM object.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809378)]
		 public virtual extern bool FirstRec();
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809379)]
		 public virtual extern bool NextRec();
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809380)]
		 public virtual extern bool PrevRec();
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809381)]
		 public virtual extern bool LastRec();
		
	}
	
	 /// <summary>
	 /// Has the same member shape as RequInfClass, but every DispId is two higher. A member copied
	 /// between these classes must take this class's DispId, or late binding will call a different
	 /// method.
	 /// </summary>
	 [ComImport]
	 [TypeLibType(TypeLibTypeFlags.FCanCreate)]
	 [ClassInterface(ClassInterfaceType.None)]
	 [Guid("BA2D9B0F-904A-4302-AC29-E0CD9A7577A1")]
	 public class RfcCodeClass : _RfcCode, RfcCode
	{
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809368)]
		 public virtual extern void Clear();
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809369)]
		 public virtual extern void InitializeFlags(
			[In]SQLFlagConstants Value);
		
		 /// <summary>
		 /// Options is optional. An omitted argument becomes the DatabaseAddConstants default.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809370)]
		 public virtual extern bool Add(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB,
			[In, Optional]DatabaseAddConstants Options);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809371)]
		 public virtual extern bool AddBuffer(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB,
			[In, Optional]DatabaseAddConstants Options);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809372)]
		 public virtual extern bool Edit(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809373)]
		 public virtual extern bool Delete(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809374)]
		 public virtual extern bool DeleteBuffer(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809375)]
		 public virtual extern bool Find(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB,
			[In, Optional]int Options);
		
		 /// <summary>
		 /// ListToFill must be an object that supports IDispatch, as in the other record classes.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809376)]
		 public virtual extern bool FillList(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB,
			[In, MarshalAs(UnmanagedType.IDispatch)]object ListToFill);
		
		 /// <summary>
		 /// Takes an RfcCode interface pointer, so only objects implementing RfcCode can be passed.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809377)]
		 public virtual extern void UpdateRec(
			[In, MarshalAs(UnmanagedType.Interface)]RfcCode Value);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809378)]
		 public virtual extern void AddRec(
			[In, MarshalAs(UnmanagedType.Interface)]RfcCode Value);
		
		 /// <summary>
		 /// Index is an int passed by value to the native navigation.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809379)]
		 public virtual extern bool GotoRec(
			[In]int Index);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809380)]
		 public virtual extern bool FirstRec();
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809381)]
		 public virtual extern bool NextRec();
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809382)]
		 public virtual extern bool PrevRec();
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809383)]
		 public virtual extern bool LastRec();
		
	}
	
	 /// <summary>
	 /// Has the same shape again, with DispIds four lower than RequInfClass, starting from Clear.
	 /// </summary>
	 [ComImport]
	 [Guid("BB216E9D-B075-485F-B42E-0048D00675C6")]
	 [TypeLibType(TypeLibTypeFlags.FCanCreate)]
	 [ClassInterface(ClassInterfaceType.None)]
	 public class RfcInfClass : _RfcInf, RfcInf
	{
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809362)]
		 public virtual extern void Clear();
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809363)]
		 public virtual extern void InitializeFlags(
			[In]SQLFlagConstants Value);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809364)]
		 public virtual extern bool Add(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB,
			[In, Optional]DatabaseAddConstants Options);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809365)]
		 public virtual extern bool AddBuffer(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB,
			[In, Optional]DatabaseAddConstants Options);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809366)]
		 public virtual extern bool Edit(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809367)]
		 public virtual extern bool Delete(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809368)]
		 public virtual extern bool DeleteBuffer(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB);
		
		 /// <summary>
		 /// Options is an optional int and defaults to 0 when omitted.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809369)]
		 public virtual extern bool Find(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB,
			[In, Optional]int Options);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809370)]
		 public virtual extern bool FillList(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB,
			[In, MarshalAs(UnmanagedType.IDispatch)]object ListToFill);
		
		 /// <summary>
		 /// Copies from another RfcInf passed as an interface pointer.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809371)]
		 public virtual extern void UpdateRec(
			[In, MarshalAs(UnmanagedType.Interface)]RfcInf Value);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809372)]
		 public virtual extern void AddRec(
			[In, MarshalAs(UnmanagedType.Interface)]RfcInf Value);
		
		 /// <summary>
		 /// Navigation follows the same pattern as the other classes: GotoRec takes an index and
		 /// the rest take no arguments.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809373)]
		 public virtual extern bool GotoRec(
			[In]int Index);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809374)]
		 public virtual extern bool FirstRec();
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809375)]
		 public virtual extern bool NextRec();
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809376)]
		 public virtual extern bool PrevRec();
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809377)]
		 public virtual extern bool LastRec();
		
	}
	
	 /// <summary>
	 /// Has the same shape again, with DispIds six higher than RequInfClass. Its CLSID is the Guid,
	 /// so new RuleDefClass() creates the native object.
	 /// </summary>
	 [ComImport]
	 [Guid("C1FF8322-17F1-41D6-9208-AFCF88353048")]
	 [ClassInterface(ClassInterfaceType.None)]
	 [TypeLibType(TypeLibTypeFlags.FCanCreate)]
	 public class RuleDefClass : _RuleDef, RuleDef
	{
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809372)]
		 public virtual extern void Clear();
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809373)]
		 public virtual extern void InitializeFlags(
			[In]SQLFlagConstants Value);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809374)]
		 public virtual extern bool Add(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB,
			[In, Optional]DatabaseAddConstants Options);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809375)]
		 public virtual extern bool AddBuffer(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB,
			[In, Optional]DatabaseAddConstants Options);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809376)]
		 public virtual extern bool Edit(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809377)]
		 public virtual extern bool Delete(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809378)]
		 public virtual extern bool DeleteBuffer(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB);
		
		 /// <summary>
		 /// Options is an optional plain int, so an omitted argument sends 0.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809379)]
		 public virtual extern bool Find(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB,
			[In, Optional]int Options);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809380)]
		 public virtual extern bool FillList(
			[In, MarshalAs(UnmanagedType.Interface)]Database DB,
			[In, MarshalAs(UnmanagedType.IDispatch)]object ListToFill);
		
		 /// <summary>
		 /// Takes a RuleDef interface pointer as the record to copy from.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809381)]
		 public virtual extern void UpdateRec(
			[In, MarshalAs(UnmanagedType.Interface)]RuleDef Value);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809382)]
		 public virtual extern void AddRec(
			[In, MarshalAs(UnmanagedType.Interface)]RuleDef Value);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809383)]
		 public virtual extern bool GotoRec(
			[In]int Index);
		
		 /// <summary>
		 /// Each navigation method returns the bool reported by the COM object.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809384)]
		 public virtual extern bool FirstRec();
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809385)]
		 public virtual extern bool NextRec();
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809386)]
		 public virtual extern bool PrevRec();
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809387)]
		 public virtual extern bool LastRec();
		
	}
	
	 /// <summary>
	 /// Does not share the record shape: it has three integer properties exposed as accessor
	 /// methods and one Find.
	 /// </summary>
	 [ComImport]
	 [TypeLibType(TypeLibTypeFlags.FCanCreate)]
	 [Guid("280AA6A1-BBF3-4556-847C-6F6F0E3ED8B6")]
	 [ClassInterface(ClassInterfaceType.None)]
	 public class SPCMailRecipientClass : _SPCMailRecipient, SPCMailRecipient
	{
		 /// <summary>
		 /// The put and get accessors of one COM property share a single DispId and are told apart
		 /// by invoke kind. Do not give them separate numbers. The setter passes p0 by reference
		 /// ([In, Out]), so the caller must supply a variable, which the native side may write to.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1745027075)]
		 public virtual extern void set_PartID(
			[In, Out]ref int p0);
		
		 /// <summary>
		 /// Returns the property value that set_PartID writes, through the same DispId.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1745027075)]
		 public virtual extern int get_PartID();
		
		 /// <summary>
		 /// Passes p0 by reference ([In, Out]) and shares its DispId with get_ProcessID.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1745027074)]
		 public virtual extern void set_ProcessID(
			[In, Out]ref int p0);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1745027074)]
		 public virtual extern int get_ProcessID();
		
		 /// <summary>
		 /// Uses the same by-reference setter pattern, paired with get_TestID through a shared
		 /// DispId.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1745027073)]
		 public virtual extern void set_TestID(
			[In, Out]ref int p0);
		
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1745027073)]
		 public virtual extern int get_TestID();
		
		 /// <summary>
		 /// Unlike the record classes, takes no Options argument. The Database is marshaled as an
		 /// interface pointer, and its DispId comes from a different range than the property
		 /// accessors.
		 /// </summary>
		 [MethodImpl(MethodImplOptions.InternalCall)]
		 [DispId(1610809348)]
		 public virtual extern bool Find(
			[In, MarshalAs(UnmanagedType.Interface)]Database Database);
		
	}
	
}
