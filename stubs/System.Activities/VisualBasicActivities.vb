' Stand-in for the WF runtime's Visual Basic expression activities, which no package registry here
' serves. Each carries its text and has the compiled expression root of its scope evaluate it.

Namespace Microsoft.VisualBasic.Activities
''' <summary>
''' An expression in value form: evaluates to the expression's value.
''' </summary>
Public NotInheritable Class VisualBasicValue(Of TResult)
    Inherits System.Activities.Activity(Of TResult)

    Private ReadOnly expressionText As String

    Public Sub New(ByVal expressionText As String)
        Me.expressionText = expressionText
    End Sub

    Friend Overrides Function Evaluate(ByVal context As System.Activities.ActivityContext) As TResult
        Return CType(context.EvaluateExpression(Me.expressionText, False), TResult)
    End Function
End Class

''' <summary>
''' An expression in reference form: evaluates to a location that can be written.
''' </summary>
Public NotInheritable Class VisualBasicReference(Of TResult)
    Inherits System.Activities.Activity(Of System.Activities.Location(Of TResult))

    Private ReadOnly expressionText As String

    Public Sub New(ByVal expressionText As String)
        Me.expressionText = expressionText
    End Sub

    Friend Overrides Function Evaluate(ByVal context As System.Activities.ActivityContext) As System.Activities.Location(Of TResult)
        Return CType(context.EvaluateExpression(Me.expressionText, True), System.Activities.Location(Of TResult))
    End Function
End Class
End Namespace
