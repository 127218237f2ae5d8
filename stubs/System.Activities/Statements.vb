' Stand-in for the WF runtime's statements (System.Activities.Statements), which no package
' registry here serves: the ones the workflow is built from, run in a scope of the host's.

Namespace System.Activities.Statements
''' <summary>
''' Runs its activities in order, in a scope that adds the variables it declares.
''' </summary>
Public NotInheritable Class Sequence
    Inherits System.Activities.Activity

    Public ReadOnly Property Variables As New System.Collections.ObjectModel.Collection(Of System.Activities.Variable)()

    Public ReadOnly Property Activities As New System.Collections.ObjectModel.Collection(Of System.Activities.Activity)()

    Friend Overrides Sub Execute(ByVal context As System.Activities.ActivityContext)
        Dim scope As System.Activities.ActivityContext = context.CreateChild(Me.Variables)
        For Each activity As System.Activities.Activity In Me.Activities
            activity.Execute(scope)
        Next
    End Sub
End Class

''' <summary>
''' Runs Then when the condition is True.
''' </summary>
Public NotInheritable Class [If]
    Inherits System.Activities.Activity

    Public Property Condition As System.Activities.InArgument(Of Boolean)

    Public Property [Then] As System.Activities.Activity

    Friend Overrides Sub Execute(ByVal context As System.Activities.ActivityContext)
        If Me.Condition.Expression.Evaluate(context) AndAlso (Me.Then IsNot Nothing) Then
            Me.Then.Execute(context)
        End If
    End Sub
End Class

''' <summary>
''' Writes the value into the location that To resolves to.
''' </summary>
Public NotInheritable Class Assign(Of T)
    Inherits System.Activities.Activity

    Public Property [To] As System.Activities.OutArgument(Of T)

    Public Property Value As System.Activities.InArgument(Of T)

    Friend Overrides Sub Execute(ByVal context As System.Activities.ActivityContext)
        Me.To.Expression.Evaluate(context).Value = Me.Value.Expression.Evaluate(context)
    End Sub
End Class
End Namespace
