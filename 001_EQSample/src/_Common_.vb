''' <summary>
''' Declares shared enumerations for processing states, carrier validation commands and CMS
''' requests, whose proceed and cancel values share numbers.
''' </summary>
Public Enum _eProcessingState
    None = -1
    SystemPowerUp = 1
    Empty = 2
    Idle = 3
    Standby = 4
    Processing = 5
    HoldProcessing = 6
End Enum
Public Enum _eValidationCommand
    ValidationCommand_None = -1
    ValidationCommand_ProceedWithCarrier = 0
    ValidationCommand_CancelCarrier = 1

End Enum
Public Enum CMS_COMMAND
    REQ_PROCEED_COMMAND = 0
    REQ_CANCEL_COMMAND = 1
End Enum
