Namespace DataForm

    ''' <summary>
    ''' Codes FuncIOEntityBase.BxChangeLayout compares with, for which no part holds a member: the
    ''' entity templates that prompt for the digital input method in the wizard, and the sensor
    ''' family groups of the temperature quantity. The files give no code for them, so they take
    ''' codes outside the ranges the database lists use.
    ''' </summary>
    Public Enum SAMEntityTypes
        DigitalInputContact = -1001
        DigitalInputLevelLogic = -1002
        TemperatureSensor_RTD_TC_etc = -1003
        TemperatureSensor_ROOM_SIC_STC_ADVA = -1004
        TemperatureSensor_Digital = -1005
    End Enum

    ''' <summary>
    ''' Session actions FuncIOEntityBase asks for. The code is the next free one in the statistics
    ''' group (-104xx) of ActionCodes.
    ''' </summary>
    Public Enum BxEntityActions
        Configure_Editable_Digit_Statistics = -10440
    End Enum

End Namespace
