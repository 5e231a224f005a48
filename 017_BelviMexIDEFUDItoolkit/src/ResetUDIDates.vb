''' <summary>
''' Writes one fixed date into every per-table last-edit key of the named configuration. It covers
''' the UDI tables, the EDI tables, or both.
''' </summary>
Public Class ResetUDIDates

  ''' <summary>
  ''' Selects which fixed date Commit writes. The values are set in the Select Case inside Commit.
  ''' </summary>
  Enum ResetTypes
    ReadEntireDatabase
    OnlyNewValues
  End Enum

  Private mstrConfigurationName As String

  ''' <summary>
  ''' The name is only stored here. The Settings object is opened in Commit, so each Commit call
  ''' works on the configuration as it stands at that moment.
  ''' </summary>
  Sub New(ByVal ConfigurationName As String)
    mstrConfigurationName = ConfigurationName
  End Sub

  ''' <summary>
  ''' UDI and EDI are independent, and each flag only decides whether its own group of keys is
  ''' overwritten. With both False no key is changed, but a Settings object is still opened and
  ''' disposed.
  ''' </summary>
  Sub Commit(ByVal ResetType As ResetTypes, ByVal UDI As Boolean, ByVal EDI As Boolean)

    Dim mdtDateTime As Date
    Dim objSettings As New Settings(mstrConfigurationName)
    ' Any value other than ReadEntireDatabase falls into Case Else and gets the OnlyNewValues
    ' date. That includes an integer cast to ResetTypes that matches no member.
    Select Case ResetType
      Case ResetTypes.ReadEntireDatabase
        ' ReadEntireDatabase writes 1960-12-31 23:59:59, which is earlier than the OnlyNewValues
        ' date. Changing either date changes what a reset of that type stores for every table.
        mdtDateTime = New Date(1960, 12, 31, 23, 59, 59)
      Case Else
        ' OnlyNewValues writes 1970-01-01 00:00:00. Both dates are built without a Kind, so they
        ' carry DateTimeKind.Unspecified and no time zone conversion happens here.
        mdtDateTime = New Date(1970, 1, 1, 0, 0, 0)
    End Select
    'UDI
    'Text Fields
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|5|Enter the UDI maximum last edit date for the company.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_CoInf
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|6|Enter the UDI maximum last edit date for the divisions.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_DivInf
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|7|Enter the UDI maximum last edit date for the sites.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_SiteInf
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|8|Enter the UDI maximum last edit date for the departments.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_DeptInf
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|9|Enter the UDI maximum last edit date for the employees.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_EmplInf
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|10|Enter the UDI maximum last edit date for the areas.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_AreaInf
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|11|Enter the UDI maximum last edit date for the process units.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_PrcsUnt
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|12|Enter the UDI maximum last edit date for the unit types.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_UnitTyp
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|13|Enter the UDI maximum last edit date for the test/feature groups.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_TestGrp
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|14|Enter the UDI maximum last edit date for the shift groups.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_ShftGrp
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|15|Enter the UDI maximum last edit date for the shift data.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_ShftDat
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|16|Enter the UDI maximum last edit date for the process groups.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_PrcsGrp
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|17|Enter the UDI maximum last edit date for the part groups.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_PartGrp
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|18|Enter the UDI maximum last edit date for the measurement types.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_MeasTyp
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|19|Enter the UDI maximum last edit date for the job groups.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_JobGrp
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|20|Enter the UDI maximum last edit date for the descriptor categories.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_DescGrp
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|21|Enter the UDI maximum last edit date for the descriptors.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_DescDat
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|22|Enter the UDI maximum last edit date for the defect/defective code groups.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_DefGrp
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|23|Enter the UDI maximum last edit date for the tests/features.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_TestDat
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|24|Enter the UDI maximum last edit date for the defect/defective codes.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_DefDat
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|25|Enter the UDI maximum last edit date for the job data.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_JobDat
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|26|Enter the UDI maximum last edit date for the job descriptors.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_JobDsc
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|27|Enter the UDI maximum last edit date for the parts.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_PartDat
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|28|Enter the UDI maximum last edit date for the job summaries.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_JobSum
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|29|Enter the UDI maximum last edit date for the defect opportunities.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_DefOpp
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|30|Enter the UDI maximum last edit date for the part serial numbers.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_PartSn
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|31|Enter the UDI maximum last edit date for the corrective action code groups.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_CacGrp
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|32|Enter the UDI maximum last edit date for the corrective action code data.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_CacDat
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|33|Enter the UDI maximum last edit date for the processes.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_PrcsDat
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|34|Enter the UDI maximum last edit date for the control limits.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_CtrlLim
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|35|Enter the UDI maximum last edit date for the SPC E-Mail notification.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_SpcMail
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|36|Enter the UDI maximum last edit date for the assignable cause code groups.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_AccGrp
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|37|Enter the UDI maximum last edit date for the assignable cause code group linkage.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_AccLink
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|38|Enter the UDI maximum last edit date for the assignable cause code data.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_AccDat
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|39|Enter the UDI maximum last edit date for the lots.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_PartLot
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|40|Enter the UDI maximum last edit date for the lot summaries.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_LotSum
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|41|Enter the UDI maximum last edit date for the job operations.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_JobOp
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|42|Enter the UDI maximum last edit date for the job operation processes.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_JobOpPrcs
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|43|Enter the UDI maximum last edit date for the job operation lots.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_JobOpLot
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|44|Enter the UDI maximum last edit date for the job operation descriptors.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_JobOpDsc
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|45|Enter the UDI maximum last edit date for the part revisions.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_PartRev
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|46|Enter the UDI maximum last edit date for the specification limit types.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_LimTyp
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|47|Enter the UDI maximum last edit date for the specification limits.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_SpecLim
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|48|Enter the UDI maximum last edit date for the device/network information.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_NetInf
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|49|Enter the UDI maximum last edit date for the workstation information.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_WkstInf
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|50|Enter the UDI maximum last edit date for the net content control limits.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_NccLim
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|51|Enter the UDI maximum last edit date for the detection limit.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_DetLim
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|52|Enter the UDI maximum last edit date for the process state definitions.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_PrcsStateDef
    'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|53|Enter the UDI maximum last edit date for the process state log entries.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_PrcsStateLog
    If UDI Then
      ' Every key is "LastEditTime_" followed by a table name, for example "LastEditTime_CoInf"
      ' for CoInf. When a table is added, its label line above and its SetValue call here need
      ' the same suffix. The suffixes also match the table names listed in TableSuppressions.
      objSettings.SetValue("LastEditTime_CoInf", mdtDateTime)
      objSettings.SetValue("LastEditTime_DivInf", mdtDateTime)
      objSettings.SetValue("LastEditTime_SiteInf", mdtDateTime)
      objSettings.SetValue("LastEditTime_DeptInf", mdtDateTime)
      objSettings.SetValue("LastEditTime_EmplInf", mdtDateTime)
      objSettings.SetValue("LastEditTime_AreaInf", mdtDateTime)
      objSettings.SetValue("LastEditTime_PrcsUnt", mdtDateTime)
      objSettings.SetValue("LastEditTime_UnitTyp", mdtDateTime)
      objSettings.SetValue("LastEditTime_TestGrp", mdtDateTime)
      objSettings.SetValue("LastEditTime_ShftGrp", mdtDateTime)
      objSettings.SetValue("LastEditTime_ShftDat", mdtDateTime)
      objSettings.SetValue("LastEditTime_PrcsGrp", mdtDateTime)
      objSettings.SetValue("LastEditTime_PartGrp", mdtDateTime)
      objSettings.SetValue("LastEditTime_MeasTyp", mdtDateTime)
      objSettings.SetValue("LastEditTime_JobGrp", mdtDateTime)
      objSettings.SetValue("LastEditTime_DescGrp", mdtDateTime)
      objSettings.SetValue("LastEditTime_DescDat", mdtDateTime)
      objSettings.SetValue("LastEditTime_DefGrp", mdtDateTime)
      objSettings.SetValue("LastEditTime_TestDat", mdtDateTime)
      objSettings.SetValue("LastEditTime_DefDat", mdtDateTime)
      objSettings.SetValue("LastEditTime_JobDat", mdtDateTime)
      objSettings.SetValue("LastEditTime_JobDsc", mdtDateTime)
      objSettings.SetValue("LastEditTime_PartDat", mdtDateTime)
      objSettings.SetValue("LastEditTime_JobSum", mdtDateTime)
      objSettings.SetValue("LastEditTime_DefOpp", mdtDateTime)
      objSettings.SetValue("LastEditTime_PartSn", mdtDateTime)
      objSettings.SetValue("LastEditTime_CacGrp", mdtDateTime)
      objSettings.SetValue("LastEditTime_CacDat", mdtDateTime)
      objSettings.SetValue("LastEditTime_PrcsDat", mdtDateTime)
      objSettings.SetValue("LastEditTime_CtrlLim", mdtDateTime)
      objSettings.SetValue("LastEditTime_SpcMail", mdtDateTime)
      objSettings.SetValue("LastEditTime_AccGrp", mdtDateTime)
      objSettings.SetValue("LastEditTime_AccLink", mdtDateTime)
      objSettings.SetValue("LastEditTime_AccDat", mdtDateTime)
      objSettings.SetValue("LastEditTime_PartLot", mdtDateTime)
      objSettings.SetValue("LastEditTime_LotSum", mdtDateTime)
      objSettings.SetValue("LastEditTime_JobOp", mdtDateTime)
      objSettings.SetValue("LastEditTime_JobOpPrcs", mdtDateTime)
      objSettings.SetValue("LastEditTime_JobOpLot", mdtDateTime)
      objSettings.SetValue("LastEditTime_JobOpDsc", mdtDateTime)
      objSettings.SetValue("LastEditTime_PartRev", mdtDateTime)
      objSettings.SetValue("LastEditTime_LimTyp", mdtDateTime)
      objSettings.SetValue("LastEditTime_SpecLim", mdtDateTime)
      objSettings.SetValue("LastEditTime_NetInf", mdtDateTime)
      objSettings.SetValue("LastEditTime_WkstInf", mdtDateTime)
      objSettings.SetValue("LastEditTime_NccLim", mdtDateTime)
      objSettings.SetValue("LastEditTime_DetLim", mdtDateTime)
      objSettings.SetValue("LastEditTime_PrcsStateDef", mdtDateTime)
      objSettings.SetValue("LastEditTime_PrcsStateLog", mdtDateTime)
    End If

    ' The EDI group holds only the two event keys. They are numbered 1 and 2 in their own label
    ' list, separate from the UDI numbering that runs from 5 to 53.
    If EDI Then
      'EDI
      'Text Fields
      'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|1|Enter the UDI maximum last edit date for the test results.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_EvntInf
      'Label|Number|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|YYYY-MM-DD HH:NN:SS|2|Enter the UDI maximum last edit date for the event comments.  The date is in yyyy-MM-dd HH:mm:ss format under local time.|LastEditTime_EvntCmt
      objSettings.SetValue("LastEditTime_EvntInf", mdtDateTime)
      objSettings.SetValue("LastEditTime_EvntCmt", mdtDateTime)
    End If

    ' Dispose follows the last write, and objSettings is released here. Any new SetValue call
    ' has to go above this line.
    objSettings.Dispose()
    objSettings = Nothing

  End Sub

End Class
