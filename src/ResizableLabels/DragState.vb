Namespace ResizableLabels
''' <summary>
''' Which edge or corner of a MovableLabel the mouse drags; None moves the label.
''' </summary>
Public Enum DragState
    None
    Left
    TopLeft
    Top
    TopRight
    Right
    BottomRight
    Bottom
    BottomLeft
End Enum
End Namespace
