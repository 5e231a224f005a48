/*
 * Declares a managed wrapper for a creatable COM coclass: creating a LngDatClass asks COM for the
 * object whose CLSID is the Guid below. The extern members have no managed body. Each call is
 * forwarded through the _LngDat and LngDat interfaces to that one native object, which keeps any
 * state and produces every result.
 */
using System;
using System.Runtime.InteropServices;

namespace quameTo
{
    /// <summary>
    /// ClassInterfaceType.None means no class interface is generated, so callers reach the object
    /// only through the interfaces it lists. FCanCreate marks the coclass as one clients may create
    /// directly.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("69F6DECC-252B-44D9-A4AB-0B6243701391")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class LngDatClass : _LngDat, LngDat
    {
        [DispId(1610809370)]
        public virtual extern void Clear();

        [DispId(1610809371)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// DB crosses as a COM interface pointer. Options carries OptionalAttribute, so C# callers
        /// may leave it out, as they may for the matching parameter of AddBuffer.
        /// </summary>
        [DispId(1610809372)]
        public virtual extern bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] [In] DatabaseAddConstants Options);

        [DispId(1610809373)]
        public virtual extern bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] [In] DatabaseAddConstants Options);

        [DispId(1610809374)]
        public virtual extern bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809375)]
        public virtual extern bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809376)]
        public virtual extern bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809377)]
        public virtual extern bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] [In] int Options);

        [DispId(1610809378)]
        public virtual extern bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        [DispId(1610809379)]
        public virtual extern void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] LngDat Value);

        [DispId(1610809380)]
        public virtual extern void AddRec([In] [MarshalAs(UnmanagedType.Interface)] LngDat Value);

        [DispId(1610809381)]
        public virtual extern bool GotoRec([In] int Index);

        [DispId(1610809382)]
        public virtual extern bool FirstRec();

        [DispId(1610809383)]
        public virtual extern bool NextRec();

        [DispId(1610809384)]
        public virtual extern bool PrevRec();

        [DispId(1610809385)]
        public virtual extern bool LastRec();
    }
}
