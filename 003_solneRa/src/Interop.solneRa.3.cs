#pragma warning disable CS1591
namespace solneRa
{
  /// <summary>
  /// SPCChart charting types
  /// </summary>
  [System.Runtime.InteropServices.Guid("46430AD1-3ABE-4BC4-ACD4-6E67F5A4A5AD")]
  public enum ccGraph2Types
  {
    /// <summary>
    /// The member with value zero is what default(ccGraph2Types) and uninitialized fields of this
    /// type hold.
    /// </summary>
    ccGraph2None = 0,
    ccGraph2Range = 1,
    ccGraph2Sd = 2,
    ccGraph2Mr = 3,
    ccGraph2Cv = 4,
  }

  /// <summary>
  /// The Guid attribute gives the enum a fixed identity in exported type libraries, so it must not
  /// change while COM clients depend on it.
  /// </summary>
  [System.Runtime.InteropServices.Guid("F31DD69D-9269-4E22-997B-535440C7CF26")]
  public enum ccGraph3Types
  {
    ccGraph3None = 0,
    ccGraph3Range = 1,
    ccGraph3Sd = 2,
  }

  [System.Runtime.InteropServices.Guid("DEE899DA-27B0-4BAF-8997-7BF6DD70A238")]
  public enum ccMarkerTypes
  {
    ccMarkerNone = 0,
    ccMarkerControlLimits = 1,
    ccMarkerSpecificationLimits = 2,
    /// <summary>
    /// Value 3 equals the bitwise OR of 1 and 2, though the enum has no Flags attribute, so values
    /// are compared whole.
    /// </summary>
    ccMarkerBothLimits = 3,
  }

  [System.Runtime.InteropServices.Guid("627E7487-F895-4BB7-9BC1-604A556944BE")]
  public enum dsResourceTypes
  {
    dsrtSubgroups = 0,
    dsrtProcessEvents = 1,
  }

  [System.Runtime.InteropServices.Guid("545A07BA-7AD4-4AF0-922E-80BD79B3C0A5")]
  public enum gpGraphAxis
  {
    gpNoAxis = 0,
    gpXAxis = 1,
    gpYAxis = 2,
    /// <summary>
    /// Value 3 likewise equals gpXAxis OR gpYAxis numerically.
    /// </summary>
    gpBothAxis = 3,
  }

  [System.Runtime.InteropServices.Guid("AE877780-2E99-4645-94AA-7103D4D1D49A")]
  public enum paAccumulationTypes
  {
    paAccumulateByValue = 0,
    paAccumulateByHits = 1,
    paAccumulateByEventTime = 2,
    paAccumulateByAccTime = 3,
    paAccumulateByCacTime = 4,
  }

  [System.Runtime.InteropServices.Guid("A801D111-D6F4-49A7-8416-628121BA9300")]
  public enum paBinTypes
  {
    /// <summary>
    /// Value 0 makes this member the default for paBinTypes.
    /// </summary>
    paBinTypeNone = 0,
    paBinTypeSubgroup = 1,
    paBinTypeTime = 2,
    paBinTypePart = 3,
    paBinTypeProcess = 4,
    paBinTypeTest = 5,
    paBinTypeJob = 6,
    paBinTypeLot = 7,
    paBinTypeShift = 8,
    paBinTypeEmployee = 9,
    paBinTypeSgDesc = 10,
    paBinTypeTSNO = 11,
    paBinTypeSN = 12,
    paBinTypeDefect = 13,
    paBinTypeCAC = 14,
    paBinTypeACC = 15,
    paBinTypeEvent = 16,
    paBinTypeGage = 17,
    paBinTypeSBNO = 18,
  }

  [System.Runtime.InteropServices.Guid("70D7E153-C165-425A-85D9-74D8CBDF9439")]
  public enum paProcessingTypes
  {
    paProcessByCount = 0,
    paProcessByFactor = 1,
    paProcessByPPM = 2,
    paProcessByPPT = 3,
    /// <summary>
    /// Values jump from 3 to 10, so casting 4 through 9 to this enum yields an unnamed value.
    /// </summary>
    paProcessByMinutes = 10,
    paProcessByHours = 11,
    paProcessByDays = 12,
  }

  [System.Runtime.InteropServices.Guid("25E0575C-0844-43BD-B719-3FA9A40FFD81")]
  public enum paResourceTypes
  {
    paSubgroups = 0,
    paProcessEvents = 1,
  }

  [System.Runtime.InteropServices.Guid("6C69B3EF-BEE8-415C-9FC8-667F6E1B7ADB")]
  public enum paTimePeriods
  {
    /// <summary>
    /// Value 0 makes seconds the default period.
    /// </summary>
    paSeconds = 0,
    paMinutes = 1,
    paHours = 2,
    paDays = 3,
    paWeeks = 4,
  }
}
