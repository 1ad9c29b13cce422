' Stand-in for the outside form-validation component Itboy.Components.Validator (not served by
' any package registry here). Per control it keeps the checks set through its Set* calls;
' Validate() runs them over every registered control in order: required, regular expression
' (whole text), compare with another control, range (as Integer when the data type says so).
' The first failure gets its message shown beside the control (ErrorProvider) and the focus,
' and Validate() returns False. An empty pattern or an empty bound sets no limit.
Imports System.ComponentModel
Imports System.Text.RegularExpressions

Namespace Itboy.Components

    <Flags()>
    Public Enum ValidationType
        Required = 1
        RegularExpression = 2
        Compare = 4
        Range = 8
    End Enum

    Public Enum ValidationCompareOperator
        Equal = 1
    End Enum

    Public Enum ValidationDataType
        [String] = 0
        [Integer] = 1
    End Enum

    Public Class Validator
        Inherits Component

        Private Class Rule
            Public Type As ValidationType
            Public RequiredMessage As String = ""
            Public Pattern As String = ""
            Public PatternMessage As String = ""
            Public ComparedControl As Control
            Public CompareOperator As ValidationCompareOperator = ValidationCompareOperator.Equal
            Public CompareMessage As String = ""
            Public DataType As ValidationDataType = ValidationDataType.String
            Public LowerBound As String = ""
            Public UpperBound As String = ""
            Public RangeMessage As String = ""
        End Class

        Private ReadOnly controls As New List(Of Control)
        Private ReadOnly rules As New Dictionary(Of Control, Rule)
        Private errors As ErrorProvider

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Private Function RuleOf(ByVal control As Control) As Rule
            If Not rules.ContainsKey(control) Then
                rules(control) = New Rule()
                controls.Add(control)
            End If
            Return rules(control)
        End Function

        Public Sub SetType(ByVal control As Control, ByVal type As ValidationType)
            RuleOf(control).Type = type
        End Sub

        Public Sub SetRequiredMessage(ByVal control As Control, ByVal message As String)
            RuleOf(control).RequiredMessage = message
        End Sub

        Public Sub SetRegularExpression(ByVal control As Control, ByVal pattern As String)
            RuleOf(control).Pattern = pattern
        End Sub

        Public Sub SetRegularExpressionMessage(ByVal control As Control, ByVal message As String)
            RuleOf(control).PatternMessage = message
        End Sub

        Public Sub SetComparedControl(ByVal control As Control, ByVal compared As Control)
            RuleOf(control).ComparedControl = compared
        End Sub

        Public Sub SetCompareOperator(ByVal control As Control, ByVal op As ValidationCompareOperator)
            RuleOf(control).CompareOperator = op
        End Sub

        Public Sub SetCompareMessage(ByVal control As Control, ByVal message As String)
            RuleOf(control).CompareMessage = message
        End Sub

        Public Sub SetDataType(ByVal control As Control, ByVal type As ValidationDataType)
            RuleOf(control).DataType = type
        End Sub

        Public Sub SetRangeOfLowerBound(ByVal control As Control, ByVal bound As String)
            RuleOf(control).LowerBound = bound
        End Sub

        Public Sub SetRangeOfUpperBound(ByVal control As Control, ByVal bound As String)
            RuleOf(control).UpperBound = bound
        End Sub

        Public Sub SetRangeMessage(ByVal control As Control, ByVal message As String)
            RuleOf(control).RangeMessage = message
        End Sub

        ''' <summary>
        ''' Checks every registered control; False with the first failure's message shown.
        ''' </summary>
        Public Function Validate() As Boolean
            If errors Is Nothing Then errors = New ErrorProvider()
            For Each control As Control In controls
                errors.SetError(control, "")
            Next
            For Each control As Control In controls
                Dim message As String = Failure(control, rules(control))
                If message IsNot Nothing Then
                    errors.SetError(control, message)
                    control.Focus()
                    Return False
                End If
            Next
            Return True
        End Function

        ''' <summary>
        ''' The message of the first check the control fails, or Nothing when it passes.
        ''' </summary>
        Private Function Failure(ByVal control As Control, ByVal rule As Rule) As String
            Dim text As String = control.Text
            If (rule.Type And ValidationType.Required) <> 0 AndAlso text.Trim() = "" Then Return rule.RequiredMessage
            ' An empty field that is not required passes the other checks.
            If text = "" Then Return Nothing
            If (rule.Type And ValidationType.RegularExpression) <> 0 AndAlso rule.Pattern <> "" Then
                If Not Regex.IsMatch(text, "^(?:" & rule.Pattern & ")$") Then Return rule.PatternMessage
            End If
            If (rule.Type And ValidationType.Compare) <> 0 AndAlso rule.ComparedControl IsNot Nothing Then
                If rule.CompareOperator = ValidationCompareOperator.Equal AndAlso text <> rule.ComparedControl.Text Then Return rule.CompareMessage
            End If
            If (rule.Type And ValidationType.Range) <> 0 AndAlso Not InRange(text, rule) Then Return rule.RangeMessage
            Return Nothing
        End Function

        Private Shared Function InRange(ByVal text As String, ByVal rule As Rule) As Boolean
            If rule.DataType = ValidationDataType.Integer Then
                Dim value, bound As Integer
                If Not Integer.TryParse(text.Trim(), value) Then Return False
                If rule.LowerBound <> "" AndAlso Integer.TryParse(rule.LowerBound, bound) AndAlso value < bound Then Return False
                If rule.UpperBound <> "" AndAlso Integer.TryParse(rule.UpperBound, bound) AndAlso value > bound Then Return False
                Return True
            End If
            If rule.LowerBound <> "" AndAlso String.CompareOrdinal(text, rule.LowerBound) < 0 Then Return False
            If rule.UpperBound <> "" AndAlso String.CompareOrdinal(text, rule.UpperBound) > 0 Then Return False
            Return True
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso errors IsNot Nothing Then errors.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
