' Stand-in for the label template reader SideSingleTemplate.MDImportData, not to be had here. It
' reads a template file of its own plain text format (UTF-8, one entry a line; blank lines and
' lines starting with # are skipped; values are separated by |, so a value cannot hold a |):
'
'   PAGE|width|height
'   ITEM|x,y|width,height|font name,font size|kind|field name|text|name|tag|x1,y1|x2,y2
'
' PAGE gives the label's page size in pixels. Each ITEM is one element of the label, its ten
' values in the order GetOneData hands them on: location, size, font (empty: the default font),
' kind (line, fixed text, barcode, field text, picture ...: the names the caller compares with),
' the record field it shows, its fixed text, its own name, a free tag, and the start and end
' points of a line. A point or size left empty is 0,0. Elements are numbered from 1.
Imports System.Globalization
Imports System.IO

Namespace SideSingleTemplate

    Public Class MDImportData

        Private Class Element
            Public Location As Point
            Public Size As Size
            Public Font As Font
            Public Kind As String
            Public FieldName As String
            Public Text As String
            Public Name As String
            Public Tag As String
            Public StartPoint As Point
            Public EndPoint As Point
        End Class

        Private ReadOnly _elements As New List(Of Element)

        ''' <summary>The label's page size from the PAGE line.</summary>
        Public ReadOnly Property PageSize As Size

        ''' <summary>The number of elements read.</summary>
        Public ReadOnly Property TotalCount As Long
            Get
                Return _elements.Count
            End Get
        End Property

        ''' <summary>Empties the template: no page size, no elements.</summary>
        Public Sub Load()
            _PageSize = Size.Empty
            _elements.Clear()
        End Sub

        ''' <summary>Reads the template file, replacing what was read before.</summary>
        Public Sub ImportText(ByVal fileName As String)
            Load()
            For Each line As String In File.ReadAllLines(fileName)
                If line.Trim() = "" OrElse line.TrimStart().StartsWith("#") Then Continue For
                Dim values() As String = line.Split("|"c)
                Select Case values(0).Trim().ToUpperInvariant()
                    Case "PAGE"
                        _PageSize = New Size(ToInt(values(1)), ToInt(values(2)))
                    Case "ITEM"
                        Array.Resize(values, 11)
                        _elements.Add(New Element With {
                            .Location = ToPoint(values(1)), .Size = New Size(ToPoint(values(2))), .Font = ToFont(values(3)),
                            .Kind = If(values(4), ""), .FieldName = If(values(5), ""), .Text = If(values(6), ""),
                            .Name = If(values(7), ""), .Tag = If(values(8), ""),
                            .StartPoint = ToPoint(values(9)), .EndPoint = ToPoint(values(10))})
                    Case Else
                        Throw New InvalidDataException("Unknown template line: " & line)
                End Select
            Next
        End Sub

        ''' <summary>Hands on the ten values of element number index (1 to TotalCount).</summary>
        Public Sub GetOneData(ByRef location As Point, ByRef size As Size, ByRef font As Font, ByRef kind As String, ByRef fieldName As String, ByRef text As String, ByRef name As String, ByRef tag As String, ByRef startPoint As Point, ByRef endPoint As Point, ByVal index As Long)
            Dim element As Element = _elements(CInt(index) - 1)
            location = element.Location
            size = element.Size
            font = element.Font
            kind = element.Kind
            fieldName = element.FieldName
            text = element.Text
            name = element.Name
            tag = element.Tag
            startPoint = element.StartPoint
            endPoint = element.EndPoint
        End Sub

        Private Shared Function ToInt(ByVal value As String) As Integer
            Return Integer.Parse(value.Trim(), CultureInfo.InvariantCulture)
        End Function

        Private Shared Function ToPoint(ByVal value As String) As Point
            If value Is Nothing OrElse value.Trim() = "" Then Return Point.Empty
            Dim parts() As String = value.Split(","c)
            Return New Point(ToInt(parts(0)), ToInt(parts(1)))
        End Function

        Private Shared Function ToFont(ByVal value As String) As Font
            If value Is Nothing OrElse value.Trim() = "" Then Return SystemFonts.DefaultFont
            Dim parts() As String = value.Split(","c)
            Return New Font(parts(0).Trim(), Single.Parse(parts(1).Trim(), CultureInfo.InvariantCulture))
        End Function
    End Class
End Namespace
