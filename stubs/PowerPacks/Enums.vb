' Stands in for the enums BackStyle, FillStyle and FillGradientStyle of Microsoft.VisualBasic.PowerPacks
' (Visual Basic Power Packs), which no registry serves. Only the values the program uses, and each default.

Public Enum BackStyle
    Transparent = 0
    Opaque = 1
End Enum

Public Enum FillStyle
    Transparent = 0
    Solid = 1
End Enum

Public Enum FillGradientStyle
    None = 0
    Horizontal = 1
    Vertical = 2
End Enum
