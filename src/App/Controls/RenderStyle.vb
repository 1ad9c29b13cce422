Namespace App.Controls
''' <summary>
''' Glyph that ThemedPanel paints: the cross, or the overflow arrow under a bar.
''' </summary>
Public Enum RenderStyle
    Close
    Overflow
End Enum
End Namespace
