''' <summary>
''' Defines message severities, inch or millimetre units (INCH is 0, MM 1), and material kinds
''' numbered from 1.
''' </summary>
Public Enum MSG_TYPE
    INFO = 0
    WARNING = 1
    ERROR_ = 2
End Enum 'MSG_TYPE

Public Enum MeasureUnitOpt
    INCH 'inch
    MM 'millimeters
End Enum

Public Enum MaterialType
    STONE = 1
    WOOD = 2
    BEAM = 3
    STONE5 = 4
End Enum 'MaterialType
