/*
 * Declares a creatable COM record object as extern stubs forwarded by DispId to the registered
 * component. Its methods repeat those of ProfOptClass in name and order, with each DispId six
 * higher, and UpdateRec and AddRec are typed to RequDat; no properties are declared here.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// The RequDatClass DispIds start at 1610809374, the highest start among these wrappers. Its
    /// members are in the same order as in the other classes, but their numbers differ.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    [Guid("9F3421C5-1AB2-42B2-A338-D44BD4F517F1")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class RequDatClass : _RequDat, RequDat {
        /// <summary>
        /// The numbers run from 1610809374 (Clear) to 1610809389 (LastRec), which is 16 consecutive
        /// IDs.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Add and AddBuffer share a signature. Only the DispId tells the component which one runs,
        /// so the two numbers must not be swapped.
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
        /// <summary>
        /// An omitted Options arrives as 0, because [Optional] with no default makes C# pass
        /// default(int).
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill is typed object but sent as IDispatch, so it must support late binding for
        /// the call to succeed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec accept only a RequDat, passed as an interface reference rather than
        /// as a copy of its fields.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] RequDat Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] RequDat Value);
        /// <summary>
        /// GotoRec takes its int Index by value and reports only a bool; the signature imposes no
        /// range.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        public virtual extern bool GotoRec([In] int Index);
        /// <summary>
        /// FirstRec through LastRec take no arguments, so the record position they change is kept
        /// inside this one component instance.
        /// </summary>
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
}
