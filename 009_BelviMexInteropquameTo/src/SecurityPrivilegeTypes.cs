/*
 * Privilege bits in four groups, System, GTS, SPC and MSA, and each group restarts at 1. The same
 * number therefore names a privilege in every group, and a value means nothing without knowing
 * which group's mask it is tested against.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    [Guid("AB54D5BE-0B9F-4716-97C9-A9C5F7E88F61")]
    public enum SecurityPrivilegeTypes
    {
        /// <summary>
        /// Most members are one bit each, so a mask holding several privileges can be tested with a
        /// bitwise AND. For example, 0x80 | 0x100 = 0x180 holds both SystemAddEmployee and
        /// SystemEditEmployee.
        /// </summary>
        SystemUser = 1,
        SystemTableAdd = 2,
        SystemTableEdit = 4,
        SystemTableDelete = 8,
        SystemDataselectDelete = 0x10,
        SystemDatabaseInitialize = 0x20,
        SystemRebuildKeys = 0x40,
        SystemAddEmployee = 0x80,
        SystemEditEmployee = 0x100,
        SystemDeleteEmployee = 0x200,
        SystemEditEmployeeSecurity = 0x400,
        /// <summary>
        /// Because values repeat, GTSUser == SystemUser is true, and Enum.ToString or Enum.GetName
        /// on 1 may return the user name of any group.
        /// </summary>
        GTSUser = 1,
        GTSMove = 2,
        GTSCalibrate = 4,
        GTSAddGage = 8,
        GTSEditGage = 0x10,
        GTSAddEditGageType = 0x20,
        GTSAddEditGageModel = 0x40,
        GTSAddEditProcedureRequirements = 0x80,
        GTSAddEditEmployee = 0x100,
        GTSAddEditCompany = 0x200,
        GTSAddEditLocations = 0x400,
        GTSPreferences = 0x800,
        SPCUser = 1,
        SPCAddSubgroup = 2,
        SPCDisableSubgroup = 4,
        SPCEditSubgroup = 8,
        SPCDeleteSubgroup = 0x10,
        SPCAddEvent = 0x20,
        SPCDeleteEvent = 0x40,
        SPCAddEventAcc = 0x80,
        SPCAddEventCac = 0x100,
        SPCCreateProject = 0x200,
        SPCPreferences = 0x400,
        SPCAddEditDefOpp = 0x800,
        SPCAddEditSpecLim = 0x1000,
        SPCAddEditCtrlLim = 0x2000,
        SPCAddEditAlarmRule = 0x4000,
        SPCAddEditEmail = -32768,
        SPCAddEditEmployee = 0x10000,
        SPCAddEditCompany = 0x20000,
        SPCAddEditPart = 0x40000,
        SPCAddEditProcess = 0x80000,
        SPCAddEditTest = 0x100000,
        SPCAddEditDescriptors = 0x200000,
        SPCAddEditDefects = 0x400000,
        SPCAddEditAcc = 0x800000,
        SPCAddEditCac = 0x1000000,
        MSAUser = 1,
        MSAAddStudy = 2,
        MSAEditStudy = 4,
        MSADeleteStudy = 8,
        MSACreateProject = 0x10,
        MSAPreferences = 0x20,
        MSAAddEditSpecLim = 0x40
    }
}
