/*
 * Declares the hidden dual COM interface _PrcsStateTrans with the shared record calls and no
 * properties. Database calls return bool, and UpdateRec and AddRec exchange PrcsStateTrans
 * objects. Navigation moves by index or by step. Callers reach it through its vtable in
 * declaration order, or late-bound through the dispatch ids.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// The four TypeLibTypeFlags combine to 0x10d0, the same value _AccDat writes as a number.
    /// </summary>
    [ComImport()]
    [Guid("73320DF9-3313-4EB2-8D06-FC5F7AEFED56")]
    [TypeLibType((TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable))]
    public interface _PrcsStateTrans {
        
        /// <summary>
        /// Dispatch ids run from 0x60030016 for Clear to 0x60030025 for LastRec. They are the same
        /// as those of PrcdInfClass, which is allowed because each interface has its own id space.
        /// </summary>
        [DispId(0x60030016)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        void Clear();
        
        /// <summary>
        /// The quameTo. prefix resolves to the enclosing BelviMex.Interop.quameTo namespace, so
        /// these are the same types the other files name without a prefix.
        /// </summary>
        [DispId(0x60030017)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] quameTo.SQLFlagConstants Value);
        
        /// <summary>
        /// The method order fixes the vtable slots, so inserting or moving a member here sends
        /// early-bound calls to the wrong COM method.
        /// </summary>
        [DispId(0x60030018)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()] [In()] quameTo.DatabaseAddConstants Options);
        
        [DispId(0x60030019)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()] [In()] quameTo.DatabaseAddConstants Options);
        
        [DispId(0x6003001A)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        
        [DispId(0x6003001B)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        
        [DispId(0x6003001C)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        
        [DispId(0x6003001D)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()] [In()] int Options);
        
        [DispId(0x6003001E)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// UpdateRec and AddRec take a PrcsStateTrans marshaled as an interface pointer, not a
        /// Database.
        /// </summary>
        [DispId(0x6003001F)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.PrcsStateTrans Value);
        
        [DispId(0x60030020)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.PrcsStateTrans Value);
        
        /// <summary>
        /// GotoRec and the four moves after it report only through their bool result; none of them
        /// takes a Database.
        /// </summary>
        [DispId(0x60030021)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        
        [DispId(0x60030022)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool FirstRec();
        
        [DispId(0x60030023)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool NextRec();
        
        [DispId(0x60030024)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool PrevRec();
        
        [DispId(0x60030025)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool LastRec();
    }
}
