namespace ValleRo.BxConst
{
    /// <summary>
    /// The rights that BrideLia's PermissionFilter hides from the group rights list when the
    /// licence lacks the option they belong to. The values are the ACTION codes of the same rights
    /// (BrideLia.ActionCodes): ActionModTransFunc is the right the audit trail asks for as -2005
    /// elsewhere, the work order pair are the two work order actions, and so on. The rights of the
    /// last group have no ACTION row in this revision of the database (BrideLia.ActionCodes holds
    /// none for them), so they take codes that no ACTION row uses.
    /// </summary>
    public enum ActionCodes
    {
        ActionReportDesign = -10410,
        ActionModTrend = -11200,
        ActionRunStatPIHistogram = -10420,
        ActionModifyUIConfiguration = -10500,
        ActionModifyLDAPAuthentication = -1070,
        ActionModWorkOrder = -440,
        ActionReadWorkOrder = -430,
        ActionModifyPasswordMobile = -1055,
        ActionModAllSettings = -1040,
        ActionApprovePosition = -9310,
        ActionCalibrate = -9300,
        ActionCalibrate2 = -9320,
        ActionModifyDeletePastEvents = -9110,
        ActionModTrans = -541,
        ActionModTransFunc = -2005,
        ActionModExpress = -2010,
        ActionModifyDeleteSet = -8000,
        ActionModDeleteUser = -2300,

        ActionCopyRoles = 1,
        ActionEnaDisRampup = 2,
        ActionEnaDisRampdown = 3,
        ActionImportCurDetection = 4,
        ActionImportHartDetection = 5,
        ActionModifyUser = 6,
        ActionMobileDeviceRegistration = 7
    }
}
