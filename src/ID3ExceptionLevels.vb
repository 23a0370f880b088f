''' <summary>
''' The severity of the exception, used largely for internal class use, but is passed to subscribers of the Exception event.
''' </summary>
Public Enum ID3ExceptionLevels
    ''' <summary>
    ''' Implicitly numbered, so Error is 0 and is the default value.
    ''' </summary>
    [Error]
    Warning
End Enum
