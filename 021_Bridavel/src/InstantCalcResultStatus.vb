''' <summary>
''' States that an instant calculation result can report.
''' </summary>
Public Enum InstantCalcResultStatus
    NotSelected
    Starting
    Calculating
    WaitingConfirming
    Waiting
    Complete
    [Error]
    Canceled
End Enum
