/*
 * Gives managed code a creatable class for a COM coclass. Every method is an extern stub that the
 * runtime sends to the COM object created from the Guid. Database-taking calls handle adding,
 * editing, deleting, finding and list filling. The remaining calls step through records or take
 * another DselJob as their value. The managed class keeps no state of its own, so all calls on one
 * instance share the COM object's state.
 */
namespace BelviMex.Interop.quameTo {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Because of FCanCreate, new DselJobClass() goes to COM with the Guid as the class identifier.
    /// ClassInterfaceType.None means callers use the _DselJob and DselJob interfaces instead of a
    /// generated class interface.
    /// </summary>
    [ComImport()]
    [Guid("ED32D682-6DFE-4FBB-8102-6778A788CD8D")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class DselJobClass : _DselJob, DselJob {

        /// <summary>
        /// Every method here is extern with InternalCall, so each call is forwarded to the COM
        /// object. Its DispId, numbered from 0x60030014 upward in this class, must stay in line
        /// with the server's type library.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030014)]
        public virtual extern void Clear();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030015)]
        public virtual extern void InitializeFlags([System.Runtime.InteropServices.InAttribute()] SQLFlagConstants Value);

        /// <summary>
        /// Add and AddBuffer share one signature: DB goes across as an interface pointer, and C#
        /// callers may omit Options, in which case zero is sent.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030016)]
        public virtual extern bool Add([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030017)]
        public virtual extern bool AddBuffer([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030018)]
        public virtual extern bool Edit([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030019)]
        public virtual extern bool Delete([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001A)]
        public virtual extern bool DeleteBuffer([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// Find takes an int Options rather than an enum, and an omitted value also reaches the
        /// server as 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001B)]
        public virtual extern bool Find([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] int Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001C)]
        public virtual extern bool FillList([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// Value is marshaled as a DselJob interface pointer, so the argument may be another
        /// DselJobClass or any other implementer of DselJob.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001D)]
        public virtual extern void UpdateRec([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] DselJob Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001E)]
        public virtual extern void AddRec([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] DselJob Value);

        /// <summary>
        /// Index is passed by value as a 32-bit int. The bool returned by this call and the
        /// following Rec calls comes straight from the server.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001F)]
        public virtual extern bool GotoRec([System.Runtime.InteropServices.InAttribute()] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030020)]
        public virtual extern bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030021)]
        public virtual extern bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030022)]
        public virtual extern bool PrevRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030023)]
        public virtual extern bool LastRec();
    }
}
