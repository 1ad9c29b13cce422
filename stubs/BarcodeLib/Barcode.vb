' Stand-in for the barcode library BarcodeLib (Barcode, TYPE), not served here. Encode hands the
' text on to ZXing.Net's Code 128 writer and returns the bars drawn in the given colours at the
' given size, with the text printed under them when IncludeLabel is set. Only Code 128 is known:
' TYPE.CODE128 carries the value 27 that App/DataEntry/BarcodeForm.LabelPrinting.vb passes for the
' same Code 128 labels as its twin App/DataEntry/DataEntryForm.LabelPrinting.vb.
Imports ZXing
Imports ZXing.Common
Imports ZXing.Rendering

Namespace BarcodeLib

    Public Enum TYPE
        UNSPECIFIED = 0
        CODE128 = 27
    End Enum

    Public Class Barcode
        ''' <summary>Draws the encoded text under the bars.</summary>
        Public Property IncludeLabel As Boolean

        Public Function Encode(ByVal type As TYPE, ByVal data As String, ByVal foreColor As Color, ByVal backColor As Color, ByVal width As Integer, ByVal height As Integer) As Image
            If type <> TYPE.CODE128 Then Throw New NotSupportedException("Barcode type " & type.ToString() & " is not supported.")
            Dim writer As New BarcodeWriter() With {
                .Format = BarcodeFormat.CODE_128,
                .Options = New EncodingOptions() With {.Width = width, .Height = height, .Margin = 0, .PureBarcode = Not IncludeLabel},
                .Renderer = New BitmapRenderer() With {.Foreground = foreColor, .Background = backColor}}
            Return writer.Write(data)
        End Function
    End Class
End Namespace
