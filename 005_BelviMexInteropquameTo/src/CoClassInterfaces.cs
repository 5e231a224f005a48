/*
 * Declares the coclass interfaces of BelviMex.Interop.quameTo. Each one pairs a COM interface ID
 * with a class, so calling code can write new X() against an interface type and get an object of
 * the class behind it. None of them declares members of its own, so everything callable comes from
 * the _X interface each one extends. Database is the only one that also extends an event
 * interface. Creation goes through the class named in CoClass, and the result is then cast to the
 * interface, which asks the object for the Guid given here. The types share no state and need no
 * call order.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    // The coclass interfaces: each has the Guid of its _X interface and names the class that
    // `New X` creates (VB and C# create a ComImport interface through its CoClass).

    [ComImport, Guid("4E8C237A-84F0-4FB9-9447-FB5517F4043D"), CoClass(typeof(AccDatClass))]
    public interface AccDat : _AccDat
    {
    }

    /// <summary>
    /// The cast that follows creation asks the object for this attribute's Guid. If the object does
    /// not answer to it, the object has already been created when InvalidCastException is thrown,
    /// so a wrong Guid shows up only at run time and never at build time.
    /// </summary>
    [ComImport, Guid("EF34C8F3-2042-4F65-AF7E-E9A499B7D17F"), CoClass(typeof(AccFailClass))]
    public interface AccFail : _AccFail
    {
    }

    /// <summary>
    /// The body stays empty. Calls through an AccGrp reference reach members inherited from
    /// _AccGrp, and the runtime dispatches them on _AccGrp itself. A member declared here would be
    /// laid out on the vtable of this interface alone, not appended after the members of _AccGrp.
    /// </summary>
    [ComImport, Guid("91B106EE-D27E-4BF7-8D20-9B2D267968D5"), CoClass(typeof(AccGrpClass))]
    public interface AccGrp : _AccGrp
    {
    }

    [ComImport, Guid("B28E520A-E66E-4073-AC7E-9DA1936F24BA"), CoClass(typeof(AccLinkClass))]
    public interface AccLink : _AccLink
    {
    }

    [ComImport, Guid("BF62EAE8-638E-40FE-A532-65DF3830A0EF"), CoClass(typeof(AccLinkVClass))]
    public interface AccLinkV : _AccLinkV
    {
    }

    [ComImport, Guid("B988BFB1-AF3D-4665-8F7A-7C4D27281317"), CoClass(typeof(AccLogClass))]
    public interface AccLog : _AccLog
    {
    }

    /// <summary>
    /// The C# compiler rejects a ComImport type that has no Guid attribute, so the two attributes
    /// must stay together. The compiler checks the Guid string for form only, never for whether the
    /// registered object answers to it.
    /// </summary>
    [ComImport, Guid("AFED796E-6B49-4041-B447-FEA1FE2A0FD4"), CoClass(typeof(AlrRuleClass))]
    public interface AlrRule : _AlrRule
    {
    }

    [ComImport, Guid("AA6B44F9-8F9C-4009-88A2-F3ECCF240658"), CoClass(typeof(AnalysisInfClass))]
    public interface AnalysisInf : _AnalysisInf
    {
    }

    [ComImport, Guid("00860E88-B740-4C85-BE15-102270A46249"), CoClass(typeof(AnalysisOptClass))]
    public interface AnalysisOpt : _AnalysisOpt
    {
    }

    /// <summary>
    /// The typeof in CoClass is resolved at compile time, so misspelling CalDatClass breaks the
    /// build. A single mistyped hex digit in the Guid before it still compiles and simply names a
    /// different interface ID.
    /// </summary>
    [ComImport, Guid("9F712377-ED05-4467-A444-70D1C28660F5"), CoClass(typeof(CalDatClass))]
    public interface CalDat : _CalDat
    {
    }

    [ComImport, Guid("09419481-2ECE-4C21-AD0A-26A302BDE06C"), CoClass(typeof(CalInfClass))]
    public interface CalInf : _CalInf
    {
    }

    [ComImport, Guid("055795C4-C861-48F6-ADBA-82423BAA5399"), CoClass(typeof(CoInfClass))]
    public interface CoInf : _CoInf
    {
    }

    [ComImport, Guid("511E845C-74F1-4C63-AEA6-D1C147D14959"), CoClass(typeof(CtrlLimClass))]
    public interface CtrlLim : _CtrlLim
    {
    }

    [ComImport, Guid("72178A54-03AB-4CF9-BDD7-6AA2AFB9F003"), CoClass(typeof(CtrlSgrpClass))]
    public interface CtrlSgrp : _CtrlSgrp
    {
    }

    /// <summary>
    /// Putting several attributes in one bracket, as here, means the same as the separate brackets
    /// used elsewhere in the interop code, and their order within the bracket does not matter.
    /// </summary>
    [ComImport, Guid("3411F65C-0448-413A-9C93-073C6F41A502"), CoClass(typeof(DashInfClass))]
    public interface DashInf : _DashInf
    {
    }

    [ComImport, Guid("BBAF69CB-C0EA-432E-8F79-C024E2745722"), CoClass(typeof(DashInfUsrClass))]
    public interface DashInfUsr : _DashInfUsr
    {
    }

    [ComImport, Guid("B4B43AE9-8B40-46C5-82F9-BBB80C12A3B2"), CoClass(typeof(DashOptClass))]
    public interface DashOpt : _DashOpt
    {
    }

    [ComImport, Guid("A6833EF6-2B40-4386-A2CE-7395EE2E1813"), CoClass(typeof(DashSecuClass))]
    public interface DashSecu : _DashSecu
    {
    }

    /// <summary>
    /// Creation through new needs the class named in CoClass to be registered on the machine. If
    /// DatabaseInformationClass's class ID is not registered, the new expression throws a
    /// COMException for an unregistered class, before any cast happens.
    /// </summary>
    [ComImport, Guid("2E0ADE8A-6A78-4C9E-A458-B6E0F2BF67DC"), CoClass(typeof(DatabaseInformationClass))]
    public interface DatabaseInformation : _DatabaseInformation
    {
    }

    /// <summary>
    /// DatabaseManager, DatabaseInformation and the Database interface at the end of the namespace
    /// are three unrelated types, each with its own Guid and class. new DatabaseManager() yields a
    /// DatabaseManagerClass, never a DatabaseClass, and a reference of one type converts to another
    /// only through a cast that queries the object.
    /// </summary>
    [ComImport, Guid("6147B726-C26A-47A7-9E3A-EE92E3A447A9"), CoClass(typeof(DatabaseManagerClass))]
    public interface DatabaseManager : _DatabaseManager
    {
    }

    [ComImport, Guid("1AEA5E32-FB1E-4573-A709-A612E61525AA"), CoClass(typeof(DbInfClass))]
    public interface DbInf : _DbInf
    {
    }

    [ComImport, Guid("91C21357-BEB8-4D67-AD42-DC680A85442F"), CoClass(typeof(DefDatClass))]
    public interface DefDat : _DefDat
    {
    }

    [ComImport, Guid("CC8A2EB9-5EA7-4906-861F-EE0A1E864FE6"), CoClass(typeof(DefGrpClass))]
    public interface DefGrp : _DefGrp
    {
    }

    [ComImport, Guid("3EB8F9AD-DB7D-4078-B399-DE3B60118DF8"), CoClass(typeof(DefOppClass))]
    public interface DefOpp : _DefOpp
    {
    }

    [ComImport, Guid("5E26FC17-C97F-436D-8F04-3ABA3701149E"), CoClass(typeof(DeptInfClass))]
    public interface DeptInf : _DeptInf
    {
    }

    [ComImport, Guid("8B44A3A4-E3DD-4F58-9408-746FE6270F8E"), CoClass(typeof(DescDatClass))]
    public interface DescDat : _DescDat
    {
    }

    [ComImport, Guid("F360C5ED-594B-4008-ACDD-5C0023CCF47D"), CoClass(typeof(DescGrpClass))]
    public interface DescGrp : _DescGrp
    {
    }

    /// <summary>
    /// An is DetLim or as DetLim test on a COM object also queries the object for this Guid. Such a
    /// test reflects whether the object answers to this ID, not whether it implements _DetLim.
    /// </summary>
    [ComImport, Guid("C325F606-BACD-5B00-A947-DC6FD8A7375C"), CoClass(typeof(DetLimClass))]
    public interface DetLim : _DetLim
    {
    }

    [ComImport, Guid("547FC9C3-F4D1-4DB4-8445-92AF83E96C2C"), CoClass(typeof(DispInfClass))]
    public interface DispInf : _DispInf
    {
    }

    [ComImport, Guid("86A6B987-E671-4A81-8B1A-B43D6E771369"), CoClass(typeof(DispOptClass))]
    public interface DispOpt : _DispOpt
    {
    }

    [ComImport, Guid("546ABB6B-9149-4FCD-8FFE-32B7CA9357FC"), CoClass(typeof(DivInfClass))]
    public interface DivInf : _DivInf
    {
    }

    [ComImport, Guid("6F332A1A-7320-49D0-9437-6FD3946C9B76"), CoClass(typeof(DocInfClass))]
    public interface DocInf : _DocInf
    {
    }

    /// <summary>
    /// Each Dsel interface stands alone, with nothing shared between them. Adding another one here
    /// needs both its base interface and the class named in CoClass to exist, or this file stops
    /// compiling.
    /// </summary>
    [ComImport, Guid("37ADAEDF-CCF6-4938-BA1A-1AD64C2D934D"), CoClass(typeof(DselAreaClass))]
    public interface DselArea : _DselArea
    {
    }

    [ComImport, Guid("9D18F8AF-0D5C-4EE0-A05A-DC1873995E8E"), CoClass(typeof(DselCoClass))]
    public interface DselCo : _DselCo
    {
    }

    [ComImport, Guid("C2694F3B-3D33-4C38-9035-17477CA747F8"), CoClass(typeof(DselDefClass))]
    public interface DselDef : _DselDef
    {
    }

    [ComImport, Guid("55FBAA56-5355-4918-BB9A-57BA7B7995A0"), CoClass(typeof(DselDeptClass))]
    public interface DselDept : _DselDept
    {
    }

    [ComImport, Guid("F5B15881-9FBA-41C4-BB59-492802870E13"), CoClass(typeof(DselDescClass))]
    public interface DselDesc : _DselDesc
    {
    }

    [ComImport, Guid("B8B3FDA5-4782-4BCE-90E8-DC8E30514E5B"), CoClass(typeof(DselDfgpClass))]
    public interface DselDfgp : _DselDfgp
    {
    }

    [ComImport, Guid("2117EFE6-FEE2-401C-983A-7D22131A3F2A"), CoClass(typeof(DselDivClass))]
    public interface DselDiv : _DselDiv
    {
    }

    [ComImport, Guid("A2D11E13-7930-4AC0-91E8-262ECDC1B7A9"), CoClass(typeof(DselDsgpClass))]
    public interface DselDsgp : _DselDsgp
    {
    }

    [ComImport, Guid("865D8B8E-66F9-403F-A7F2-F3C0C22BF7CE"), CoClass(typeof(DselEmplClass))]
    public interface DselEmpl : _DselEmpl
    {
    }

    [ComImport, Guid("04BE7FD2-77E8-49B7-AEDE-B7762A61AC33"), CoClass(typeof(DselInfClass))]
    public interface DselInf : _DselInf
    {
    }

    [ComImport, Guid("2A4743EA-C340-4F82-980C-3BE3167F8203"), CoClass(typeof(DselJbgpClass))]
    public interface DselJbgp : _DselJbgp
    {
    }

    [ComImport, Guid("1C54E308-4B38-4E24-97F6-287874CDB742"), CoClass(typeof(DselJobClass))]
    public interface DselJob : _DselJob
    {
    }

    /// <summary>
    /// DselKeyChrDef and KeyChrDef further down are unrelated types with separate Guids and
    /// classes. new DselKeyChrDef() never produces a KeyChrDefClass, and neither reference converts
    /// to the other without a query on the object.
    /// </summary>
    [ComImport, Guid("6F4B4D9E-A149-5003-826C-2D43A1FF5F05"), CoClass(typeof(DselKeyChrDefClass))]
    public interface DselKeyChrDef : _DselKeyChrDef
    {
    }

    [ComImport, Guid("EB3B7AB9-87C8-4867-8F7F-A5E0D4D3AD0A"), CoClass(typeof(DselLotClass))]
    public interface DselLot : _DselLot
    {
    }

    [ComImport, Guid("E3561256-2AC2-48A1-A0D2-A9BB17A58B81"), CoClass(typeof(DselOptClass))]
    public interface DselOpt : _DselOpt
    {
    }

    [ComImport, Guid("248F0B8F-5ED4-4128-97CF-48590F8D6177"), CoClass(typeof(DselPartClass))]
    public interface DselPart : _DselPart
    {
    }

    [ComImport, Guid("BCB6A548-16FD-45A7-A815-CB12238CF104"), CoClass(typeof(DselPrcsClass))]
    public interface DselPrcs : _DselPrcs
    {
    }

    [ComImport, Guid("BD7E87AF-E6F8-4BC2-86FD-F356E88C8089"), CoClass(typeof(DselPrgpClass))]
    public interface DselPrgp : _DselPrgp
    {
    }

    [ComImport, Guid("320C95A7-EAE5-466C-A70C-4EED6B41EA86"), CoClass(typeof(DselPrutClass))]
    public interface DselPrut : _DselPrut
    {
    }

    [ComImport, Guid("60D64B60-710D-4BCA-A4B0-160EF0185DAD"), CoClass(typeof(DselPtgpClass))]
    public interface DselPtgp : _DselPtgp
    {
    }

    [ComImport, Guid("EAAA853E-769B-4A73-A18B-48E5093AAC9F"), CoClass(typeof(DselShftClass))]
    public interface DselShft : _DselShft
    {
    }

    [ComImport, Guid("B168643E-1E83-4C30-A8D5-FA850DF94367"), CoClass(typeof(DselShgpClass))]
    public interface DselShgp : _DselShgp
    {
    }

    [ComImport, Guid("A0F07955-3B08-4FB1-A47A-A24D05201FAC"), CoClass(typeof(DselSiteClass))]
    public interface DselSite : _DselSite
    {
    }

    [ComImport, Guid("6302A512-D51D-48D1-8107-0B7CDD11F12D"), CoClass(typeof(DselTestClass))]
    public interface DselTest : _DselTest
    {
    }

    [ComImport, Guid("08EE1D62-40B2-4876-9825-CB240E0951C7"), CoClass(typeof(DselTsgpClass))]
    public interface DselTsgp : _DselTsgp
    {
    }

    /// <summary>
    /// Call sites name the interface, so renaming EmplCorpView breaks every new EmplCorpView() and
    /// every variable of that type. Renaming only EmplCorpViewClass needs just the typeof here to
    /// follow, and code that names only the interface is unaffected.
    /// </summary>
    [ComImport, Guid("8862145B-8E63-4653-8F13-24316CBBFF57"), CoClass(typeof(EmplCorpViewClass))]
    public interface EmplCorpView : _EmplCorpView
    {
    }

    [ComImport, Guid("81E4B50F-F1BF-40D5-8790-00058ECFBAE6"), CoClass(typeof(EmplInfClass))]
    public interface EmplInf : _EmplInf
    {
    }

    [ComImport, Guid("29E3F0C1-3662-4E41-9E55-D88BFD809F27"), CoClass(typeof(EmplPchClass))]
    public interface EmplPch : _EmplPch
    {
    }

    [ComImport, Guid("A5CEA6C8-AE69-4FE5-A337-8A4D521B981F"), CoClass(typeof(EmplSecClass))]
    public interface EmplSec : _EmplSec
    {
    }

    [ComImport, Guid("1814F710-AEC9-4FB4-8248-28E5388752C6"), CoClass(typeof(EmplXtrClass))]
    public interface EmplXtr : _EmplXtr
    {
    }

    [ComImport, Guid("7931B64A-B9F8-437F-B797-1BDEBAD6180F"), CoClass(typeof(EvntCmtClass))]
    public interface EvntCmt : _EvntCmt
    {
    }

    [ComImport, Guid("996B3484-283E-42B9-9B43-945F37E0556F"), CoClass(typeof(EvntExtCorpClass))]
    public interface EvntExtCorp : _EvntExtCorp
    {
    }

    [ComImport, Guid("188C4C18-5543-4FC3-BAE3-213AF78F3085"), CoClass(typeof(EvntInfClass))]
    public interface EvntInf : _EvntInf
    {
    }

    /// <summary>
    /// Pointing CoClass at a different class changes what every new GageInf() creates, with no
    /// change at any call site. The cast after creation is the only point that checks whether the
    /// new class's object answers to this Guid.
    /// </summary>
    [ComImport, Guid("73041403-97CD-4556-9A60-DCFB0EF7CB5E"), CoClass(typeof(GageInfClass))]
    public interface GageInf : _GageInf
    {
    }

    [ComImport, Guid("EF7BCDA1-C152-4481-A531-7CF164DA133D"), CoClass(typeof(GageLocClass))]
    public interface GageLoc : _GageLoc
    {
    }

    [ComImport, Guid("779D770F-7DB6-47E8-922A-B6B0D8C1BF57"), CoClass(typeof(GageMdlClass))]
    public interface GageMdl : _GageMdl
    {
    }

    [ComImport, Guid("83FE2AF9-02B1-471E-8761-821DA98AFB3C"), CoClass(typeof(GageMovClass))]
    public interface GageMov : _GageMov
    {
    }

    [ComImport, Guid("1E3C5A2E-697A-4E11-8014-4375A38F867B"), CoClass(typeof(GageRefClass))]
    public interface GageRef : _GageRef
    {
    }

    [ComImport, Guid("50A72B74-6014-4DB9-ABAD-E6576358D515"), CoClass(typeof(GageTypClass))]
    public interface GageTyp : _GageTyp
    {
    }

    [ComImport, Guid("BC40A90E-3CD7-4235-A4D9-12C427A5A7D8"), CoClass(typeof(GmdlRefClass))]
    public interface GmdlRef : _GmdlRef
    {
    }

    [ComImport, Guid("F2AB0797-28DB-43C6-BD21-AA98DB496034"), CoClass(typeof(GrrCmtClass))]
    public interface GrrCmt : _GrrCmt
    {
    }

    [ComImport, Guid("6CB4F6B5-A59E-42AD-9C5C-B1D99E5F440E"), CoClass(typeof(GrrDatClass))]
    public interface GrrDat : _GrrDat
    {
    }

    [ComImport, Guid("4627551E-E0FA-436D-A6A2-0D3ABB989B9A"), CoClass(typeof(GrrExtClass))]
    public interface GrrExt : _GrrExt
    {
    }

    [ComImport, Guid("A30B9858-AC67-414E-A443-27CACFAF8A0F"), CoClass(typeof(GrrInfClass))]
    public interface GrrInf : _GrrInf
    {
    }

    [ComImport, Guid("408DBAD8-0D0D-4349-8604-60DF82C95463"), CoClass(typeof(GrrSumClass))]
    public interface GrrSum : _GrrSum
    {
    }

    [ComImport, Guid("4DBE4152-58E2-4ED4-BBAD-B73BE2BC1902"), CoClass(typeof(HistDatClass))]
    public interface HistDat : _HistDat
    {
    }

    /// <summary>
    /// HistDat above and HistData here differ by one letter but are separate interfaces. new
    /// HistDat() gives a HistDatClass, while new HistData() gives a HistDataClass.
    /// </summary>
    [ComImport, Guid("715F5216-F5EC-4333-8A4F-655F4F605B17"), CoClass(typeof(HistDataClass))]
    public interface HistData : _HistData
    {
    }

    [ComImport, Guid("20EA4C8C-B94E-47D3-BEAD-33EC6E8846EA"), CoClass(typeof(HistDataViewClass))]
    public interface HistDataView : _HistDataView
    {
    }

    [ComImport, Guid("D257A25C-5282-43CD-8229-4CF17551554D"), CoClass(typeof(HistInfoClass))]
    public interface HistInfo : _HistInfo
    {
    }

    [ComImport, Guid("52FA8E3E-F3C7-4B8B-A41D-590A6B439684"), CoClass(typeof(JobDatClass))]
    public interface JobDat : _JobDat
    {
    }

    [ComImport, Guid("69A09B76-E4E1-425C-ABB6-CA40760C2F10"), CoClass(typeof(JobDscClass))]
    public interface JobDsc : _JobDsc
    {
    }

    [ComImport, Guid("4892CFCC-155A-4CF2-AE15-9A31A2E0EEA0"), CoClass(typeof(JobGrpClass))]
    public interface JobGrp : _JobGrp
    {
    }

    [ComImport, Guid("9E30E131-C6CC-4869-B1F0-3E3E2472BA4F"), CoClass(typeof(JobOpClass))]
    public interface JobOp : _JobOp
    {
    }

    [ComImport, Guid("61B2C714-2106-4738-A69E-3E2637DE9C71"), CoClass(typeof(JobOpDscClass))]
    public interface JobOpDsc : _JobOpDsc
    {
    }

    [ComImport, Guid("DB4ECD0B-5279-40E9-8BED-067000E08184"), CoClass(typeof(JobOpLotClass))]
    public interface JobOpLot : _JobOpLot
    {
    }

    [ComImport, Guid("A52491CE-0EB3-443D-82A3-D1A4C001ABBF"), CoClass(typeof(JobOpPrcsClass))]
    public interface JobOpPrcs : _JobOpPrcs
    {
    }

    [ComImport, Guid("36FF7382-6926-4F85-B9B2-04740799D0D7"), CoClass(typeof(JobSumClass))]
    public interface JobSum : _JobSum
    {
    }

    [ComImport, Guid("726FFA1E-2FD4-42BD-966C-2AAA2BCA663E"), CoClass(typeof(KeyChrCatClass))]
    public interface KeyChrCat : _KeyChrCat
    {
    }

    [ComImport, Guid("122DC681-B6FE-498E-8457-487AB2CBB266"), CoClass(typeof(KeyChrDefClass))]
    public interface KeyChrDef : _KeyChrDef
    {
    }

    [ComImport, Guid("D9D73BD9-027B-406E-A5B8-67DAAFA83E95"), CoClass(typeof(KeyChrMapClass))]
    public interface KeyChrMap : _KeyChrMap
    {
    }

    [ComImport, Guid("937423E3-2400-41AF-9C6E-A8540F1B519B"), CoClass(typeof(KpiStatHdrClass))]
    public interface KpiStatHdr : _KpiStatHdr
    {
    }

    [ComImport, Guid("A502F705-172D-4A5C-A59B-04DF7F16FEF0"), CoClass(typeof(KpiStatItemClass))]
    public interface KpiStatItem : _KpiStatItem
    {
    }

    [ComImport, Guid("FA49B221-147B-43F1-9102-ECDD57DFE0F9"), CoClass(typeof(KpiStatRowClass))]
    public interface KpiStatRow : _KpiStatRow
    {
    }

    [ComImport, Guid("6CBD6720-BC50-4ACF-A1A7-459175149ABD"), CoClass(typeof(KpiStatViewClass))]
    public interface KpiStatView : _KpiStatView
    {
    }

    [ComImport, Guid("B0FB7A92-E85C-5EB9-B5AE-B5A92949233E"), CoClass(typeof(KpiStatXtrClass))]
    public interface KpiStatXtr : _KpiStatXtr
    {
    }

    [ComImport, Guid("DEFD4C76-8779-4323-865F-B0FB604A6A4E"), CoClass(typeof(LimTypClass))]
    public interface LimTyp : _LimTyp
    {
    }

    [ComImport, Guid("0904A099-7A51-47CE-AB19-DBEFA291067E"), CoClass(typeof(LngDatClass))]
    public interface LngDat : _LngDat
    {
    }

    [ComImport, Guid("BFD75DE8-0235-4B5A-8A90-772714A4500D"), CoClass(typeof(LngTypClass))]
    public interface LngTyp : _LngTyp
    {
    }

    [ComImport, Guid("C9734597-021E-4D53-9A8E-5427A9A5A897"), CoClass(typeof(LotAcReqClass))]
    public interface LotAcReq : _LotAcReq
    {
    }

    [ComImport, Guid("4A7E2C89-66BA-48F3-9DE9-0D8038D358B7"), CoClass(typeof(LotAcSumClass))]
    public interface LotAcSum : _LotAcSum
    {
    }

    [ComImport, Guid("16EF0018-CE20-4776-9C1B-3CA269EF5F0C"), CoClass(typeof(LotSumClass))]
    public interface LotSum : _LotSum
    {
    }

    [ComImport, Guid("5E771AAE-C58A-4CAD-A552-078A3C3E8627"), CoClass(typeof(MeasTypClass))]
    public interface MeasTyp : _MeasTyp
    {
    }

    [ComImport, Guid("A99E9295-26FA-4B70-B0D4-8202531015B2"), CoClass(typeof(NccLimClass))]
    public interface NccLim : _NccLim
    {
    }

    [ComImport, Guid("FD174C65-9534-445A-A3A7-DF2F5E88AEBF"), CoClass(typeof(NetInfClass))]
    public interface NetInf : _NetInf
    {
    }

    [ComImport, Guid("6BD5C95A-E120-42EE-ADA6-956F26F15EFB"), CoClass(typeof(PartDatClass))]
    public interface PartDat : _PartDat
    {
    }

    [ComImport, Guid("22AF2828-004F-4B0B-8A44-B1790EDD8DBF"), CoClass(typeof(PartGrpClass))]
    public interface PartGrp : _PartGrp
    {
    }

    [ComImport, Guid("53BBDD6B-F931-4D9F-BC43-FE3A85F5A321"), CoClass(typeof(PartLotClass))]
    public interface PartLot : _PartLot
    {
    }

    [ComImport, Guid("2F59634D-40CF-5447-84DF-127F7873D1BF"), CoClass(typeof(PartLotUseClass))]
    public interface PartLotUse : _PartLotUse
    {
    }

    [ComImport, Guid("72396F79-23A4-4528-889C-D13AB020D2B9"), CoClass(typeof(PartRevClass))]
    public interface PartRev : _PartRev
    {
    }

    [ComImport, Guid("89E9D36E-E09D-4B0B-946A-2A09765988AA"), CoClass(typeof(PartSnClass))]
    public interface PartSn : _PartSn
    {
    }

    [ComImport, Guid("D3EF56A6-2371-4A42-9032-8CB42827E17F"), CoClass(typeof(PartTestClass))]
    public interface PartTest : _PartTest
    {
    }

    [ComImport, Guid("F0664535-D4AD-410B-A672-477AD90C124D"), CoClass(typeof(PrcdDatClass))]
    public interface PrcdDat : _PrcdDat
    {
    }

    [ComImport, Guid("AF618EC0-889A-43F4-ACC2-09A4EC2B1BBB"), CoClass(typeof(PrcdInfClass))]
    public interface PrcdInf : _PrcdInf
    {
    }

    /// <summary>
    /// The created object lives until its runtime wrapper is collected or Marshal.ReleaseComObject
    /// drops the reference the wrapper holds. Nothing declared in this interface releases it.
    /// </summary>
    [ComImport, Guid("9DD43356-5FD2-4270-BE20-63E51DC25E1C"), CoClass(typeof(PrcsCorpClass))]
    public interface PrcsCorp : _PrcsCorp
    {
    }

    [ComImport, Guid("8E92058A-6734-42D5-A0F4-35D89C4E8C3C"), CoClass(typeof(PrcsDatClass))]
    public interface PrcsDat : _PrcsDat
    {
    }

    [ComImport, Guid("0E92C8F3-8BA7-4EF4-BCB4-4E59594E6261"), CoClass(typeof(PrcsGrpClass))]
    public interface PrcsGrp : _PrcsGrp
    {
    }

    [ComImport, Guid("EE41B70A-04D6-4E5D-B6E6-3BBC96F10634"), CoClass(typeof(PrcsPartMapClass))]
    public interface PrcsPartMap : _PrcsPartMap
    {
    }

    [ComImport, Guid("59FC940A-5FD9-4B2D-95D0-DE8A1A23F1D9"), CoClass(typeof(PrcsStateCorpClass))]
    public interface PrcsStateCorp : _PrcsStateCorp
    {
    }

    [ComImport, Guid("02CAA90F-9ED4-4F0C-9F2D-3FD682FAE47C"), CoClass(typeof(PrcsStateDefClass))]
    public interface PrcsStateDef : _PrcsStateDef
    {
    }

    [ComImport, Guid("49DB8574-42E9-4EDE-BDEB-08FF037C43D8"), CoClass(typeof(PrcsStateLogClass))]
    public interface PrcsStateLog : _PrcsStateLog
    {
    }

    [ComImport, Guid("73320DF9-3313-4EB2-8D06-FC5F7AEFED56"), CoClass(typeof(PrcsStateTransClass))]
    public interface PrcsStateTrans : _PrcsStateTrans
    {
    }

    [ComImport, Guid("D528BECF-4755-4E50-A66C-EBC104A2C064"), CoClass(typeof(PrcsUntClass))]
    public interface PrcsUnt : _PrcsUnt
    {
    }

    [ComImport, Guid("A3AE91DF-EDF8-48BF-ADBB-6CB017772165"), CoClass(typeof(ProfInfClass))]
    public interface ProfInf : _ProfInf
    {
    }

    [ComImport, Guid("4A28FD22-48BF-4711-8340-35909FE90768"), CoClass(typeof(ProfOptClass))]
    public interface ProfOpt : _ProfOpt
    {
    }

    [ComImport, Guid("00A0BE32-8784-4F98-BA25-A269CD863FC8"), CoClass(typeof(RequDatClass))]
    public interface RequDat : _RequDat
    {
    }

    [ComImport, Guid("25043321-65F6-43C7-9041-5C83EB2E7A1D"), CoClass(typeof(RequInfClass))]
    public interface RequInf : _RequInf
    {
    }

    /// <summary>
    /// The apartment the object lives in is set by the class's registration, not by anything here.
    /// When that apartment differs from the caller's, the runtime wrapper created by new holds a
    /// proxy, and calls through RfcCode cross apartments.
    /// </summary>
    [ComImport, Guid("50275255-AEA3-44EC-86AA-73CB395D9E7B"), CoClass(typeof(RfcCodeClass))]
    public interface RfcCode : _RfcCode
    {
    }

    [ComImport, Guid("61619B42-A654-4D1E-8FE6-69CE8FBC2292"), CoClass(typeof(RfcInfClass))]
    public interface RfcInf : _RfcInf
    {
    }

    [ComImport, Guid("41C456AE-F672-4762-9966-5DB7C2C71A55"), CoClass(typeof(RuleDefClass))]
    public interface RuleDef : _RuleDef
    {
    }

    /// <summary>
    /// The interfaces run in ordinal, case-sensitive name order, which is why SPCMailRecipient
    /// comes before SecuInf: the P in its second letter sorts before any lowercase letter. Database
    /// at the end is the one interface outside that order.
    /// </summary>
    [ComImport, Guid("A247AE04-E972-4ECA-A8C5-B970C8A29A6D"), CoClass(typeof(SPCMailRecipientClass))]
    public interface SPCMailRecipient : _SPCMailRecipient
    {
    }

    [ComImport, Guid("634255EB-B338-48D9-A31B-89026D9A5C9A"), CoClass(typeof(SecuInfClass))]
    public interface SecuInf : _SecuInf
    {
    }

    [ComImport, Guid("2F621666-ECF2-4E95-81A4-95BEC5854757"), CoClass(typeof(SecuXtrClass))]
    public interface SecuXtr : _SecuXtr
    {
    }

    [ComImport, Guid("1BA22DA5-E26D-4234-9CD8-1B3709E41AA4"), CoClass(typeof(SgrpLotClass))]
    public interface SgrpLot : _SgrpLot
    {
    }

    [ComImport, Guid("62C9C7AC-566F-40B7-AD9E-67C643CA2FAB"), CoClass(typeof(SgrpTstClass))]
    public interface SgrpTst : _SgrpTst
    {
    }

    [ComImport, Guid("A9FA8097-810F-4D10-AE07-B8A84B22ED49"), CoClass(typeof(ShftDatClass))]
    public interface ShftDat : _ShftDat
    {
    }

    [ComImport, Guid("D7CF2842-76CF-4679-9C12-D9209987FBB4"), CoClass(typeof(ShftGrpClass))]
    public interface ShftGrp : _ShftGrp
    {
    }

    [ComImport, Guid("D343E668-ACF9-4282-8F63-0D099C2F527E"), CoClass(typeof(SiteInfClass))]
    public interface SiteInf : _SiteInf
    {
    }

    /// <summary>
    /// SmplReq and the SmplReq-prefixed interfaces after it share only a prefix, with no
    /// inheritance between them. A SmplReqLog reference is not a SmplReq and cannot be passed where
    /// one is expected without a cast that queries the object.
    /// </summary>
    [ComImport, Guid("6E3AF91E-5C4B-456E-BFFB-73C16DA59DC5"), CoClass(typeof(SmplReqClass))]
    public interface SmplReq : _SmplReq
    {
    }

    [ComImport, Guid("41ED3810-31C1-4232-85A5-3E6C54DDA20B"), CoClass(typeof(SmplReqActCmntClass))]
    public interface SmplReqActCmnt : _SmplReqActCmnt
    {
    }

    [ComImport, Guid("7C614326-E803-4836-B026-D7AC70CC3C89"), CoClass(typeof(SmplReqActDocClass))]
    public interface SmplReqActDoc : _SmplReqActDoc
    {
    }

    [ComImport, Guid("69E0E876-D82A-46D5-B76D-B0287197C1F0"), CoClass(typeof(SmplReqActEvntClass))]
    public interface SmplReqActEvnt : _SmplReqActEvnt
    {
    }

    [ComImport, Guid("55827A6E-E337-4EF0-B3FB-181982F7CDEB"), CoClass(typeof(SmplReqActMsgClass))]
    public interface SmplReqActMsg : _SmplReqActMsg
    {
    }

    [ComImport, Guid("48691F62-34BA-432B-BD15-B9A05067F0B3"), CoClass(typeof(SmplReqActPsClass))]
    public interface SmplReqActPs : _SmplReqActPs
    {
    }

    [ComImport, Guid("0226DB8D-FB50-4583-8598-6CC35AEF5855"), CoClass(typeof(SmplReqActSrClass))]
    public interface SmplReqActSr : _SmplReqActSr
    {
    }

    [ComImport, Guid("E7731F8A-6465-405A-9C6D-D6A830976D04"), CoClass(typeof(SmplReqCoPrClass))]
    public interface SmplReqCoPr : _SmplReqCoPr
    {
    }

    [ComImport, Guid("FC584390-8E3F-400E-BAA1-27192F060209"), CoClass(typeof(SmplReqCoPsClass))]
    public interface SmplReqCoPs : _SmplReqCoPs
    {
    }

    [ComImport, Guid("117AEAD2-D8F8-4145-BF3B-13154C2AFC4F"), CoClass(typeof(SmplReqCoPtClass))]
    public interface SmplReqCoPt : _SmplReqCoPt
    {
    }

    [ComImport, Guid("26B3FBD8-E5C1-4D2B-8C2B-1B20AAC9A720"), CoClass(typeof(SmplReqCoTsClass))]
    public interface SmplReqCoTs : _SmplReqCoTs
    {
    }

    [ComImport, Guid("66C09FD0-6393-410A-9FCA-93695BFFD7F5"), CoClass(typeof(SmplReqCoValClass))]
    public interface SmplReqCoVal : _SmplReqCoVal
    {
    }

    /// <summary>
    /// By the same ordinal order, SmplReqCoact follows SmplReqCoVal, because a lowercase a sorts
    /// after an uppercase V.
    /// </summary>
    [ComImport, Guid("7485CE8B-4EEC-4847-B1D3-F4F76EFEAFB5"), CoClass(typeof(SmplReqCoactClass))]
    public interface SmplReqCoact : _SmplReqCoact
    {
    }

    [ComImport, Guid("7E1A89DE-1922-4D1C-AF87-199C1A46B9C1"), CoClass(typeof(SmplReqDescClass))]
    public interface SmplReqDesc : _SmplReqDesc
    {
    }

    [ComImport, Guid("719C1A93-F900-4883-85F6-0A952268F004"), CoClass(typeof(SmplReqLogClass))]
    public interface SmplReqLog : _SmplReqLog
    {
    }

    [ComImport, Guid("37AFB296-2682-4535-8771-80535C832D4F"), CoClass(typeof(SmplReqLoptClass))]
    public interface SmplReqLopt : _SmplReqLopt
    {
    }

    [ComImport, Guid("6197D493-5C2B-477A-A4AF-3E11269F4003"), CoClass(typeof(SmplReqOptClass))]
    public interface SmplReqOpt : _SmplReqOpt
    {
    }

    [ComImport, Guid("FDC13FDB-1C51-43F1-A004-C080F3DFD669"), CoClass(typeof(SmplReqPartClass))]
    public interface SmplReqPart : _SmplReqPart
    {
    }

    [ComImport, Guid("04E72742-B297-482E-8C42-F9C182972C20"), CoClass(typeof(SmplReqPrcsClass))]
    public interface SmplReqPrcs : _SmplReqPrcs
    {
    }

    [ComImport, Guid("E70F5313-5B7E-4BEF-9093-F7F7FB0B2379"), CoClass(typeof(SmplReqStateClass))]
    public interface SmplReqState : _SmplReqState
    {
    }

    [ComImport, Guid("C0922628-D01F-49B0-A433-9C32F85317F3"), CoClass(typeof(SmplReqTestClass))]
    public interface SmplReqTest : _SmplReqTest
    {
    }

    [ComImport, Guid("6E98754A-E7B6-4550-A2B2-8D476576AFCB"), CoClass(typeof(SmplReqTestoptClass))]
    public interface SmplReqTestopt : _SmplReqTestopt
    {
    }

    [ComImport, Guid("AD715337-744F-4F59-8A77-2353051BB528"), CoClass(typeof(SmplReqUsrClass))]
    public interface SmplReqUsr : _SmplReqUsr
    {
    }

    [ComImport, Guid("D39978D5-0EA3-4CE1-BD04-4E87910205F7"), CoClass(typeof(SmplReqViewClass))]
    public interface SmplReqView : _SmplReqView
    {
    }

    /// <summary>
    /// SpcMail and SPCMailRecipient differ in case. C# names are case-sensitive, so these are two
    /// unrelated types, and code that writes SPCMail or SpcMailRecipient matches neither of them.
    /// </summary>
    [ComImport, Guid("2EBDAAAA-76CD-45F3-A487-D605A99D1C06"), CoClass(typeof(SpcMailClass))]
    public interface SpcMail : _SpcMail
    {
    }

    [ComImport, Guid("33699A58-CF06-4B32-B78F-BDE47DAFAD08"), CoClass(typeof(SpecLimClass))]
    public interface SpecLim : _SpecLim
    {
    }

    [ComImport, Guid("314C7AF2-3C40-4022-9B46-9E4F32D1D668"), CoClass(typeof(TestDatClass))]
    public interface TestDat : _TestDat
    {
    }

    [ComImport, Guid("A145B282-70D6-59C6-A6B8-FC1C45B173C2"), CoClass(typeof(TestDscClass))]
    public interface TestDsc : _TestDsc
    {
    }

    [ComImport, Guid("4286D126-AD7B-43A1-83FA-5A3CFCF5CB59"), CoClass(typeof(TestGrpClass))]
    public interface TestGrp : _TestGrp
    {
    }

    [ComImport, Guid("598F180F-20E9-49CC-8CB0-E7548B67718A"), CoClass(typeof(UnitTypClass))]
    public interface UnitTyp : _UnitTyp
    {
    }

    [ComImport, Guid("EC17A670-5F13-4CA5-BFCD-042897171139"), CoClass(typeof(WidgetInfClass))]
    public interface WidgetInf : _WidgetInf
    {
    }

    [ComImport, Guid("FD563332-1D13-4172-8C57-0490D78B7F3C"), CoClass(typeof(WidgetOptClass))]
    public interface WidgetOpt : _WidgetOpt
    {
    }

    [ComImport, Guid("04DB5CA7-66D6-4FCB-8B7B-1C0DC76A6696"), CoClass(typeof(WkstInfClass))]
    public interface WkstInf : _WkstInf
    {
    }

    [ComImport, Guid("5A856DA3-8B18-4ED3-BB80-0B659B6BB1DF"), CoClass(typeof(WkstPrcsMapClass))]
    public interface WkstPrcsMap : _WkstPrcsMap
    {
    }

    /// <summary>
    /// WkstXtr closes the ordered run. A new coclass interface keeps that order by being placed
    /// among the others rather than after Database, which stands apart from them.
    /// </summary>
    [ComImport, Guid("A22250B7-366F-4F0B-AED2-35BABB3DC480"), CoClass(typeof(WkstXtrClass))]
    public interface WkstXtr : _WkstXtr
    {
    }

    /// <summary>
    /// Database also derives from __Database_Event, so it is the only interface here whose
    /// references expose more than the members of its _X interface. Any events declared there can
    /// be subscribed to directly on a Database reference.
    /// </summary>
    [ComImport, Guid("BA462731-FBF1-4D34-A6B2-72A8BE7E6C76"), CoClass(typeof(DatabaseClass))]
    public interface Database : _Database, __Database_Event
    {
    }
}
