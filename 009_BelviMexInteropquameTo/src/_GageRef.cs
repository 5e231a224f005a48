/*
 * Declares the COM interface for GageRef records with the same members as the other full Gage
 * interfaces. UpdateRec and AddRec take GageRef objects, and Database arguments are passed as COM
 * interface pointers. The member order defines the vtable slots the runtime calls, so the
 * declaration order must stay as it is.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [TypeLibType(((short)(4304)))]
    [Guid("1E3C5A2E-697A-4E11-8014-4375A38F867B")]
    [ComImport()]
    public interface _GageRef {
        
        /// <summary>
        /// The DispIds here run from 1610809366 to 1610809381 and overlap numbers used by _GageMov.
        /// That is allowed because a DispId is only looked up within its own interface.
        /// </summary>
        [DispId(1610809366)]
        void Clear();
        
        [DispId(1610809367)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        [DispId(1610809368)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] DatabaseAddConstants Options);
        
        [DispId(1610809369)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] DatabaseAddConstants Options);
        
        [DispId(1610809370)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809371)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809372)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809373)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] int Options);
        
        [DispId(1610809374)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        [DispId(1610809375)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] GageRef Value);
        
        [DispId(1610809376)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] GageRef Value);
        
        /// <summary>
        /// Index is a plain int with no range declared here, and the call reports its outcome only
        /// through the bool result.
        /// </summary>
        [DispId(1610809377)]
        bool GotoRec([In()] int Index);
        
        [DispId(1610809378)]
        bool FirstRec();
        
        [DispId(1610809379)]
        bool NextRec();
        
        [DispId(1610809380)]
        bool PrevRec();

        [DispId(1610809381)]
        bool LastRec();
    }
}
