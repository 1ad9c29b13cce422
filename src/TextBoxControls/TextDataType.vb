Namespace TextBoxControls
''' <summary>
''' 文本数据类型: what CustomTextBox lets the user type.
''' </summary>
Friend Enum TextDataType
    普通 = 1
    数字_整数
    数字_小数
    IP地址
End Enum
End Namespace
