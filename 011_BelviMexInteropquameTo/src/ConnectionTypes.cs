/*
 * Connection choices exposed under a COM GUID; 1, 2 and 4 are single bits inside 255, while 256
 * sits above all of them.
 */
namespace BelviMex.Interop.quameTo
{
    using System;
    using System.Runtime.InteropServices;
    
    
    [Guid("C0E7EB02-A95A-4091-BD04-7BBD28BFDDA3")]
    public enum ConnectionTypes
    {
        DBConnect_SPCUser = 1,
        DBConnect_GTSUser = 2,
        DBConnect_MSAUser = 4,
        DBConnect_SystemUser = 255,
        DBConnect_ShowDialog = 256,
    }
}
