/*
 * Declares a COM-imported dual interface for one record type: sixteen record methods like those of
 * the sibling interfaces, followed by the record's field properties. The attributes use full
 * namespaces instead of using directives. The raw TypeLibType value 4304 is 16 + 64 + 128 + 4096,
 * the FHidden, FDual, FNonExtensible and FDispatchable flags the other files spell out by name.
 * Early-bound calls reach each member by vtable slot in declaration order, the methods first and
 * then the property accessors, so any insertion shifts every later member. Five fields, Crtm,
 * Edtm, Sgrp, Trtm and User, each have a SQLFlagConstants partner with a Flag suffix.
 */
namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// This has the editable layout, with its own GUID. Its DispIds run from 1610809382 for Clear
    /// through 1610809397 for LastRec. Part of that range overlaps ids that mean other methods on
    /// _SgrpCmt and _SgrpExt.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4304)))]
    [System.Runtime.InteropServices.GuidAttribute("691D8AE9-7ADC-49BC-8C34-8A271112B7FA")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface _SgrpInf
    {
        
        /// <summary>
        /// Each method's ID is one above the one before it, so the sixteen methods span 1610809382
        /// to 1610809397, while the properties below use IDs in the 1745027xxx range.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809382)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Clear();
        
        /// <summary>
        /// The SQLFlagConstants passed here is the same type held by the Flag properties below.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809383)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void InitializeFlags([System.Runtime.InteropServices.InAttribute()] SQLFlagConstants Value);
        
        /// <summary>
        /// Options is Optional with no default given, so a C# caller that leaves it out passes
        /// zero.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809384)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Add([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] DatabaseAddConstants Options);
        
        /// <summary>
        /// AddBuffer's signature matches Add's, so a caller can switch between them without
        /// changing arguments.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809385)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool AddBuffer([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] DatabaseAddConstants Options);
        
        /// <summary>
        /// Edit, Delete and DeleteBuffer take only the Database pointer and, like Add, return bool.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809386)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Edit([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809387)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Delete([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809388)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool DeleteBuffer([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// An omitted Options reaches the component as 0, and a failing HRESULT is thrown instead
        /// of returned as false.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809389)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Find([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] int Options);
        
        /// <summary>
        /// The list is handed over only as IDispatch, so an argument that cannot be exposed that
        /// way fails during marshalling.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809390)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool FillList([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// The record argument is the SgrpInf type itself, not this underscored interface, and
        /// crosses as an interface pointer.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809391)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void UpdateRec([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] SgrpInf Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809392)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AddRec([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] SgrpInf Value);
        
        /// <summary>
        /// Index crosses unchanged as a 32-bit integer, and the result is bool like the four
        /// navigation methods that follow.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809393)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool GotoRec([System.Runtime.InteropServices.InAttribute()] int Index);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809394)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool FirstRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809395)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool NextRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809396)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool PrevRec();
        
        /// <summary>
        /// LastRec holds the last method slot, and every property accessor below sits after it, so
        /// a method inserted above here would shift all of them.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809397)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        [System.Runtime.InteropServices.DispId(1745027108)]
        int Buffer { get; set; }
        /// <summary>
        /// A DateTime property crosses COM as an Automation DATE value by default, not as a .NET
        /// DateTime structure.
        /// </summary>
        System.DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        System.DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        int Empl { get; set; }
        int Flag { get; set; }
        int Job { get; set; }
        int Lot { get; set; }
        int Part { get; set; }
        int Prcs { get; set; }
        int Ptrv { get; set; }
        /// <summary>
        /// Sgrp and SgrpFlag carry 1745027106 and 1745027107, while Buffer, declared earlier,
        /// carries 1745027108, so IDs here do not follow declaration order and must not be
        /// renumbered to match it.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027106)]
        int Sgrp { get; set; }
        [System.Runtime.InteropServices.DispId(1745027107)]
        SQLFlagConstants SgrpFlag { get; set; }
        int Sgsz { get; set; }
        System.DateTime Sgtm { get; set; }
        int Splt { get; set; }
        /// <summary>
        /// Trtm and TrtmFlag take 1745027126 and 1745027127, eighteen above Buffer's 1745027108.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027126)]
        System.DateTime Trtm { get; set; }
        [System.Runtime.InteropServices.DispId(1745027127)]
        SQLFlagConstants TrtmFlag { get; set; }
        /// <summary>
        /// A member added after UserFlag leaves every earlier slot where it is, while an insertion
        /// anywhere above shifts all later ones.
        /// </summary>
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }
}
