Public Enum CurveOrientation
    Left
    Right
End Enum
''' <summary>
''' Members take values in declaration order, None = 0 to Complete = 5.
''' </summary>
Public Enum BurnStatus
    None
    Pending
    Preparing
    Burning
    Cancelled
    Complete
End Enum
