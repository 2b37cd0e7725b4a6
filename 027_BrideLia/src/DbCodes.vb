' Codes of seeded database rows and option values that the server's files name and no part
' declares. The values are those the database conversion (FensaVik.DbhDBConversion) seeds:
' template functions FUNC -41 (weighing instrument) and -42..-44 (checklists), the loop supply
' rows of LOOPSUPPLY and transfer function 64 of TRANSFERFUNCTION.

''' <summary>
''' Template function codes (the FUNCCODE, negated) that the licence options hide or show.
''' </summary>
Public Enum BxCalProcTypeCodes
    Weighing_ = 41
    MVRf__Opportunity_ = 42
    Primary_Visual_Inspection_ = 43
    Functional_Verifications_Checklist = 44
End Enum

''' <summary>
''' Codes of the loop supply and transfer function rows that the licence options hide or show.
''' </summary>
Public Enum BxModuleTypeCodes
    BxMTP_Loop_Supplier = 4
    BxMTP_Transfer_Function = 64
End Enum

Namespace DataAware

    ''' <summary>
    ''' The start-up queries of the position and device views, stored as the index of the choice
    ''' in GeneralSettings.DefaultPosQuery and DefaultDevQuery.
    ''' </summary>
    Public Enum ePosDefQuery
        AllPositions = 0
        FreePositions = 1
        DueForCal = 2
        DueWithin = 3
    End Enum

    Public Enum DefaultDevQueryTypes
        AllDevices = 0
        FreeDevices = 1
        DevDueForCalibration = 2
        DevDueWithin = 3
    End Enum

End Namespace
