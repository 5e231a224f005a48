#pragma warning disable 1591

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// DatabaseInformationClass implements the interface
    ///  DatabaseInformation and represents the COM component
    ///  with CLSID {0F1475E4-9DA3-4F08-AE47-20F2ABF332F6}.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibType((short)2)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.Guid("0F1475E4-9DA3-4F08-AE47-20F2ABF332F6")]
    [System.Runtime.InteropServices.ComImport()]
    public class DatabaseInformationClass : DatabaseInformation, _DatabaseInformation
    {
        /// <summary>
        /// HRESULT GetData ([out, retval] BSTR* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809350)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetData();

        /// <summary>
        /// HRESULT SetData ([in] BSTR Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809351)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void SetData(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Value);
    }
}

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// DatabaseManagerClass implements the interface
    ///  DatabaseManager and represents the COM component
    ///  with CLSID {417EEDFE-7BFB-4C95-B61F-1A6733385A37}.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.Guid("417EEDFE-7BFB-4C95-B61F-1A6733385A37")]
    [System.Runtime.InteropServices.ComImport()]
    public class DatabaseManagerClass : DatabaseManager, _DatabaseManager
    {
        /// <summary>
        /// HRESULT AccessCode ([in, optional] int Code,
        ///                     [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809344)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool AccessCode(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Optional] int Code);

        /// <summary>
        /// HRESULT BuildOrder ([in] TableConstants TableIndex,
        ///                     [out, retval] long* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809345)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int BuildOrder(
            [System.Runtime.InteropServices.In] TableConstants TableIndex);

        /// <summary>
        /// HRESULT ClearTables ([in, optional] int hWnd,
        ///                      [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809346)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool ClearTables(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Optional] int hWnd);

        /// <summary>
        /// HRESULT CreateIndexes ([in, optional] int hWnd,
        ///                        [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809347)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool CreateIndexes(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Optional] int hWnd);

        /// <summary>
        /// HRESULT CreateTables ([in, optional] int hWnd,
        ///                       [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809348)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool CreateTables(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Optional] int hWnd);

        /// <summary>
        /// HRESULT CreateDefaultAlarmRules ([in, optional] int hWnd,
        ///                                  [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809349)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool CreateDefaultAlarmRules(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Optional] int hWnd);

        /// <summary>
        /// HRESULT DropIndexes ([in, optional] int hWnd,
        ///                      [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809350)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool DropIndexes(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Optional] int hWnd);

        /// <summary>
        /// HRESULT DropTables ([in, optional] int hWnd,
        ///                     [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809351)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool DropTables(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Optional] int hWnd);

        /// <summary>
        /// HRESULT GetTableDefinition ([in] TableConstants TableIndex,
        ///                             [out, retval] TableDefinition** Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809352)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern TableDefinition GetTableDefinition(
            [System.Runtime.InteropServices.In] TableConstants TableIndex);

        /// <summary>
        /// HRESULT GetFieldDefinition ([in] TableConstants TableIndex,
        ///                             [in] int Field,
        ///                             [out, retval] FieldDefinition** ppDefn);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809353)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern FieldDefinition GetFieldDefinition(
            [System.Runtime.InteropServices.In] TableConstants TableIndex,
            [System.Runtime.InteropServices.In] int Field);

        /// <summary>
        /// HRESULT InitializeEventTables ([in, optional] int hWnd,
        ///                                [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809354)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool InitializeEventTables(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Optional] int hWnd);

        /// <summary>
        /// HRESULT InitializeSubgroupTables ([in, optional] int hWnd,
        ///                                   [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809355)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool InitializeSubgroupTables(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Optional] int hWnd);

        /// <summary>
        /// HRESULT LoadTable ([in] TableConstants TableIndex,
        ///                    [in] BSTR Path,
        ///                    [in, optional] int hWnd,
        ///                    [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809356)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool LoadTable(
            [System.Runtime.InteropServices.In] TableConstants TableIndex,
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Path,
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Optional] int hWnd);
    }
}

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// DbInfClass implements the interface
    ///  DbInf and represents the COM component
    ///  with CLSID {75C38582-4B53-4FF2-BAB6-8B2DE6F74BE1}.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibType((short)2)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.Guid("75C38582-4B53-4FF2-BAB6-8B2DE6F74BE1")]
    [System.Runtime.InteropServices.ComImport()]
    public class DbInfClass : DbInf, _DbInf
    {
        /// <summary>
        /// HRESULT Clear ();
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809374)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Clear();

        /// <summary>
        /// HRESULT InitializeFlags ([in] SQLFlagConstants Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809375)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags(
            [System.Runtime.InteropServices.In] SQLFlagConstants Value);

        /// <summary>
        /// HRESULT Add ([in] Database* DB,
        ///              [in, optional] DatabaseAddConstants Options,
        ///              [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809376)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Add(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB,
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Optional] DatabaseAddConstants Options);

        /// <summary>
        /// HRESULT AddBuffer ([in] Database* DB,
        ///                    [in, optional] DatabaseAddConstants Options,
        ///                    [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809377)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB,
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Optional] DatabaseAddConstants Options);

        /// <summary>
        /// HRESULT Edit ([in] Database* DB,
        ///               [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809378)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Edit(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// HRESULT Delete ([in] Database* DB,
        ///                 [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809379)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Delete(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// HRESULT DeleteBuffer ([in] Database* DB,
        ///                       [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809380)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// HRESULT Find ([in] Database* DB,
        ///               [in, optional] int Options,
        ///               [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809381)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Find(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB,
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Optional] int Options);

        /// <summary>
        /// HRESULT FillList ([in] Database* DB,
        ///                   [in] IDispatch* ListToFill,
        ///                   [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809382)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool FillList(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB,
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// HRESULT UpdateRec ([in] DbInf* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809383)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] DbInf Value);

        /// <summary>
        /// HRESULT AddRec ([in] DbInf* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809384)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void AddRec(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] DbInf Value);

        /// <summary>
        /// HRESULT GotoRec ([in] int Index,
        ///                  [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809385)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec(
            [System.Runtime.InteropServices.In] int Index);

        /// <summary>
        /// HRESULT FirstRec ([out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809386)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();

        /// <summary>
        /// HRESULT NextRec ([out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809387)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();

        /// <summary>
        /// HRESULT PrevRec ([out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809388)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();

        /// <summary>
        /// HRESULT LastRec ([out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809389)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern int Buffer { get; set; }
        public virtual extern string Str1 { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants Str1Flag { get; set; }
        public virtual extern string Str2 { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants Str2Flag { get; set; }
        public virtual extern int Typ { get; set; }
        public virtual extern SQLFlagConstants TypFlag { get; set; }
        public virtual extern int Var1 { get; set; }
        public virtual extern SQLFlagConstants Var1Flag { get; set; }
        public virtual extern int Var2 { get; set; }
        public virtual extern SQLFlagConstants Var2Flag { get; set; }
        public virtual extern int Var3 { get; set; }
        public virtual extern int Var4 { get; set; }
        public virtual extern SQLFlagConstants Var4Flag { get; set; }
    }
}

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// DefDatClass implements the interface
    ///  DefDat and represents the COM component
    ///  with CLSID {CB6E88F4-3C71-4E24-82C7-863C61A8A985}.
    /// </summary>
    [System.Runtime.InteropServices.Guid("CB6E88F4-3C71-4E24-82C7-863C61A8A985")]
    [System.Runtime.InteropServices.TypeLibType((short)2)]
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class DefDatClass : DefDat, _DefDat
    {
        /// <summary>
        /// HRESULT Clear ();
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809370)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Clear();

        /// <summary>
        /// HRESULT InitializeFlags ([in] SQLFlagConstants Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809371)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags(
            [System.Runtime.InteropServices.In] SQLFlagConstants Value);

        /// <summary>
        /// HRESULT Add ([in] Database* DB,
        ///              [in, optional] DatabaseAddConstants Options,
        ///              [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809372)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Add(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB,
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Optional] DatabaseAddConstants Options);

        /// <summary>
        /// HRESULT AddBuffer ([in] Database* DB,
        ///                    [in, optional] DatabaseAddConstants Options,
        ///                    [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809373)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB,
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Optional] DatabaseAddConstants Options);

        /// <summary>
        /// HRESULT Edit ([in] Database* DB,
        ///               [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809374)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Edit(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// HRESULT Delete ([in] Database* DB,
        ///                 [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809375)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Delete(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// HRESULT DeleteBuffer ([in] Database* DB,
        ///                       [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809376)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// HRESULT Find ([in] Database* DB,
        ///               [in, optional] int Options,
        ///               [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809377)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Find(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB,
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Optional] int Options);

        /// <summary>
        /// HRESULT FillList ([in] Database* DB,
        ///                   [in] IDispatch* ListToFill,
        ///                   [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809378)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool FillList(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB,
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// HRESULT UpdateRec ([in] DefDat* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809379)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] DefDat Value);

        /// <summary>
        /// HRESULT AddRec ([in] DefDat* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809380)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void AddRec(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] DefDat Value);

        /// <summary>
        /// HRESULT GotoRec ([in] int Index,
        ///                  [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809381)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec(
            [System.Runtime.InteropServices.In] int Index);

        /// <summary>
        /// HRESULT FirstRec ([out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809382)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();

        /// <summary>
        /// HRESULT NextRec ([out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809383)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();

        /// <summary>
        /// HRESULT PrevRec ([out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809384)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();

        /// <summary>
        /// HRESULT LastRec ([out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809385)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern string Abbr { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants AbbrFlag { get; set; }
        public virtual extern int Buffer { get; set; }
        [System.Runtime.InteropServices.DispId(1745027072)]
        public virtual extern object CountRec { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
        public virtual extern System.DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern int Def { get; set; }
        public virtual extern SQLFlagConstants DefFlag { get; set; }
        public virtual extern int Dfgp { get; set; }
        public virtual extern SQLFlagConstants DfgpFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern System.DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        public virtual extern double Fctr { get; set; }
        public virtual extern SQLFlagConstants FctrFlag { get; set; }
        public virtual extern string Name { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants NameFlag { get; set; }
        public virtual extern int Rfc { get; set; }
        public virtual extern SQLFlagConstants RfcFlag { get; set; }
        public virtual extern string Text { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants TextFlag { get; set; }
        public virtual extern System.DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
        public virtual extern double Val { get; set; }
        public virtual extern SQLFlagConstants ValFlag { get; set; }
    }
}

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// DefGrpClass implements the interface
    ///  DefGrp and represents the COM component
    ///  with CLSID {297E3F74-8DBE-4901-B4B3-F9005C09310B}.
    /// </summary>
    [System.Runtime.InteropServices.Guid("297E3F74-8DBE-4901-B4B3-F9005C09310B")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType((short)2)]
    [System.Runtime.InteropServices.ComImport()]
    public class DefGrpClass : DefGrp, _DefGrp
    {
        /// <summary>
        /// HRESULT Clear ();
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809368)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Clear();

        /// <summary>
        /// HRESULT InitializeFlags ([in] SQLFlagConstants Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809369)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags(
            [System.Runtime.InteropServices.In] SQLFlagConstants Value);

        /// <summary>
        /// HRESULT Add ([in] Database* DB,
        ///              [in, optional] DatabaseAddConstants Options,
        ///              [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809370)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Add(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB,
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Optional] DatabaseAddConstants Options);

        /// <summary>
        /// HRESULT AddBuffer ([in] Database* DB,
        ///                    [in, optional] DatabaseAddConstants Options,
        ///                    [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809371)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB,
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Optional] DatabaseAddConstants Options);

        /// <summary>
        /// HRESULT Edit ([in] Database* DB,
        ///               [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809372)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Edit(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// HRESULT Delete ([in] Database* DB,
        ///                 [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809373)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Delete(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// HRESULT DeleteBuffer ([in] Database* DB,
        ///                       [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809374)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// HRESULT Find ([in] Database* DB,
        ///               [in, optional] int Options,
        ///               [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809375)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Find(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB,
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Optional] int Options);

        /// <summary>
        /// HRESULT FillList ([in] Database* DB,
        ///                   [in] IDispatch* ListToFill,
        ///                   [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809376)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool FillList(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB,
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// HRESULT UpdateRec ([in] DefGrp* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809377)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] DefGrp Value);

        /// <summary>
        /// HRESULT AddRec ([in] DefGrp* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809378)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void AddRec(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] DefGrp Value);

        /// <summary>
        /// HRESULT GotoRec ([in] int Index,
        ///                  [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809379)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec(
            [System.Runtime.InteropServices.In] int Index);

        /// <summary>
        /// HRESULT FirstRec ([out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809380)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();

        /// <summary>
        /// HRESULT NextRec ([out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809381)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();

        /// <summary>
        /// HRESULT PrevRec ([out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809382)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();

        /// <summary>
        /// HRESULT LastRec ([out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809383)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern string Abbr { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants AbbrFlag { get; set; }
        public virtual extern int Buffer { get; set; }
        [System.Runtime.InteropServices.DispId(1745027072)]
        public virtual extern object CountRec { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
        public virtual extern System.DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern int Dfgp { get; set; }
        public virtual extern SQLFlagConstants DfgpFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern System.DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        public virtual extern double Fctr { get; set; }
        public virtual extern SQLFlagConstants FctrFlag { get; set; }
        public virtual extern string Name { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants NameFlag { get; set; }
        public virtual extern int Rfc { get; set; }
        public virtual extern SQLFlagConstants RfcFlag { get; set; }
        public virtual extern string Text { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants TextFlag { get; set; }
        public virtual extern System.DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }
}

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// DefOppClass implements the interface
    ///  DefOpp and represents the COM component
    ///  with CLSID {A430DF69-8A9A-4E07-9240-21D116235133}.
    /// </summary>
    [System.Runtime.InteropServices.Guid("A430DF69-8A9A-4E07-9240-21D116235133")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType((short)2)]
    [System.Runtime.InteropServices.ComImport()]
    public class DefOppClass : DefOpp, _DefOpp
    {
        /// <summary>
        /// HRESULT Clear ();
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809366)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Clear();

        /// <summary>
        /// HRESULT InitializeFlags ([in] SQLFlagConstants Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809367)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags(
            [System.Runtime.InteropServices.In] SQLFlagConstants Value);

        /// <summary>
        /// HRESULT Add ([in] Database* DB,
        ///              [in, optional] DatabaseAddConstants Options,
        ///              [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809368)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Add(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB,
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Optional] DatabaseAddConstants Options);

        /// <summary>
        /// HRESULT AddBuffer ([in] Database* DB,
        ///                    [in, optional] DatabaseAddConstants Options,
        ///                    [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809369)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB,
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Optional] DatabaseAddConstants Options);

        /// <summary>
        /// HRESULT Edit ([in] Database* DB,
        ///               [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809370)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Edit(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// HRESULT Delete ([in] Database* DB,
        ///                 [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809371)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Delete(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// HRESULT DeleteBuffer ([in] Database* DB,
        ///                       [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809372)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// HRESULT Find ([in] Database* DB,
        ///               [in, optional] int Options,
        ///               [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809373)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Find(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB,
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.Optional] int Options);

        /// <summary>
        /// HRESULT FillList ([in] Database* DB,
        ///                   [in] IDispatch* ListToFill,
        ///                   [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809374)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool FillList(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB,
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// HRESULT UpdateRec ([in] DefOpp* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809375)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] DefOpp Value);

        /// <summary>
        /// HRESULT AddRec ([in] DefOpp* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809376)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void AddRec(
            [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] DefOpp Value);

        /// <summary>
        /// HRESULT GotoRec ([in] int Index,
        ///                  [out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809377)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec(
            [System.Runtime.InteropServices.In] int Index);

        /// <summary>
        /// HRESULT FirstRec ([out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809378)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();

        /// <summary>
        /// HRESULT NextRec ([out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809379)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();

        /// <summary>
        /// HRESULT PrevRec ([out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809380)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();

        /// <summary>
        /// HRESULT LastRec ([out, retval] VARIANT_BOOL* Value);
        /// </summary>
        [System.Runtime.InteropServices.DispId(1610809381)]
        [System.Runtime.CompilerServices.MethodImpl(
            System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern int Buffer { get; set; }
        public virtual extern System.DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern int Dfop { get; set; }
        public virtual extern SQLFlagConstants DfopFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern System.DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        public virtual extern int Opps { get; set; }
        public virtual extern SQLFlagConstants OppsFlag { get; set; }
        public virtual extern int Part { get; set; }
        public virtual extern SQLFlagConstants PartFlag { get; set; }
        public virtual extern int Rfc { get; set; }
        public virtual extern SQLFlagConstants RfcFlag { get; set; }
        public virtual extern int Test { get; set; }
        public virtual extern SQLFlagConstants TestFlag { get; set; }
        public virtual extern System.DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }
}
