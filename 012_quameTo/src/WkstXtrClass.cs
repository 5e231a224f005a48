/*
 * Gives managed code a creatable COM coclass, and the runtime forwards every extern member to the
 * COM object registered under the GUID. It has the same record methods as the other classes, with
 * dispatch identifiers 0x60030020 through 0x6003002f in the same relative order. Its data
 * properties are four numbered ints, two numbered strings, Wkst and Typ. None of them has a
 * SQLFlagConstants companion, though InitializeFlags still takes that enum.
 */
namespace BelviMex.Interop.quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport with ClassInterfaceType.None exposes only _WkstXtr and WkstXtr, and ties
    /// construction to the registered COM class.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), Guid("9176B6CD-3D18-4DFD-A042-A82F7F4D046B"), ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class WkstXtrClass : _WkstXtr, WkstXtr
    {
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030026)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Options is marked [Optional], so C# callers may omit it and 0 is passed.
        /// </summary>
        [DispId(0x60030027), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        /// <summary>
        /// ListToFill is marshaled as IDispatch, and the compiler does not check its type because
        /// it is declared as object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030028)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec take another WkstXtr as an interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030029)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] WkstXtr Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002a)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] WkstXtr Value);
        [DispId(0x6003002b), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        [DispId(0x6003002c), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        [DispId(0x6003002d), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        [DispId(0x6003002e), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002f)]
        public virtual extern bool LastRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x60030022), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60030025), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern int Var2 { get; set; }
        /// <summary>
        /// Wkst is an int, as in WkstInfClass and WkstPrcsMapClass.
        /// </summary>
        public virtual extern int Wkst { get; set; }
        /// <summary>
        /// Typ is a plain int property with no flag companion.
        /// </summary>
        public virtual extern int Typ { get; set; }
        public virtual extern int Var1 { get; set; }
        public virtual extern int Var3 { get; set; }
        public virtual extern int Var4 { get; set; }
        /// <summary>
        /// Str1 and Str2 are marshaled as BSTR, so each get or set converts between a managed
        /// string and a BSTR.
        /// </summary>
        public virtual extern string Str1 { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern string Str2 { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    }
}
