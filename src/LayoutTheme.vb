''' <summary>
''' Explicit values 0 and 1 tie each theme to a fixed integer.
''' </summary>
Public Enum LayoutTheme
    Blue = 0
    Light = 1
End Enum
