''' <summary>
''' Contains the possible arguments for use in a Relative Volume Adjustment frame; namely, Increment and Decrement.
''' </summary>
''' <remarks>The channel Type for an RVAD frame can be anything.</remarks>
Public Enum RelativeVolumeAdjustmentType
    ' In Relative volume adjustment, right precede with $00 for negative (decrement)
    Decrement = 0

    ' In Relative volume adjustment, right precede with $01 for positive (increment)
    Increment = 1
End Enum
