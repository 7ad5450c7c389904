''' <summary>
''' Two enums naming a rotation direction and a circle, arc or rotate shape.
''' </summary>
Public Enum Direction
    Clockwise
    AntiClockwise
End Enum

Public Enum Orientation
    Circle
    Arc
    Rotate
End Enum
