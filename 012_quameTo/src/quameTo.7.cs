/*
 * Declares five COM-imported interfaces through which .NET code calls native record objects. Each
 * interface has the same method set: clearing and flag setup, calls that take a Database object,
 * copying from another record of the same coclass, and stepping between records. The runtime finds
 * each interface by its Guid and calls members through the native vtable in declaration order.
 * Member order and signatures must therefore match the registered type exactly. Only _PrcsUnt also
 * declares field properties, and every one of them except Buffer is paired with a SQLFlagConstants
 * companion.
 */
using System;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// The Guid is the IID the runtime asks for through QueryInterface when a native object is cast
    /// to _PrcsUnt; if it changes, that cast throws InvalidCastException.
    /// </summary>
    [
        Guid("d528becf-4755-4e50-a66c-ebc104a2c064"),
        TypeLibType(4304),
        ComImport
    ]
    public interface _PrcsUnt
    {
        /// <summary>
        /// DispIds are used only by late-bound IDispatch callers; early-bound calls go by vtable
        /// slot. Here the ids run one apart from Clear at 1610809370 to LastRec at 1610809385,
        /// fifteen steps, and each interface starts from its own base.
        /// </summary>
        [DispId(1610809370)]
        void Clear();

        /// <summary>
        /// The enum crosses as its underlying integer; how the value is applied is decided inside
        /// the native object.
        /// </summary>
        [DispId(1610809371)]
        void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Options carries [Optional] with no default, so a C# caller that leaves it out sends
        /// default(DatabaseAddConstants), which is 0. The native VARIANT_BOOL result (-1 true, 0
        /// false) is mapped to bool.
        /// </summary>
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809372)]
        bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809373)]
        bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809374)]
        bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809375)]
        bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809376)]
        bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// Options here is a plain int rather than DatabaseAddConstants; leaving it out likewise
        /// sends 0.
        /// </summary>
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809377)]
        bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] int Options);

        /// <summary>
        /// ListToFill is marshaled as an IDispatch pointer, so whatever object is passed reaches
        /// native code through its IDispatch interface.
        /// </summary>
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809378)]
        bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// Value is typed as the PrcsUnt coclass but marshaled as an interface pointer, so callers
        /// hand over an existing record object rather than separate field values.
        /// </summary>
        [DispId(1610809379)]
        void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] PrcsUnt Value);

        [DispId(1610809380)]
        void AddRec([In][MarshalAs(UnmanagedType.Interface)] PrcsUnt Value);

        /// <summary>
        /// Index crosses as a 32-bit int and is not range-checked on the .NET side; the bool comes
        /// back from the native VARIANT_BOOL.
        /// </summary>
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809381)]
        bool GotoRec([In] int Index);

        /// <summary>
        /// FirstRec, NextRec, PrevRec and LastRec take no arguments, so any current position they
        /// move from is state kept inside the native object between calls.
        /// </summary>
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809382)]
        bool FirstRec();

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809383)]
        bool NextRec();

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809384)]
        bool PrevRec();

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809385)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Each record field is followed directly by its Flag-suffixed SQLFlagConstants companion.
        /// The properties take vtable slots in declaration order after LastRec, so moving a pair or
        /// inserting a member shifts every later slot.
        /// </summary>
        SQLFlagConstants AbbrFlag { get; set; }
        int Area { get; set; }
        SQLFlagConstants AreaFlag { get; set; }
        /// <summary>
        /// Buffer is the only property here without a Flag companion.
        /// </summary>
        int Buffer { get; set; }
        /// <summary>
        /// DateTime properties cross as COM DATE values under default marshaling.
        /// </summary>
        DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        /// <summary>
        /// Fctr is a double, the only floating-point field.
        /// </summary>
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
        /// <summary>
        /// Strings cross as BSTR in both directions.
        /// </summary>
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants NameFlag { get; set; }
        int Prut { get; set; }
        SQLFlagConstants PrutFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants TextFlag { get; set; }
        DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }

    /// <summary>
    /// _ProfInf repeats the _PrcsUnt methods with the same DispIds (Clear at 1610809370, LastRec at
    /// 1610809385) and declares no properties, so its vtable ends at LastRec.
    /// </summary>
    [
        Guid("A3AE91DF-EDF8-48BF-ADBB-6CB017772165"),
        TypeLibType(4304),
        ComImport
    ]
    public interface _ProfInf
    {
        [DispId(1610809370)]
        void Clear();

        [DispId(1610809371)]
        void InitializeFlags([In] SQLFlagConstants Value);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809372)]
        bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809373)]
        bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809374)]
        bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809375)]
        bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809376)]
        bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809377)]
        bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] int Options);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809378)]
        bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// As in each interface, UpdateRec and AddRec are typed to this interface's own coclass,
        /// here ProfInf.
        /// </summary>
        [DispId(1610809379)]
        void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] ProfInf Value);

        [DispId(1610809380)]
        void AddRec([In][MarshalAs(UnmanagedType.Interface)] ProfInf Value);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809381)]
        bool GotoRec([In] int Index);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809382)]
        bool FirstRec();

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809383)]
        bool NextRec();

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809384)]
        bool PrevRec();

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809385)]
        bool LastRec();
    }

    /// <summary>
    /// _ProfOpt has the same method set, but its numbering starts two lower: Clear is 1610809368
    /// and LastRec is 1610809383. A method copied in from another interface must take this
    /// interface's id, or late-bound calls by that id miss it.
    /// </summary>
    [
        Guid("4a28fd22-48bf-4711-8340-35909fe90768"),
        TypeLibType(4304),
        ComImport
    ]
    public interface _ProfOpt
    {
        [DispId(1610809368)]
        void Clear();

        [DispId(1610809369)]
        void InitializeFlags([In] SQLFlagConstants Value);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809370)]
        bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809371)]
        bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809372)]
        bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809373)]
        bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809374)]
        bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// Find takes a plain int Options here too, unlike Add and AddBuffer, which take
        /// DatabaseAddConstants.
        /// </summary>
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809375)]
        bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] int Options);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809376)]
        bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        [DispId(1610809377)]
        void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] ProfOpt Value);

        [DispId(1610809378)]
        void AddRec([In][MarshalAs(UnmanagedType.Interface)] ProfOpt Value);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809379)]
        bool GotoRec([In] int Index);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809380)]
        bool FirstRec();

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809381)]
        bool NextRec();

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809382)]
        bool PrevRec();

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809383)]
        bool LastRec();
    }

    /// <summary>
    /// _RequDat numbers from 1610809374, so its GotoRec is 1610809385, the same id LastRec has in
    /// _PrcsUnt; ids are unique only within one interface.
    /// </summary>
    [
        Guid("00a0be32-8784-4f98-ba25-a269cd863fc8"),
        TypeLibType(4304),
        ComImport
    ]
    public interface _RequDat
    {
        [DispId(1610809374)]
        void Clear();

        [DispId(1610809375)]
        void InitializeFlags([In] SQLFlagConstants Value);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809376)]
        bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809377)]
        bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809378)]
        bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809379)]
        bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809380)]
        bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809381)]
        bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] int Options);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809382)]
        bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        [DispId(1610809383)]
        void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] RequDat Value);

        [DispId(1610809384)]
        void AddRec([In][MarshalAs(UnmanagedType.Interface)] RequDat Value);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809385)]
        bool GotoRec([In] int Index);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809386)]
        bool FirstRec();

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809387)]
        bool NextRec();

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809388)]
        bool PrevRec();

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809389)]
        bool LastRec();
    }

    /// <summary>
    /// _RequInf starts lowest, with Clear at 1610809366. As in the others, ids rise by one in
    /// declaration order and end with LastRec at 1610809381.
    /// </summary>
    [
        Guid("25043321-65f6-43c7-9041-5c83eb2e7a1d"),
        TypeLibType(4304),
        ComImport
    ]
    public interface _RequInf
    {
        [DispId(1610809366)]
        void Clear();

        [DispId(1610809367)]
        void InitializeFlags([In] SQLFlagConstants Value);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809368)]
        bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809369)]
        bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809370)]
        bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809371)]
        bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809372)]
        bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809373)]
        bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] int Options);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809374)]
        bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        [DispId(1610809375)]
        void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] RequInf Value);

        [DispId(1610809376)]
        void AddRec([In][MarshalAs(UnmanagedType.Interface)] RequInf Value);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809377)]
        bool GotoRec([In] int Index);

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809378)]
        bool FirstRec();

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809379)]
        bool NextRec();

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809380)]
        bool PrevRec();

        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(1610809381)]
        bool LastRec();
    }
}
