/*
 * Declares five creatable COM classes through which managed code creates and calls objects that
 * live in an external COM server. Each class carries a class id in its Guid attribute, so
 * constructing one with new asks COM to create the matching object. Every member is an extern stub
 * whose call the runtime forwards to that object, so no managed code runs. All five share one
 * sixteen-member shape: calls taking a Database interface, two calls taking another instance of
 * the class's own interface, and cursor-style calls taking no argument or an index. Each class's
 * members carry consecutive DispIds in declaration order.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo
{
    /// <summary>
    /// PartDatClass implements _PartDat and PartDat with ClassInterfaceType.None, so callers reach
    /// the object only through those two interfaces; each public member here implements an
    /// interface member implicitly, so changing its signature breaks that match and the class stops
    /// compiling.
    /// </summary>
    [ComImport, Guid("945112FA-85D7-438E-8C80-3CB8F638172F"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class PartDatClass : _PartDat, PartDat
    {
        /// <summary>
        /// DispIds here run from 1610809372 for Clear to 1610809387 for LastRec, one per member in
        /// declaration order, 16 in all; DispIds are scoped to one interface, so the other classes
        /// reusing some of these values do not collide with them.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809372)]
        public virtual extern void Clear();
        /// <summary>
        /// The flags arrive as a SQLFlagConstants value passed in only; [In] means nothing is
        /// copied back to the caller.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809373)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809374)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809375)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809376)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809377)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809378)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809379)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809380)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809381)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] PartDat Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809382)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] PartDat Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809383)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809384)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809385)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809386)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809387)]
        public virtual extern bool LastRec();
    }

    /// <summary>
    /// PartGrpClass has the same sixteen members as PartDatClass, with UpdateRec and AddRec taking
    /// PartGrp instead; its DispIds start four lower, at 1610809368 for Clear, and end at
    /// 1610809383 for LastRec.
    /// </summary>
    [ComImport, Guid("FFD46F85-24B9-4282-9B76-42632DE27099"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class PartGrpClass : _PartGrp, PartGrp
    {
        /// <summary>
        /// Members have no managed body: extern with InternalCall hands each call to the runtime,
        /// which invokes the member on the COM object through the implemented interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809368)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809369)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Add and AddBuffer share one argument list, a Database interface and an optional
        /// DatabaseAddConstants value, as in the other four classes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809370)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809371)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809372)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809373)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809374)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Find's Options is an int, while Add's Options is DatabaseAddConstants; passing an enum
        /// value here needs a cast.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809375)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809376)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Value is typed PartGrp, this class's own interface, and crosses to the COM object as an
        /// interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809377)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] PartGrp Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809378)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] PartGrp Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809379)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809380)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809381)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809382)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809383)]
        public virtual extern bool LastRec();
    }

    /// <summary>
    /// NetInfClass repeats the PartGrpClass layout member for member, including the DispIds
    /// 1610809368 through 1610809383; only the Guid, the interfaces and the type of Value in
    /// UpdateRec and AddRec differ.
    /// </summary>
    [ComImport, Guid("884922D3-4F9C-40F7-BD2F-FE3902FD676F"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class NetInfClass : _NetInf, NetInf
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809368)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809369)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809370)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809371)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809372)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809373)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809374)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809375)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        /// <summary>
        /// ListToFill is marshaled as IDispatch rather than as a typed interface, so the COM object
        /// can reach it only by late binding.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809376)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec return nothing, unlike most members here, so the caller gets no
        /// bool result back from them.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809377)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] NetInf Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809378)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] NetInf Value);
        /// <summary>
        /// Index is a 32-bit int passed in by value; no range is checked on the managed side before
        /// the call reaches the COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809379)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809380)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809381)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809382)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809383)]
        public virtual extern bool LastRec();
    }

    /// <summary>
    /// MeasTypClass again shares PartGrpClass's DispIds, 1610809368 through 1610809383, with
    /// MeasTyp as the type of Value; creating it with new uses its own Guid as the class id.
    /// </summary>
    [ComImport, Guid("3B66B12C-497C-407F-99BD-87E6D6E7AF04"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class MeasTypClass : _MeasTyp, MeasTyp
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809368)]
        public virtual extern void Clear();
        /// <summary>
        /// None of these members is marked PreserveSig, so a failing HRESULT from the COM object
        /// reaches the caller as an exception rather than as a return value, even for void members
        /// like this one.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809369)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809370)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809371)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809372)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809373)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809374)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809375)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809376)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809377)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] MeasTyp Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809378)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] MeasTyp Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809379)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809380)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809381)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809382)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809383)]
        public virtual extern bool LastRec();
    }

    /// <summary>
    /// NccLimClass has the same sixteen members, but its DispIds start at 1610809406 for Clear and
    /// end at 1610809421 for LastRec, so a caller binding by DispId must use this class's own
    /// numbers rather than those of the other classes.
    /// </summary>
    [ComImport, Guid("724B36AA-3CB4-4870-9651-CD87F21BF093"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class NccLimClass : _NccLim, NccLim
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809406)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809407)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// As in the other classes, [Optional] lets late-bound callers leave out Options when
        /// calling Add.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809408)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809409)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809410)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809411)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809412)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Find's Options is an int here too, so it does not take the DatabaseAddConstants type
        /// used by Add.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809413)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809414)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Value is typed NccLim, this class's own interface, and crosses to the COM object as an
        /// interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809415)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] NccLim Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809416)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] NccLim Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809417)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809418)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809419)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809420)]
        public virtual extern bool PrevRec();
        /// <summary>
        /// LastRec, like FirstRec, NextRec and PrevRec, takes no arguments and returns bool, so its
        /// outcome depends on state the COM object holds for this instance.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809421)]
        public virtual extern bool LastRec();
    }
}
