' Stand-in for the Windows Workflow Foundation runtime (System.Activities), which no package
' registry here serves. It holds only the members that the workflow, its compiled expressions and
' their host call, and runs a workflow by walking its activity tree scope by scope.

Namespace System.Activities
''' <summary>
''' An activity. A composite one is described by the tree that its Implementation builds.
''' </summary>
Public Class Activity
    Protected Friend Property Implementation As System.Func(Of Activity)

    ' Set through CompiledExpressionInvoker; evaluates the expressions of the implementation.
    Friend Property CompiledExpressionRootForImplementation As System.Activities.XamlIntegration.ICompiledExpressionRoot

    ' Runs the activity in a scope. A composite activity runs a freshly built implementation there.
    Friend Overridable Sub Execute(ByVal context As System.Activities.ActivityContext)
        Me.Implementation.Invoke().Execute(context)
    End Sub
End Class

''' <summary>
''' An activity that computes a result, such as an expression.
''' </summary>
Public MustInherit Class Activity(Of TResult)
    Inherits System.Activities.Activity

    Friend MustOverride Function Evaluate(ByVal context As System.Activities.ActivityContext) As TResult
End Class

''' <summary>
''' A named, typed slot that expressions read or write: a workflow argument or a variable.
''' </summary>
Public Class LocationReference
    Public Sub New(ByVal name As String, ByVal type As System.Type)
        Me.Name = name
        Me.Type = type
    End Sub

    Public Property Name As String

    Public ReadOnly Property Type As System.Type

    ' An empty location of this reference's type, for a new argument or variable.
    Friend Function CreateLocation() As System.Activities.Location
        Return CType(System.Activator.CreateInstance(GetType(System.Activities.Location(Of )).MakeGenericType(Me.Type)), System.Activities.Location)
    End Function
End Class

''' <summary>
''' The storage that a LocationReference resolves to while a workflow runs.
''' </summary>
Public MustInherit Class Location
    Public Property Value As Object
        Get
            Return Me.ValueCore
        End Get
        Set(ByVal value As Object)
            Me.ValueCore = value
        End Set
    End Property

    ' Location(Of T) shadows Value with a typed one; this is how the untyped Value reaches it.
    Protected MustOverride Property ValueCore As Object
End Class

Public Class Location(Of T)
    Inherits System.Activities.Location

    Private storedValue As T

    Public Overridable Shadows Property Value As T
        Get
            Return Me.storedValue
        End Get
        Set(ByVal value As T)
            Me.storedValue = value
        End Set
    End Property

    Protected NotOverridable Overrides Property ValueCore As Object
        Get
            Return Me.Value
        End Get
        Set(ByVal value As Object)
            Me.Value = CType(value, T)
        End Set
    End Property
End Class

''' <summary>
''' One scope of a running workflow: the references visible in it with their locations, the root
''' that evaluates its expressions, and the compiled data contexts cached for it.
''' </summary>
Public Class ActivityContext
    Private ReadOnly references As System.Collections.Generic.List(Of System.Activities.LocationReference)
    Private ReadOnly locations As System.Collections.Generic.List(Of System.Activities.Location)

    ' A host hands in each reference with its location at the same index.
    Public Sub New(ByVal references As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal locations As System.Collections.Generic.IList(Of System.Activities.Location))
        Me.references = New System.Collections.Generic.List(Of System.Activities.LocationReference)(references)
        Me.locations = New System.Collections.Generic.List(Of System.Activities.Location)(locations)
    End Sub

    Friend Property CompiledExpressionRoot As System.Activities.XamlIntegration.ICompiledExpressionRoot

    Friend Property CompiledDataContexts As System.Activities.XamlIntegration.CompiledDataContext()

    Public Function GetValue(Of T)(ByVal locationReference As System.Activities.LocationReference) As T
        Return CType(Me.GetLocation(locationReference).Value, T)
    End Function

    Friend Function GetLocation(ByVal locationReference As System.Activities.LocationReference) As System.Activities.Location
        Dim index As Integer = Me.references.LastIndexOf(locationReference)
        If (index < 0) Then
            Throw New System.InvalidOperationException("'" & locationReference.Name & "' is not visible in this scope.")
        End If

        Return Me.locations(index)
    End Function

    ' A nested scope sees this scope's references first, then the variables it declares. Their
    ' defaults are evaluated in the new scope, as its expressions expect that layout.
    Friend Function CreateChild(ByVal variables As System.Collections.Generic.IList(Of System.Activities.Variable)) As System.Activities.ActivityContext
        Dim child As New System.Activities.ActivityContext(Me.references, Me.locations) With {.CompiledExpressionRoot = Me.CompiledExpressionRoot}
        For Each variable As System.Activities.Variable In variables
            child.references.Add(variable)
            child.locations.Add(variable.CreateLocation())
        Next

        For Each variable As System.Activities.Variable In variables
            child.GetLocation(variable).Value = variable.EvaluateDefault(child)
        Next

        Return child
    End Function

    ' Matches the text on this scope's references, then evaluates it in this scope.
    Friend Function EvaluateExpression(ByVal expressionText As String, ByVal isReference As Boolean) As Object
        Dim expressionId As Integer
        If Not Me.CompiledExpressionRoot.CanExecuteExpression(expressionText, isReference, Me.references, expressionId) Then
            Throw New System.NotSupportedException("No compiled expression matches '" & expressionText & "'.")
        End If

        Return Me.CompiledExpressionRoot.InvokeExpression(expressionId, Me.references, Me)
    End Function
