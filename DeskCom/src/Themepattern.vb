''' <summary>
''' The bar themes as themechanger takes them: "1" followed by the theme combo index, so grey to
''' red are 10 to 17. unknown matches no colour and gives the image theme.
''' </summary>
Public Enum Themepattern
    grey = 10
    blue
    green
    yellow
    gold
    pink
    magenta
    red
    unknown
End Enum

''' <summary>
''' The text colour codes that changefontcolor takes: "1" for white and "0" for black.
''' </summary>
Public Enum FontColor
    black = 0
    white = 1
End Enum
