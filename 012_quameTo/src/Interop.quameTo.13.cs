#pragma warning disable 1591

using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo
{
    /// <summary>
    /// The class <c>SgrpLotClass</c> will be used to directly create <c>SgrpLotClass</c> objects
    /// </summary>
    [ComImport()]
    [Guid("BB01590D-E1D7-4DFF-B24A-D32B4C4834B6")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class SgrpLotClass : _SgrpLot, SgrpLot
    {
        /// <summary>
        /// No class interface is generated because of ClassInterfaceType.None, so callers reach
        /// these members through the implemented interfaces; a failing HRESULT from the COM object
        /// surfaces as a .NET exception rather than a return value. The DispIds here run in
        /// sequence from 1610809362 for Clear to 1610809377 for LastRec, one per member, sixteen in
        /// total.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809362)]
        public virtual extern void Clear();
        /// <summary>
        /// The SQLFlagConstants value is passed in by value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809363)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options carries OptionalAttribute with no default value, so a C# caller may omit it and
        /// the parameter receives default(DatabaseAddConstants), the zero value of that enum. DB is
        /// marshaled as an interface pointer, so the argument must be an object that implements the
        /// Database interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809364)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809366)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809367)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// When Options is omitted it is passed as 0, the default for int.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill is marshaled as an IDispatch pointer, so whatever object is passed must
        /// support IDispatch for the COM side to use it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Takes another object through its SgrpLot interface rather than this class type, so any
        /// implementation of that interface can be passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SgrpLot Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] SgrpLot Value);
        /// <summary>
        /// Index is passed as a 32-bit int, and the COM object reports the outcome through the
        /// returned bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        public virtual extern bool GotoRec([In] int Index);
        /// <summary>
        /// FirstRec, NextRec, PrevRec and LastRec take no arguments; each returns the bool that the
        /// COM object reports.
        /// </summary>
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
    /// The class <c>SgrpTstClass</c> will be used to directly create <c>SgrpTstClass</c> objects
    /// </summary>
    [ComImport()]
    [Guid("0BB311BC-B1D7-4C6B-9435-F4D3F8AFCAF2")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class SgrpTstClass : _SgrpTst, SgrpTst
    {
        /// <summary>
        /// DispIds in this class run from 1610809374 to 1610809389. The same numbers name other
        /// members in the sibling classes; for example, 1610809374 is FirstRec in SgrpLotClass and
        /// Edit in ShftDatClass. The values therefore belong to each class alone and cannot be
        /// copied from one class to another.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options works as in the other classes: if it is omitted, the zero value of
        /// DatabaseAddConstants is passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// The argument is typed as the SgrpTst interface, matching this class's own kind of
        /// record.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SgrpTst Value);
        /// <summary>
        /// Like UpdateRec, this accepts any object that implements SgrpTst.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] SgrpTst Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809386)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809387)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809388)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809389)]
        public virtual extern bool LastRec();
    }

    /// <summary>
    /// The class <c>ShftDatClass</c> will be used to directly create <c>ShftDatClass</c> objects
    /// </summary>
    [ComImport()]
    [Guid("0972B939-49BA-4FB4-A892-9AA48DC68108")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class ShftDatClass : _ShftDat, ShftDat
    {
        /// <summary>
        /// DispIds in this class run from 1610809370 for Clear to 1610809385 for LastRec, again
        /// sixteen consecutive values in the same member order as the other two classes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// If Options is left out, 0 is passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill must expose IDispatch, just as in the other two classes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Takes the ShftDat interface, so the value can be any object implementing it, including
        /// another ShftDatClass instance.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] ShftDat Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] ShftDat Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        public virtual extern bool PrevRec();
        /// <summary>
        /// This is the last member and the highest DispId in the class, 1610809385; a new member
        /// added here would need an id not already used in this class.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        public virtual extern bool LastRec();
    }

}