End Class

''' <summary>
''' A variable that a sequence declares for the activities it holds.
''' </summary>
Public MustInherit Class Variable
    Inherits System.Activities.LocationReference

    Friend Sub New(ByVal type As System.Type)
        MyBase.New(Nothing, type)
    End Sub

    ' The default's value in the scope that declares the variable; Nothing where it has none.
    Friend MustOverride Function EvaluateDefault(ByVal context As System.Activities.ActivityContext) As Object
End Class

Public NotInheritable Class Variable(Of T)
    Inherits System.Activities.Variable

    Public Sub New()
        MyBase.New(GetType(T))
    End Sub

    Public Property [Default] As System.Activities.Activity(Of T)

    Friend Overrides Function EvaluateDefault(ByVal context As System.Activities.ActivityContext) As Object
        If (Me.Default Is Nothing) Then
            Return Nothing
        End If

        Return Me.Default.Evaluate(context)
    End Function
End Class

Public NotInheritable Class InArgument(Of T)
    Public Sub New(ByVal expression As System.Activities.Activity(Of T))
        Me.Expression = expression
    End Sub

    Friend ReadOnly Property Expression As System.Activities.Activity(Of T)
End Class

Public NotInheritable Class OutArgument(Of T)
    Public Sub New(ByVal expression As System.Activities.Activity(Of System.Activities.Location(Of T)))
        Me.Expression = expression
    End Sub

    Friend ReadOnly Property Expression As System.Activities.Activity(Of System.Activities.Location(Of T))
End Class

''' <summary>
''' Runs a workflow to its end on the calling thread.
''' </summary>
Public NotInheritable Class WorkflowInvoker
    Public Shared Function Invoke(ByVal workflow As System.Activities.Activity, ByVal inputs As System.Collections.Generic.IDictionary(Of String, Object)) As System.Collections.Generic.IDictionary(Of String, Object)
        ' One location per argument property, in declaration order: the layout its expressions expect.
        Dim arguments As System.Collections.Generic.List(Of System.Reflection.PropertyInfo) = workflow.GetType().GetProperties().Where(Function(argument) ArgumentKind(argument) IsNot Nothing).OrderBy(Function(argument) argument.MetadataToken).ToList()
        Dim references As System.Collections.Generic.List(Of System.Activities.LocationReference) = arguments.Select(Function(argument) New System.Activities.LocationReference(argument.Name, argument.PropertyType.GetGenericArguments()(0))).ToList()
        Dim locations As System.Collections.Generic.List(Of System.Activities.Location) = references.Select(Function(reference) reference.CreateLocation()).ToList()

        For Each input As System.Collections.Generic.KeyValuePair(Of String, Object) In inputs
            Dim index As Integer = arguments.FindIndex(Function(argument) argument.Name = input.Key AndAlso ArgumentKind(argument) Is GetType(System.Activities.InArgument(Of )))
            If (index < 0) Then
                Throw New System.ArgumentException("The workflow has no In argument '" & input.Key & "'.", "inputs")
            End If

            locations(index).Value = input.Value
        Next

        workflow.Execute(New System.Activities.ActivityContext(references, locations) With {.CompiledExpressionRoot = workflow.CompiledExpressionRootForImplementation})

        Dim outputs As New System.Collections.Generic.Dictionary(Of String, Object)()
        For index As Integer = 0 To arguments.Count - 1
            If ArgumentKind(arguments(index)) Is GetType(System.Activities.OutArgument(Of )) Then
                outputs.Add(arguments(index).Name, locations(index).Value)
            End If
        Next

        Return outputs
    End Function

    ' InArgument(Of ) or OutArgument(Of ) for an argument property; Nothing for any other.
    Private Shared Function ArgumentKind(ByVal argument As System.Reflection.PropertyInfo) As System.Type
        If Not argument.PropertyType.IsGenericType Then
            Return Nothing
        End If

        Dim kind As System.Type = argument.PropertyType.GetGenericTypeDefinition()
        If (kind Is GetType(System.Activities.InArgument(Of ))) OrElse (kind Is GetType(System.Activities.OutArgument(Of ))) Then
            Return kind
        End If

        Return Nothing
    End Function
End Class
End Namespace
