/*
 * Wraps a COM class whose members are all extern and run inside the COM object the runtime
 * instantiates for this class's GUID. Its methods clear and flag-initialize the current record and
 * run bool-returning operations against a Database interface. They also copy from another CalInf
 * through AddRec or UpdateRec, and step between records with GotoRec and the First, Next, Prev and
 * Last calls. Warning 1591 about missing XML comments stays disabled for the whole file.
 */
#pragma warning disable 1591

namespace BelviMex.Interop.quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// ClassInterface 0 suppresses a generated class interface, so the members are reached through
    /// the _CalInf and CalInf interfaces this class implements. TypeLibType 2 flags the class as
    /// creatable.
    /// </summary>
    [ComImport()]
    [TypeLibType(((short)(2)))]
    [Guid("13EAD0FA-8235-47BF-9E03-5BF62B46AD2E")]
    [ClassInterface(((short)(0)))]
    public class CalInfClass : _CalInf, CalInf
    {
        
        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        
        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        /// Options carries the Optional attribute, so a C# caller may leave it out and the enum's
        /// default, zero, is passed. DB crosses as a COM interface pointer.
        /// </summary>
        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809386)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809387)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        [DispId(1610809388)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Value is marshalled as a CalInf interface pointer, so any object implementing that
        /// interface can be handed over, including another CalInfClass.
        /// </summary>
        [DispId(1610809389)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] CalInf Value);
        
        [DispId(1610809390)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] CalInf Value);
        
        /// <summary>
        /// Index goes to the COM object with no check on this side; range handling and the meaning
        /// of the returned bool are up to the COM implementation.
        /// </summary>
        [DispId(1610809391)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In()] int Index);
        
        [DispId(1610809392)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        
        [DispId(1610809393)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        
        [DispId(1610809394)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        
        [DispId(1610809395)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
    }
}

#pragma warning restore 1591
