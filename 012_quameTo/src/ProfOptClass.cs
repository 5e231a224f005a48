/*
 * Declares a creatable COM record object as extern stubs that the runtime forwards to the
 * registered component by DispId. Its methods match JobGrpClass in name, order and DispId, with
 * UpdateRec and AddRec typed to ProfOpt instead, and it declares no properties of its own.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// ProfOptClass has the same member set as ProfInfClass, but its DispIds start two lower (Clear
    /// is 1610809368, not 1610809370). IDs must not be copied between these classes; each class
    /// follows its own type library entries.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    [Guid("37A75738-8F5C-4C1D-B8C2-6568E69ECD94")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class ProfOptClass : _ProfOpt, ProfOpt {
        /// <summary>
        /// The DispIds run consecutively from Clear (1610809368) to LastRec (1610809383). That
        /// makes 16 members, each one higher than the member before it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Leaving out Options sends the enum's zero value, because [Optional] without a default
        /// makes C# supply default(DatabaseAddConstants).
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Options is an int, not DatabaseAddConstants, so any integer reaches the component; if it
        /// is left out, it arrives as 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill is marshalled as IDispatch, so the object passed must be reachable by late
        /// binding.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Only a ProfOpt can be passed, so a record from another wrapper here is rejected at
        /// compile time.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] ProfOpt Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] ProfOpt Value);
        /// <summary>
        /// Index goes by value as an int, with no range stated in the signature; only the bool
        /// result comes back.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern bool GotoRec([In] int Index);
        /// <summary>
        /// FirstRec through LastRec take no arguments. Any position they move lives in the
        /// component object, so two callers sharing one instance also share its position.
        /// </summary>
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
}
