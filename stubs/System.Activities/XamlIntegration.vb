' Stand-in for the compiled-expression part of the WF runtime (System.Activities.XamlIntegration),
' which no package registry here serves: the members that compiled expressions and their host call.

Namespace System.Activities.XamlIntegration
''' <summary>
''' The root of a workflow's compiled expressions: matches each expression text to an id and
''' evaluates that id.
''' </summary>
Public Interface ICompiledExpressionRoot
    Function GetLanguage() As String

    Function InvokeExpression(ByVal expressionId As Integer, ByVal locations As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal activityContext As System.Activities.ActivityContext) As Object

    Function InvokeExpression(ByVal expressionId As Integer, ByVal locations As System.Collections.Generic.IList(Of System.Activities.Location)) As Object

    Function CanExecuteExpression(ByVal expressionText As String, ByVal isReference As Boolean, ByVal locations As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByRef expressionId As Integer) As Boolean

    Function GetRequiredLocations(ByVal expressionId As Integer) As System.Collections.Generic.IList(Of String)

    Function GetExpressionTreeForExpression(ByVal expressionId As Integer, ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference)) As System.Linq.Expressions.Expression
End Interface

Public NotInheritable Class CompiledExpressionInvoker
    Public Shared Sub SetCompiledExpressionRootForImplementation(ByVal target As System.Activities.Activity, ByVal compiledExpressionRoot As System.Activities.XamlIntegration.ICompiledExpressionRoot)
        target.CompiledExpressionRootForImplementation = compiledExpressionRoot
    End Sub
End Class

''' <summary>
''' The base of a compiled expression's data context: reads and writes the variables by their
''' index in the list handed to the constructor.
''' </summary>
Public MustInherit Class CompiledDataContext
    Private ReadOnly locations As System.Collections.Generic.IList(Of System.Activities.Location)
    Private ReadOnly locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference)

    ' The references are resolved to their locations in the activity context's scope.
    Protected Sub New(ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal activityContext As System.Activities.ActivityContext)
        Me.locations = locationReferences.Select(Function(reference) activityContext.GetLocation(reference)).ToList()
    End Sub

    Protected Sub New(ByVal locations As System.Collections.Generic.IList(Of System.Activities.Location))
        Me.locations = locations
    End Sub

    ' References only: such a context builds expression trees and reads no values.
    Protected Sub New(ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference))
        Me.locationReferences = locationReferences
    End Sub

    Public Shared Function GetDataContextActivities(ByVal compiledRoot As System.Activities.Activity, ByVal forImplementation As Boolean) As Object
        ' Each scope keeps its own cache, so the root alone stands for the activities that own them.
        Return compiledRoot
    End Function

    Public Shared Function GetCompiledDataContextCache(ByVal dataContextActivities As Object, ByVal activityContext As System.Activities.ActivityContext, ByVal compiledRoot As System.Activities.Activity, ByVal forImplementation As Boolean, ByVal compiledDataContextCount As Integer) As System.Activities.XamlIntegration.CompiledDataContext()
        ' Made on the first call in a scope and handed out again for every later one there.
        If (activityContext.CompiledDataContexts Is Nothing) Then
            activityContext.CompiledDataContexts = New System.Activities.XamlIntegration.CompiledDataContext(compiledDataContextCount - 1) {}
        End If

        Return activityContext.CompiledDataContexts
    End Function

    Protected Function GetVariableValue(ByVal index As Integer) As Object
        Return Me.locations(index).Value
    End Function

    Protected Sub SetVariableValue(ByVal index As Integer, ByVal value As Object)
        Me.locations(index).Value = value
    End Sub

    ' Values are read and written through the locations on every access, so no copy kept in a
    ' field needs loading before an expression or storing after it; a context that keeps one
    ' overrides these.
    Protected Overridable Sub GetValueTypeValues()
    End Sub

    Protected Overridable Sub SetValueTypeValues()
    End Sub

    Public Function GetLocation(Of T)(ByVal getMethod As System.Func(Of T), ByVal setMethod As System.Action(Of T), ByVal expressionId As Integer, ByVal compiledRootActivity As System.Activities.Activity, ByVal activityContext As System.Activities.ActivityContext) As System.Activities.Location(Of T)
        ' The getter and setter already hold this context, so nothing else is needed to reach it.
        Return Me.GetLocation(getMethod, setMethod)
    End Function

    Public Function GetLocation(Of T)(ByVal getMethod As System.Func(Of T), ByVal setMethod As System.Action(Of T)) As System.Activities.Location(Of T)
        Return New AccessorLocation(Of T)(getMethod, setMethod)
    End Function

    ' Turns a Function() lambda over Me.<variable> into one over an ActivityContext that reads each
    ' variable by the last reference of its name, the innermost scope's.
    Protected Function RewriteExpressionTree(ByVal originalExpression As System.Linq.Expressions.Expression) As System.Linq.Expressions.Expression
        Dim context As System.Linq.Expressions.ParameterExpression = System.Linq.Expressions.Expression.Parameter(GetType(System.Activities.ActivityContext), "context")
        Dim body As System.Linq.Expressions.Expression = New VariableRewriter(Me, context).Visit(DirectCast(originalExpression, System.Linq.Expressions.LambdaExpression).Body)
        Return System.Linq.Expressions.Expression.Lambda(body, context)
    End Function

    Private NotInheritable Class AccessorLocation(Of T)
        Inherits System.Activities.Location(Of T)

        Private ReadOnly getMethod As System.Func(Of T)
        Private ReadOnly setMethod As System.Action(Of T)

        Public Sub New(ByVal getMethod As System.Func(Of T), ByVal setMethod As System.Action(Of T))
            Me.getMethod = getMethod
            Me.setMethod = setMethod
        End Sub

        Public Overrides Property Value As T
            Get
                Return Me.getMethod.Invoke()
            End Get
            Set(ByVal value As T)
                Me.setMethod.Invoke(value)
            End Set
        End Property
    End Class

    Private NotInheritable Class VariableRewriter
        Inherits System.Linq.Expressions.ExpressionVisitor

        Private ReadOnly dataContext As System.Activities.XamlIntegration.CompiledDataContext
        Private ReadOnly context As System.Linq.Expressions.ParameterExpression

        Public Sub New(ByVal dataContext As System.Activities.XamlIntegration.CompiledDataContext, ByVal context As System.Linq.Expressions.ParameterExpression)
            Me.dataContext = dataContext
            Me.context = context
        End Sub

        Protected Overrides Function VisitMember(ByVal node As System.Linq.Expressions.MemberExpression) As System.Linq.Expressions.Expression
            Dim owner As System.Linq.Expressions.ConstantExpression = TryCast(node.Expression, System.Linq.Expressions.ConstantExpression)
            If (owner Is Nothing) OrElse (owner.Value IsNot Me.dataContext) Then
                Return MyBase.VisitMember(node)
            End If

            Dim reference As System.Activities.LocationReference = Me.dataContext.locationReferences.Last(Function(candidate) candidate.Name = node.Member.Name)
            Return System.Linq.Expressions.Expression.Call(Me.context, "GetValue", New System.Type() {node.Type}, System.Linq.Expressions.Expression.Constant(reference, GetType(System.Activities.LocationReference)))
        End Function
    End Class
End Class
End Namespace
