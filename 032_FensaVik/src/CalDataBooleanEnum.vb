''' <summary>
''' Results of IsCorrectDbVersion besides 0 (the versions match). The two version results are the
''' login errors the caller compares them with.
''' </summary>
Public Enum CalDataBooleanEnum
    ''' <summary>The INFO table holds no version row.</summary>
    DB_FALSE = -1
    DB_LOWER_VERSION = ValleRo.EN_LoginErrors.WrongDBVersion
    DB_HIGHER_VERSION = ValleRo.EN_LoginErrors.NewerDBVersion
End Enum
