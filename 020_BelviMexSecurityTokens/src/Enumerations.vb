Option Explicit On
Option Strict On
Option Infer On

''' <summary>The products a permission belongs to.</summary>
Public Enum Products
    ProductSystem = 0
    ProductSPC = 1
    ProductGTS = 2
    ProductMSA = 3
    ''' <summary>The database tables; its resources are table numbers.</summary>
    ProductDORVERIO = 4
End Enum

''' <summary>
''' The resources a right is granted on. The values between ResourcesTablesNone and
''' ResourcesTablesEND are the database's table numbers, as the role's table security rows hold
''' them; the named resources lie above that range.
''' </summary>
Public Enum Resources
    ResourcesTablesNone = -1
    ResourcesTablesEND = 1000
    ResourcesProduct = 1001
    ResourcesDataSets = 1002
    ResourcesDatabase = 1003
    ResourcesDatabaseKey = 1004
    ResourcesSecurity = 1005
    ResourcesEmployees = 1006
    ResourcesTables = 1007
    ResourcesRules = 1008
    ResourcesPreferences = 1009
    ResourcesAssignableCauses = 1010
    ResourcesCorrectiveActions = 1011
    ResourcesCompany = 1012
    ResourcesControlLimits = 1013
    ResourcesProjects = 1014
    ResourcesDataFileOptions = 1015
    ResourcesDefects = 1016
    ResourcesDescriptions = 1017
    ResourcesParts = 1018
    ResourcesEvents = 1019
    ResourcesProcess = 1020
    ResourcesEmailList = 1021
    ResourcesSpecifications = 1022
    ResourcesSubgroups = 1023
    ResourcesTests = 1024
    ResourcesGages = 1025
    ResourcesGageModels = 1026
    ResourcesGageTypes = 1027
    ResourcesGageLocations = 1028
    ResourcesCalibrationProcedures = 1029
    ResourcesStudies = 1030
End Enum

''' <summary>The rights a permission grants on its resource.</summary>
Public Enum Rights
    RightLogon = 0
    RightAdd = 1
    RightAddEdit = 2
    RightDelete = 3
    RightDisable = 4
    RightLock = 5
    RightUnlock = 6
    RightInitialize = 7
    RightKey = 8
    RightSecurity = 9
    RightAssignableCause = 10
    RightCorrectiveAction = 11
    RightCalibration = 12
    RightModifyID = 13
    RightReadWriteDelete = 14
    RightWriteDelete = 15
End Enum

''' <summary>
''' The outcome of a sign-in or password change, as a set of bits. A failure carries
''' AuthenticationResultFailed and, where known, the bit telling why.
''' The short names are the ones the connect dialog tests: Validated is the bit the sign-in
''' sets when the credentials were checked and refused, Expired and Locked are the matching
''' failure reasons.
''' </summary>
<Flags()>
Public Enum AuthenticationResults
    AuthenticationResultSucceeded = &H1
    AuthenticationResultFailed = &H2
    AuthenticationResultFailedLockedAccount = &H4
    AuthenticationResultFailedPasswordExpired = &H8
    AuthenticationResultFailedAccountDisabled = &H10
    AuthenticationResultFailedDeadAccount = &H20
    AuthenticationResultSucceededWarnPasswordExpired = &H40
    AuthenticationResultFailedNewPasswordInvalid = &H80
    AuthenticationResultFailedNewPasswordAlphaNumericRequired = &H100
    AuthenticationResultFailedNewPasswordinHistory = &H200
    Cancelled = &H400
    ConnectionErrors = &H800
    Success = AuthenticationResultSucceeded
    Validated = AuthenticationResultFailed
    Expired = AuthenticationResultFailedPasswordExpired
    Locked = AuthenticationResultFailedLockedAccount
End Enum

''' <summary>The access level of the user's role, as the role record stores it.</summary>
Public Enum AccessLevelType
    AccessLevelNone = 0
End Enum
