Option Strict Off
Option Explicit On

Namespace MailbodyGeneratorLegacy
''' <summary>
''' Maps each workflow expression text to a numbered id and evaluates it through a typed data
''' context. The context's properties read workflow variables by position: 0 out_SuccessBody, 1
''' in_HtmlTable, 2 out_ExceptionBody, 3 in_ReceiverName, 4 in_ProcessName, 5 in_SuccessMessage, 6
''' ____currentDirectory____, 7 HtmlTable.
''' </summary>
Public Class MailbodyGeneratorLegacy_Expressions
    Implements System.Activities.XamlIntegration.ICompiledExpressionRoot

    ''' <summary>
    ''' The workflow activity this root was built for, fixed at construction. It is the compiled
    ''' root handed to every data-context lookup, cache lookup and GetLocation call in the first
    ''' InvokeExpression overload, so every lookup here is made against that one activity.
    ''' </summary>
    Private rootActivity As System.Activities.Activity
    ''' <summary>
    ''' Typed as Object because only CompiledDataContext interprets it. It stays Nothing until the
    ''' first call of the activity-context overload of InvokeExpression fills it, and is then passed
    ''' unchanged to every cache lookup. The locations-only overload never reads it.
    ''' </summary>
    Private dataContextActivities As Object
    ''' <summary>
    ''' Starts True and is never reassigned in this class. It is passed to every data-context and
    ''' cache lookup, which matches the workflow registering this root through
    ''' SetCompiledExpressionRootForImplementation.
    ''' </summary>
    Private forImplementation As Boolean = True

    ''' <summary>
    ''' The workflow's own constructor creates one root per activity instance and passes itself in.
    ''' Only the reference is stored here. The data-context activities are looked up lazily on the
    ''' first evaluation, not at construction.
    ''' </summary>
    Public Sub New(ByVal rootActivity As System.Activities.Activity)
        ' A root activity is required, because every data context lookup below is made against it.
        If (rootActivity Is Nothing) Then
            Throw New System.ArgumentNullException("rootActivity")
        End If

        Me.rootActivity = rootActivity
    End Sub

    ''' <summary>
    ''' A constant that reads no instance state, so it can be answered before any expression has
    ''' been matched or evaluated.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Activities", "4.0.0.0")> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Function GetLanguage() As String Implements System.Activities.XamlIntegration.ICompiledExpressionRoot.GetLanguage
        ' The expression texts matched in CanExecuteExpression are written in VB syntax.
        Return "VB"
    End Function

    ''' <summary>
    ''' Ids come from CanExecuteExpression. Each branch fetches the four-slot context cache for the
    ''' given activity context, fills its slot on first use and evaluates. Value ids 0, 1, 2, 4, 6,
    ''' 8, 10 and 11 return the computed String or Boolean. Reference ids 3, 5, 7, 9 and 12 return a
    ''' Location that the caller reads or writes through.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Activities", "4.0.0.0")> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Function InvokeExpression(ByVal expressionId As Integer, ByVal locations As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal activityContext As System.Activities.ActivityContext) As Object Implements System.Activities.XamlIntegration.ICompiledExpressionRoot.InvokeExpression
        ' Looked up once per instance on the first call and reused for every later call, whatever
        ' the expression id.
        If (Me.dataContextActivities Is Nothing) Then
            ' GetDataContextActivitiesHelper is declared only on the two bottom classes, and both
            ' forward straight to CompiledDataContext.GetDataContextActivities with the stored
            ' root and flag. Which of the two is named here therefore does not change the result.
            Me.dataContextActivities = MailbodyGeneratorLegacy_Expressions_TypedDataContext0_ForReadOnly.GetDataContextActivitiesHelper(Me.rootActivity, Me.forImplementation)
        End If

        ' Ids 0, 1, 2, 10 and 11 all live on TypedDataContext2_ForReadOnly and therefore share
        ' slot 0. Their branches differ only in which ValueType getter they call.
        If (expressionId = 0) Then
            ' The cache holds four contexts per activity context. Slot 0 holds
            ' TypedDataContext2_ForReadOnly, 1 holds TypedDataContext2, 2 holds
            ' TypedDataContext3_ForReadOnly and 3 holds TypedDataContext3. Every branch must put
            ' the same class into the same slot, or the DirectCast that follows throws
            ' InvalidCastException. A slot is filled on first use and reused by every later
            ' expression that shares it.
            Dim currentCompiledDataContexts As System.Activities.XamlIntegration.CompiledDataContext() = MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly.GetCompiledDataContextCacheHelper(Me.dataContextActivities, activityContext, Me.rootActivity, Me.forImplementation, 4)
            ' Whichever expression first reaches this slot in an activity context decides which
            ' locations list the context is built from. Later ids that share the slot reuse that
            ' instance and ignore their own locations argument.
            If (currentCompiledDataContexts(0) Is Nothing) Then
                ' True makes the constructor derive the offset as locations.Count minus 7, the
                ' count that TypedDataContext2_ForReadOnly.Validate stored when
                ' CanExecuteExpression accepted the expression. Example: 7 references give offset
                ' 0, so ____currentDirectory____ is read at index 6.
                currentCompiledDataContexts(0) = New MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly(locations, activityContext, True)
            End If

            ' Read-only contexts return the computed value directly and create no location.
            Return DirectCast(currentCompiledDataContexts(0),MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly).ValueType___Expr0Get()

        ElseIf (expressionId = 1) Then
            ' Each class's GetCompiledDataContextCacheHelper passes its five arguments unchanged
            ' to CompiledDataContext.GetCompiledDataContextCache. Naming a different class in
            ' another branch therefore still returns the same four-slot array for this activity
            ' context.
            Dim currentCompiledDataContexts As System.Activities.XamlIntegration.CompiledDataContext() = MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly.GetCompiledDataContextCacheHelper(Me.dataContextActivities, activityContext, Me.rootActivity, Me.forImplementation, 4)
            If (currentCompiledDataContexts(0) Is Nothing) Then
                currentCompiledDataContexts(0) = New MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly(locations, activityContext, True)
            End If

            ' Expression 1 is the Default of the ____currentDirectory____ variable. This reads the
            ' process directory at the moment the outer scope creates that variable, before the
            ' first directory change.
            Return DirectCast(currentCompiledDataContexts(0),MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly).ValueType___Expr1Get()

        ElseIf (expressionId = 2) Then
            Dim currentCompiledDataContexts As System.Activities.XamlIntegration.CompiledDataContext() = MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly.GetCompiledDataContextCacheHelper(Me.dataContextActivities, activityContext, Me.rootActivity, Me.forImplementation, 4)
            If (currentCompiledDataContexts(0) Is Nothing) Then
                currentCompiledDataContexts(0) = New MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly(locations, activityContext, True)
            End If

            ' Expression 2 supplies the value of the first directory change. An exception thrown
            ' inside __Expr2Get therefore surfaces here, before either body is built.
            Return DirectCast(currentCompiledDataContexts(0),MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly).ValueType___Expr2Get()

        ElseIf (expressionId = 3) Then
            ' Reference to System.Environment.CurrentDirectory, requested as the target of both
            ' directory-change assigns.
            Dim currentCompiledDataContexts As System.Activities.XamlIntegration.CompiledDataContext() = MailbodyGeneratorLegacy_Expressions_TypedDataContext2.GetCompiledDataContextCacheHelper(Me.dataContextActivities, activityContext, Me.rootActivity, Me.forImplementation, 4)
            If (currentCompiledDataContexts(1) Is Nothing) Then
                ' The writable context in slot 1 is the one the reference expressions 3 and 12
                ' share.
                currentCompiledDataContexts(1) = New MailbodyGeneratorLegacy_Expressions_TypedDataContext2(locations, activityContext, True)
            End If

            ' The DirectCast holds only while slot 1 receives TypedDataContext2 and nothing else,
            ' as in the two branches that fill it.
            Dim currentDataContext As MailbodyGeneratorLegacy_Expressions_TypedDataContext2 = DirectCast(currentCompiledDataContexts(1),MailbodyGeneratorLegacy_Expressions_TypedDataContext2)
            ' For a reference expression a location wrapping the getter and setter is returned,
            ' not a value. The caller can then assign System.Environment.CurrentDirectory through
            ' it.
            Return currentDataContext.GetLocation(Of System.String)(AddressOf currentDataContext.ValueType___Expr3Get, AddressOf currentDataContext.ValueType___Expr3Set, expressionId, Me.rootActivity, activityContext)

        ElseIf (expressionId = 4) Then
            ' Expression 4 is the value side of the HtmlTable assign, the first step of the inner
            ' scope. It reads in_HtmlTable, which validation places at slot 1.
            Dim currentCompiledDataContexts As System.Activities.XamlIntegration.CompiledDataContext() = MailbodyGeneratorLegacy_Expressions_TypedDataContext3_ForReadOnly.GetCompiledDataContextCacheHelper(Me.dataContextActivities, activityContext, Me.rootActivity, Me.forImplementation, 4)
            ' Slot 2 serves the read-only value expressions 4, 6 and 8.
            If (currentCompiledDataContexts(2) Is Nothing) Then
                ' The offset here is locations.Count minus 8, the count stored by
                ' TypedDataContext3_ForReadOnly.Validate. Example: exactly 8 references give
                ' offset 0, so in_HtmlTable is read at index 1.
                currentCompiledDataContexts(2) = New MailbodyGeneratorLegacy_Expressions_TypedDataContext3_ForReadOnly(locations, activityContext, True)
            End If

            ' Returns a String value, not a location. The Assign then writes it through the
            ' location that expression 5 provides.
            Return DirectCast(currentCompiledDataContexts(2),MailbodyGeneratorLegacy_Expressions_TypedDataContext3_ForReadOnly).ValueType___Expr4Get()

        ElseIf (expressionId = 5) Then
            ' Expressions 4 and 5 together form the HtmlTable assign. Expression 4 computes the
            ' text from the read-only context in slot 2, and expression 5 provides the writable
            ' location from slot 3.
            Dim currentCompiledDataContexts As System.Activities.XamlIntegration.CompiledDataContext() = MailbodyGeneratorLegacy_Expressions_TypedDataContext3.GetCompiledDataContextCacheHelper(Me.dataContextActivities, activityContext, Me.rootActivity, Me.forImplementation, 4)
            If (currentCompiledDataContexts(3) Is Nothing) Then
                ' The writable three-level context in slot 3 serves ids 5, 7 and 9. All three
                ' return locations, not values.
                currentCompiledDataContexts(3) = New MailbodyGeneratorLegacy_Expressions_TypedDataContext3(locations, activityContext, True)
            End If

            Dim currentDataContext As MailbodyGeneratorLegacy_Expressions_TypedDataContext3 = DirectCast(currentCompiledDataContexts(3),MailbodyGeneratorLegacy_Expressions_TypedDataContext3)
            ' Returns a location over the HtmlTable variable, so a write lands in slot 7 through
            ' ValueType___Expr5Set.
            Return currentDataContext.GetLocation(Of System.String)(AddressOf currentDataContext.ValueType___Expr5Get, AddressOf currentDataContext.ValueType___Expr5Set, expressionId, Me.rootActivity, activityContext)

        ElseIf (expressionId = 6) Then
            ' Success-body text, the value side of the out_SuccessBody assign. The inner sequence
            ' has already run the HtmlTable assign, so the table text read here is the one built
            ' from in_HtmlTable.
            Dim currentCompiledDataContexts As System.Activities.XamlIntegration.CompiledDataContext() = MailbodyGeneratorLegacy_Expressions_TypedDataContext3_ForReadOnly.GetCompiledDataContextCacheHelper(Me.dataContextActivities, activityContext, Me.rootActivity, Me.forImplementation, 4)
            If (currentCompiledDataContexts(2) Is Nothing) Then
                currentCompiledDataContexts(2) = New MailbodyGeneratorLegacy_Expressions_TypedDataContext3_ForReadOnly(locations, activityContext, True)
            End If

            ' No location is created. The concatenated body is returned as the value that is then
            ' written through expression 7.
            Return DirectCast(currentCompiledDataContexts(2),MailbodyGeneratorLegacy_Expressions_TypedDataContext3_ForReadOnly).ValueType___Expr6Get()

        ElseIf (expressionId = 7) Then
            ' This is the same slot 3 instance as for expression 5, so the HtmlTable and
            ' out_SuccessBody writes in one activity context go through one TypedDataContext3
            ' object.
            Dim currentCompiledDataContexts As System.Activities.XamlIntegration.CompiledDataContext() = MailbodyGeneratorLegacy_Expressions_TypedDataContext3.GetCompiledDataContextCacheHelper(Me.dataContextActivities, activityContext, Me.rootActivity, Me.forImplementation, 4)
            If (currentCompiledDataContexts(3) Is Nothing) Then
                currentCompiledDataContexts(3) = New MailbodyGeneratorLegacy_Expressions_TypedDataContext3(locations, activityContext, True)
            End If

            Dim currentDataContext As MailbodyGeneratorLegacy_Expressions_TypedDataContext3 = DirectCast(currentCompiledDataContexts(3),MailbodyGeneratorLegacy_Expressions_TypedDataContext3)
            ' Returns a location over out_SuccessBody, slot 0. Whatever is assigned through it
            ' becomes the success body the workflow hands out.
            Return currentDataContext.GetLocation(Of System.String)(AddressOf currentDataContext.ValueType___Expr7Get, AddressOf currentDataContext.ValueType___Expr7Set, expressionId, Me.rootActivity, activityContext)

        ElseIf (expressionId = 8) Then
            ' Failure-body text, the value side of the out_ExceptionBody assign. When it runs in
            ' the same activity context as expression 4, it reuses the slot 2 context created
            ' there.
            Dim currentCompiledDataContexts As System.Activities.XamlIntegration.CompiledDataContext() = MailbodyGeneratorLegacy_Expressions_TypedDataContext3_ForReadOnly.GetCompiledDataContextCacheHelper(Me.dataContextActivities, activityContext, Me.rootActivity, Me.forImplementation, 4)
            If (currentCompiledDataContexts(2) Is Nothing) Then
                currentCompiledDataContexts(2) = New MailbodyGeneratorLegacy_Expressions_TypedDataContext3_ForReadOnly(locations, activityContext, True)
            End If

            ' Nothing here depends on HtmlTable, so this value is the same whether or not a table
            ' was given.
            Return DirectCast(currentCompiledDataContexts(2),MailbodyGeneratorLegacy_Expressions_TypedDataContext3_ForReadOnly).ValueType___Expr8Get()

        ElseIf (expressionId = 9) Then
            ' Reference to out_ExceptionBody, the target of the last assign in the inner scope.
            Dim currentCompiledDataContexts As System.Activities.XamlIntegration.CompiledDataContext() = MailbodyGeneratorLegacy_Expressions_TypedDataContext3.GetCompiledDataContextCacheHelper(Me.dataContextActivities, activityContext, Me.rootActivity, Me.forImplementation, 4)
            If (currentCompiledDataContexts(3) Is Nothing) Then
                currentCompiledDataContexts(3) = New MailbodyGeneratorLegacy_Expressions_TypedDataContext3(locations, activityContext, True)
            End If

            Dim currentDataContext As MailbodyGeneratorLegacy_Expressions_TypedDataContext3 = DirectCast(currentCompiledDataContexts(3),MailbodyGeneratorLegacy_Expressions_TypedDataContext3)
            ' Returns a location over out_ExceptionBody, slot 2, which receives the failure body.
            Return currentDataContext.GetLocation(Of System.String)(AddressOf currentDataContext.ValueType___Expr9Get, AddressOf currentDataContext.ValueType___Expr9Set, expressionId, Me.rootActivity, activityContext)

        ElseIf (expressionId = 10) Then
            ' Expression 10 carries the same condition text as expression 0. Like it, it returns
            ' constant True from the slot 0 context.
            Dim currentCompiledDataContexts As System.Activities.XamlIntegration.CompiledDataContext() = MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly.GetCompiledDataContextCacheHelper(Me.dataContextActivities, activityContext, Me.rootActivity, Me.forImplementation, 4)
            If (currentCompiledDataContexts(0) Is Nothing) Then
                currentCompiledDataContexts(0) = New MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly(locations, activityContext, True)
            End If

            ' The Boolean is returned boxed as Object, as for expression 0.
            Return DirectCast(currentCompiledDataContexts(0),MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly).ValueType___Expr10Get()

        ElseIf (expressionId = 11) Then
            ' Expression 11 is the value side of the second directory change, which runs after
            ' both bodies are built.
            Dim currentCompiledDataContexts As System.Activities.XamlIntegration.CompiledDataContext() = MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly.GetCompiledDataContextCacheHelper(Me.dataContextActivities, activityContext, Me.rootActivity, Me.forImplementation, 4)
            If (currentCompiledDataContexts(0) Is Nothing) Then
                currentCompiledDataContexts(0) = New MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly(locations, activityContext, True)
            End If

            ' Returns the directory that ____currentDirectory____ captured when the outer scope
            ' started, so the assign that follows puts the process back in that directory.
            Return DirectCast(currentCompiledDataContexts(0),MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly).ValueType___Expr11Get()

        ElseIf (expressionId = 12) Then
            ' Reference to System.Environment.CurrentDirectory again, served by the same slot 1
            ' context as expression 3.
            Dim currentCompiledDataContexts As System.Activities.XamlIntegration.CompiledDataContext() = MailbodyGeneratorLegacy_Expressions_TypedDataContext2.GetCompiledDataContextCacheHelper(Me.dataContextActivities, activityContext, Me.rootActivity, Me.forImplementation, 4)
            If (currentCompiledDataContexts(1) Is Nothing) Then
                currentCompiledDataContexts(1) = New MailbodyGeneratorLegacy_Expressions_TypedDataContext2(locations, activityContext, True)
            End If

            Dim currentDataContext As MailbodyGeneratorLegacy_Expressions_TypedDataContext2 = DirectCast(currentCompiledDataContexts(1),MailbodyGeneratorLegacy_Expressions_TypedDataContext2)
            ' The location's setter goes through ValueType___Expr12Set. Writing through it changes
            ' the working directory of the whole process, not a workflow variable.
            Return currentDataContext.GetLocation(Of System.String)(AddressOf currentDataContext.ValueType___Expr12Get, AddressOf currentDataContext.ValueType___Expr12Set, expressionId, Me.rootActivity, activityContext)

        Else
            ' An unknown id returns Nothing instead of throwing. The same holds in the other
            ' InvokeExpression overload and in GetExpressionTreeForExpression.
            Return Nothing

        End If
    End Function

    ''' <summary>
    ''' Used when the caller already has resolved Location objects and no activity context. Each
    ''' branch constructs the same context class as the matching branch of the other overload and
    ''' calls the same ValueType getter, so both overloads agree on every result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Activities", "4.0.0.0")> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Function InvokeExpression(ByVal expressionId As Integer, ByVal locations As System.Collections.Generic.IList(Of System.Activities.Location)) As Object Implements System.Activities.XamlIntegration.ICompiledExpressionRoot.InvokeExpression
        ' This overload receives resolved locations, not references. It builds a fresh context on
        ' every call instead of using the per-activity cache. Its ids and context classes must
        ' match the first overload exactly.
        If (expressionId = 0) Then
            ' The offset is locations.Count minus the count that
            ' TypedDataContext2_ForReadOnly.Validate last stored. That count is shared by every
            ' instance of the class, so it is 7 only once that Validate has run. Before then it is
            ' 0.
            Dim currentDataContext As MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly = New MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly(locations, True)
            ' No cache is touched, so nothing from one call here survives into the next.
            Return currentDataContext.ValueType___Expr0Get()

        ElseIf (expressionId = 1) Then
            Dim currentDataContext As MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly = New MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly(locations, True)
            Return currentDataContext.ValueType___Expr1Get()

        ElseIf (expressionId = 2) Then
            Dim currentDataContext As MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly = New MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly(locations, True)
            Return currentDataContext.ValueType___Expr2Get()

        ElseIf (expressionId = 3) Then
            ' A new writable context is built on each call, even for repeated calls with the same
            ' id.
            Dim currentDataContext As MailbodyGeneratorLegacy_Expressions_TypedDataContext2 = New MailbodyGeneratorLegacy_Expressions_TypedDataContext2(locations, True)
            ' Without an activity context, the location is built from the getter and setter alone.
            Return currentDataContext.GetLocation(Of System.String)(AddressOf currentDataContext.ValueType___Expr3Get, AddressOf currentDataContext.ValueType___Expr3Set)

        ElseIf (expressionId = 4) Then
            ' Eight-slot read-only context for the table text. The offset is locations.Count minus
            ' 8.
            Dim currentDataContext As MailbodyGeneratorLegacy_Expressions_TypedDataContext3_ForReadOnly = New MailbodyGeneratorLegacy_Expressions_TypedDataContext3_ForReadOnly(locations, True)
            Return currentDataContext.ValueType___Expr4Get()

        ElseIf (expressionId = 5) Then
            ' Location over HtmlTable built from the fresh context. Its setter writes through that
            ' context's own Location objects.
            Dim currentDataContext As MailbodyGeneratorLegacy_Expressions_TypedDataContext3 = New MailbodyGeneratorLegacy_Expressions_TypedDataContext3(locations, True)
            Return currentDataContext.GetLocation(Of System.String)(AddressOf currentDataContext.ValueType___Expr5Get, AddressOf currentDataContext.ValueType___Expr5Set)

        ElseIf (expressionId = 6) Then
            ' The success body reads HtmlTable at slot 7 plus the offset, not in_HtmlTable
            ' directly.
            Dim currentDataContext As MailbodyGeneratorLegacy_Expressions_TypedDataContext3_ForReadOnly = New MailbodyGeneratorLegacy_Expressions_TypedDataContext3_ForReadOnly(locations, True)
            Return currentDataContext.ValueType___Expr6Get()

        ElseIf (expressionId = 7) Then
            ' Writable location over out_SuccessBody at slot 0 plus the offset.
            Dim currentDataContext As MailbodyGeneratorLegacy_Expressions_TypedDataContext3 = New MailbodyGeneratorLegacy_Expressions_TypedDataContext3(locations, True)
            Return currentDataContext.GetLocation(Of System.String)(AddressOf currentDataContext.ValueType___Expr7Get, AddressOf currentDataContext.ValueType___Expr7Set)

        ElseIf (expressionId = 8) Then
            ' The failure body takes only in_ProcessName and in_ReceiverName from the given
            ' locations.
            Dim currentDataContext As MailbodyGeneratorLegacy_Expressions_TypedDataContext3_ForReadOnly = New MailbodyGeneratorLegacy_Expressions_TypedDataContext3_ForReadOnly(locations, True)
            Return currentDataContext.ValueType___Expr8Get()

        ElseIf (expressionId = 9) Then
            ' Writable location over out_ExceptionBody at slot 2 plus the offset.
            Dim currentDataContext As MailbodyGeneratorLegacy_Expressions_TypedDataContext3 = New MailbodyGeneratorLegacy_Expressions_TypedDataContext3(locations, True)
            Return currentDataContext.GetLocation(Of System.String)(AddressOf currentDataContext.ValueType___Expr9Get, AddressOf currentDataContext.ValueType___Expr9Set)

        ElseIf (expressionId = 10) Then
            ' Constant True, the same result as expression 0.
            Dim currentDataContext As MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly = New MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly(locations, True)
            Return currentDataContext.ValueType___Expr10Get()

        ElseIf (expressionId = 11) Then
            ' Returns the ____currentDirectory____ variable from the resolved locations, at index
            ' 6 plus the offset.
            Dim currentDataContext As MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly = New MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly(locations, True)
            Return currentDataContext.ValueType___Expr11Get()

        ElseIf (expressionId = 12) Then
            ' The location's setter changes System.Environment.CurrentDirectory, as for expression
            ' 3.
            Dim currentDataContext As MailbodyGeneratorLegacy_Expressions_TypedDataContext2 = New MailbodyGeneratorLegacy_Expressions_TypedDataContext2(locations, True)
            Return currentDataContext.GetLocation(Of System.String)(AddressOf currentDataContext.ValueType___Expr12Get, AddressOf currentDataContext.ValueType___Expr12Set)

        Else
            Return Nothing

        End If
    End Function

    ''' <summary>
    ''' Called before any evaluation to map a text to an id. Validate is called with True, so it
    ''' both checks the variable layout and records the class's expected count. The context
    ''' constructors later use that count to derive the offset.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Activities", "4.0.0.0")> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Function CanExecuteExpression(ByVal expressionText As String, ByVal isReference As Boolean, ByVal locations As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByRef expressionId As Integer) As Boolean Implements System.Activities.XamlIntegration.ICompiledExpressionRoot.CanExecuteExpression
        ' An expression is matched by its exact text, by whether a reference is requested, and by
        ' the variable layout that Validate accepts. Branches are tried in order, and the first
        ' match sets the id. That id selects the branch in both InvokeExpression overloads, in
        ' GetRequiredLocations and in GetExpressionTreeForExpression, so the numbering must agree
        ' in all four.
        If ((Not (isReference) _
             AndAlso (expressionText = "__MailbodyGeneratorLegacy.MailbodyGeneratorLegacy__.CompilationFlags.EnableCurrentDirectoryWrapper") _
             AndAlso MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly.Validate(locations, True, 0))) Then
            ' Both directory-change conditions carry this text, and the first match wins, so both
            ' resolve here to id 0.
            expressionId = 0
            Return True

        ElseIf ((Not (isReference) _
                    AndAlso (expressionText = "System.Environment.CurrentDirectory") _
                    AndAlso MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly.Validate(locations, True, 0))) Then
            ' Same text as the reference form further down. Only isReference decides which id
            ' applies.
            expressionId = 1
            ' Matched for the Default of ____currentDirectory____, which is requested as a value,
            ' not a reference.
            Return True

        ElseIf ((Not (isReference) _
                    AndAlso (expressionText = "System.IO.Path.Combine(new System.IO.FileInfo(System.Type.GetType(""MailbodyGeneratorLegacy.MailbodyGeneratorLegacy, MailbodyGeneratorLegacy"").Assembly.Location).Directory.FullName, """".Replace(""\""C, System.IO.Path.DirectorySeparatorChar))") _
                    AndAlso MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly.Validate(locations, True, 0))) Then
            ' The text must match the workflow expression character for character, including the
            ' doubled quotes that stand for embedded quote characters.
            expressionId = 2
            ' Matched for the value of the first directory change in the outer scope.
            Return True

        ElseIf ((isReference _
                    AndAlso (expressionText = "System.Environment.CurrentDirectory") _
                    AndAlso MailbodyGeneratorLegacy_Expressions_TypedDataContext2.Validate(locations, True, 0))) Then
            ' The reference form of the current-directory text. Both Assign targets in the
            ' directory changes ask for it with isReference True.
            expressionId = 3
            Return True

        ElseIf ((Not (isReference) _
                    AndAlso (expressionText = "if(string.IsNullOrEmpty(in_HtmlTable),"""",""<br>"" + in_HtmlTable)") _
                    AndAlso MailbodyGeneratorLegacy_Expressions_TypedDataContext3_ForReadOnly.Validate(locations, True, 0))) Then
            ' Value form of the table expression. It reads only in_HtmlTable, so the three-level
            ' read-only context suffices.
            expressionId = 4
            Return True

        ElseIf ((isReference _
                    AndAlso (expressionText = "HtmlTable") _
                    AndAlso MailbodyGeneratorLegacy_Expressions_TypedDataContext3.Validate(locations, True, 0))) Then
            ' Matched for the To side of the HtmlTable assign. The writable eight-slot context is
            ' required because the location must set slot 7.
            expressionId = 5
            Return True

        ElseIf ((Not (isReference) _
                    AndAlso (expressionText = _
                        ("""Vedrørende "" + in_ProcessName + ""<br><br>Kære "" + in_ReceiverName + ""<br><br>"" + in_SuccessMessage + ""<br>"" + HtmlTable " & _
                            "+  ""<br>Venlig hilsen<br>TALDAVIO<br><br><font size='2' color='black'><strong>*Denne e-mail er autogenereret" & _
                            " og kan ikke besvares. Oplever du fejl, eller har du spørgsmål til produktet, kan TALDAVIO support &" & _
                            " DevOps team kontaktes på mail: Support@helpdesk.example</strong></font>""")) _
                    AndAlso MailbodyGeneratorLegacy_Expressions_TypedDataContext3_ForReadOnly.Validate(locations, True, 0))) Then
            ' The text must equal the workflow's success-body expression character for character,
            ' footer included. Any change to the wording needs this string, __Expr6Get and
            ' __Expr6GetTree changed together.
            expressionId = 6
            Return True

        ElseIf ((isReference _
                    AndAlso (expressionText = "out_SuccessBody") _
                    AndAlso MailbodyGeneratorLegacy_Expressions_TypedDataContext3.Validate(locations, True, 0))) Then
            ' Matched for the To side of the success-body assign.
            expressionId = 7
            Return True

        ElseIf ((Not (isReference) _
                    AndAlso (expressionText = _
                        ("""Vedrørende "" + in_ProcessName + ""<br><br>Kære "" + in_ReceiverName + ""<br><br>Processen er fejlet me" & _
                            "d en ukendt fejl.<br><br>TALDAVIO's supportteam er underrettet, og kigger på fejlen hurtigst mu" & _
                            "ligt.<br><br>Venlig hilsen<br>TALDAVIO<br><br><font size='2' color='black'><strong>*Denne e-mail er aut" & _
                            "ogenereret og kan ikke besvares. Oplever du fejl, eller har du spørgsmål til produktet, kan" & _
                            " TALDAVIO support & DevOps team kontaktes på mail: Support@helpdesk.example</strong></font>""")) _
                    AndAlso MailbodyGeneratorLegacy_Expressions_TypedDataContext3_ForReadOnly.Validate(locations, True, 0))) Then
            ' The failure-body text is matched the same way. An edit to the message needs this
            ' string, __Expr8Get and __Expr8GetTree changed together.
            expressionId = 8
            Return True

        ElseIf ((isReference _
                    AndAlso (expressionText = "out_ExceptionBody") _
                    AndAlso MailbodyGeneratorLegacy_Expressions_TypedDataContext3.Validate(locations, True, 0))) Then
            ' Matched for the To side of the failure-body assign.
            expressionId = 9
            Return True

        ElseIf ((Not (isReference) _
                    AndAlso (expressionText = "__MailbodyGeneratorLegacy.MailbodyGeneratorLegacy__.CompilationFlags.EnableCurrentDirectoryWra" & _
                        "pper") _
                    AndAlso MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly.Validate(locations, True, 0))) Then
            ' The two string pieces are joined into one text before the comparison. The line
            ' continuation in the literal adds no characters.
            expressionId = 10
            Return True

        ElseIf ((Not (isReference) _
                    AndAlso (expressionText = "____currentDirectory____") _
                    AndAlso MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly.Validate(locations, True, 0))) Then
            ' Matched for the value of the second directory change: the variable that holds the
            ' caller's directory.
            expressionId = 11
            Return True

        ElseIf ((isReference _
                    AndAlso (expressionText = "System.Environment.CurrentDirectory") _
                    AndAlso MailbodyGeneratorLegacy_Expressions_TypedDataContext2.Validate(locations, True, 0))) Then
            expressionId = 12
            Return True

        Else
            ' No match gives -1 and False. This happens whenever the expression text in the
            ' workflow no longer equals one of the strings above exactly.
            expressionId = -1
            ' No other method has a branch for -1. InvokeExpression and
            ' GetExpressionTreeForExpression return Nothing for it, and GetRequiredLocations
            ' returns an empty list.
            Return False

        End If
    End Function

    ''' <summary>
    ''' A fresh list is built on each call, so nothing is shared between callers. The names returned
    ''' match the ones checked by Validate for the expression's context class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Activities", "4.0.0.0")> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Function GetRequiredLocations(ByVal expressionId As Integer) As System.Collections.Generic.IList(Of String) Implements System.Activities.XamlIntegration.ICompiledExpressionRoot.GetRequiredLocations
        ' Lists the workflow variables each expression reads or writes. Ids not listed here read
        ' no variables and get an empty list.
        Dim requiredLocations As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)()

        If (expressionId = 4) Then
            requiredLocations.Add("in_HtmlTable")
            requiredLocations.Add("in_HtmlTable")
        End If
        ' The HtmlTable reference needs the inner-scope variable, which exists only inside the
        ' sequence that builds the bodies.
        If (expressionId = 5) Then
            requiredLocations.Add("HtmlTable")
        End If
        ' Exactly the variables concatenated by __Expr6Get. A variable added to the body needs its
        ' name added here.
        If (expressionId = 6) Then
            requiredLocations.Add("in_ProcessName")
            requiredLocations.Add("in_ReceiverName")
            requiredLocations.Add("in_SuccessMessage")
            requiredLocations.Add("HtmlTable")
        End If
        ' The success-body reference needs only its target variable.
        If (expressionId = 7) Then
            requiredLocations.Add("out_SuccessBody")
        End If
        ' The failure body reads only the process and receiver names. No exception detail is
        ' required or included.
        If (expressionId = 8) Then
            requiredLocations.Add("in_ProcessName")
            requiredLocations.Add("in_ReceiverName")
        End If
        ' The failure-body reference likewise needs only its target.
        If (expressionId = 9) Then
            requiredLocations.Add("out_ExceptionBody")
        End If
        ' Expression 11 reads the outer-scope variable. Expression 1, which fills that variable's
        ' default, reads no workflow variable and is absent here.
        If (expressionId = 11) Then
            requiredLocations.Add("____currentDirectory____")
        End If

        Return requiredLocations
    End Function

    ''' <summary>
    ''' For ids 0 to 12, this picks the same context class per id as InvokeExpression does, and
    ''' returns the tree of the same expression.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Activities", "4.0.0.0")> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Function GetExpressionTreeForExpression(ByVal expressionId As Integer, ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference)) As System.Linq.Expressions.Expression Implements System.Activities.XamlIntegration.ICompiledExpressionRoot.GetExpressionTreeForExpression

        ' Each tree is built on a context created from location references only, so no activity
        ' context is needed. Every tree must compute the same result as the matching __ExprNGet
        ' body.
        If (expressionId = 0) Then
            ' Constant True tree for the directory-wrapper condition.
            Return (New MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly(locationReferences)).__Expr0GetTree
        ElseIf (expressionId = 1) Then
            Return (New MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly(locationReferences)).__Expr1GetTree
        ElseIf (expressionId = 2) Then
            Return (New MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly(locationReferences)).__Expr2GetTree
        ElseIf (expressionId = 3) Then
            ' A writable context because id 3 is a reference. The tree itself only reads the
            ' current directory.
            Return (New MailbodyGeneratorLegacy_Expressions_TypedDataContext2(locationReferences)).__Expr3GetTree
        ElseIf (expressionId = 4) Then
            Return (New MailbodyGeneratorLegacy_Expressions_TypedDataContext3_ForReadOnly(locationReferences)).__Expr4GetTree
        ElseIf (expressionId = 5) Then
            ' The tree for the HtmlTable reference reads the property at slot 7.
            Return (New MailbodyGeneratorLegacy_Expressions_TypedDataContext3(locationReferences)).__Expr5GetTree
        ElseIf (expressionId = 6) Then
            ' Tree for the full success body. It reads the four variables that
            ' GetRequiredLocations lists for id 6.
            Return (New MailbodyGeneratorLegacy_Expressions_TypedDataContext3_ForReadOnly(locationReferences)).__Expr6GetTree
        ElseIf (expressionId = 7) Then
            Return (New MailbodyGeneratorLegacy_Expressions_TypedDataContext3(locationReferences)).__Expr7GetTree
        ElseIf (expressionId = 8) Then
            ' Tree for the failure body, which reads only the two names.
            Return (New MailbodyGeneratorLegacy_Expressions_TypedDataContext3_ForReadOnly(locationReferences)).__Expr8GetTree
        ElseIf (expressionId = 9) Then
            Return (New MailbodyGeneratorLegacy_Expressions_TypedDataContext3(locationReferences)).__Expr9GetTree
        ElseIf (expressionId = 10) Then
            Return (New MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly(locationReferences)).__Expr10GetTree
        ElseIf (expressionId = 11) Then
            ' The tree reads ____currentDirectory____ through the property, so the offset that
            ' property uses matters.
            Return (New MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly(locationReferences)).__Expr11GetTree
        ElseIf (expressionId = 12) Then
            Return (New MailbodyGeneratorLegacy_Expressions_TypedDataContext2(locationReferences)).__Expr12GetTree
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Bottom of the writable context chain. It declares no workflow variables. It only holds the
    ''' static helpers and the end of the SetLocationsOffset chain, which TypedDataContext1 and the
    ''' levels above it call down into.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Activities", "4.0.0.0")> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Class MailbodyGeneratorLegacy_Expressions_TypedDataContext0
        Inherits System.Activities.XamlIntegration.CompiledDataContext

        ''' <summary>
        ''' This level's private copy of the offset. Each level above declares its own field of the
        ''' same name, and a property reads the copy of the level that declares it.
        ''' </summary>
        Private locationsOffset As Integer

        ''' <summary>
        ''' Shared by every instance of this class in the process. Validate of this class sets it to
        ''' 0.
        ''' </summary>
        Private Shared expectedLocationsCount As Integer

        ''' <summary>
        ''' Constructor for the cached path, taking location references and an activity context.
        ''' </summary>
        Public Sub New(ByVal locations As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal activityContext As System.Activities.ActivityContext, ByVal computelocationsOffset As Boolean)
            MyBase.New(locations, activityContext)

            ' Only the most derived class computes the offset. When this constructor is reached
            ' through a subclass, the flag is False and the subclass sets the offset afterwards.
            If computelocationsOffset Then
                ' With expectedLocationsCount at 0, this makes the offset the full list length.
                ' The level above always passes False, so this happens only when this class itself
                ' is constructed.
                SetLocationsOffset(locations.Count - expectedLocationsCount)
            End If
        End Sub

        ''' <summary>
        ''' Constructor for resolved Location objects, reached from the second InvokeExpression
        ''' overload through the derived classes.
        ''' </summary>
        Public Sub New(ByVal locations As System.Collections.Generic.IList(Of System.Activities.Location), ByVal computelocationsOffset As Boolean)
            MyBase.New(locations)

            If computelocationsOffset Then
                SetLocationsOffset(locations.Count - expectedLocationsCount)
            End If
        End Sub

        ''' <summary>
        ''' Constructor used only to build expression trees. No offset is computed, so every level's
        ''' locationsOffset keeps its default of 0.
        ''' </summary>
        Public Sub New(ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference))
            MyBase.New(locationReferences)
        End Sub

        ''' <summary>
        ''' Static, so InvokeExpression can call it before any context exists. The root and flag are
        ''' forwarded unchanged.
        ''' </summary>
        Friend Shared Function GetDataContextActivitiesHelper(ByVal compiledRoot As System.Activities.Activity, ByVal forImplementation As Boolean) As Object
            Return System.Activities.XamlIntegration.CompiledDataContext.GetDataContextActivities(compiledRoot, forImplementation)
        End Function

        ''' <summary>
        ''' Returns the per-activity-context array of CompiledDataContext slots, sized by the last
        ''' argument. InvokeExpression always passes 4.
        ''' </summary>
        Friend Shared Function GetCompiledDataContextCacheHelper(ByVal dataContextActivities As Object, ByVal activityContext As System.Activities.ActivityContext, ByVal compiledRoot As System.Activities.Activity, ByVal forImplementation As Boolean, ByVal compiledDataContextCount As Integer) As System.Activities.XamlIntegration.CompiledDataContext()
            Return System.Activities.XamlIntegration.CompiledDataContext.GetCompiledDataContextCache(dataContextActivities, activityContext, compiledRoot, forImplementation, compiledDataContextCount)
        End Function

        Public Overridable Sub SetLocationsOffset(ByVal locationsOffsetValue As Integer)
            ' This is the bottom of the offset chain. The value stored here is the one the
            ' lowest-level properties would use.
            Me.locationsOffset = locationsOffsetValue
        End Sub

        ''' <summary>
        ''' Called last in the writable Validate chain, with validateLocationCount False and the
        ''' offset already computed by the levels above.
        ''' </summary>
        Public Shared Function Validate(ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal validateLocationCount As Boolean, ByVal offset As Integer) As Boolean
            If (validateLocationCount _
                        AndAlso (locationReferences.Count < 0)) Then
                Return False
            End If

            ' This level has no variables of its own. By the time it is reached, the derived
            ' levels have already checked their slots.
            expectedLocationsCount = 0
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Bottom of the read-only chain, mirroring TypedDataContext0 member for member. The read-only
    ''' and writable chains share no class below CompiledDataContext, so each chain keeps its own
    ''' offsets and its own static counts.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Activities", "4.0.0.0")> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Class MailbodyGeneratorLegacy_Expressions_TypedDataContext0_ForReadOnly
        Inherits System.Activities.XamlIntegration.CompiledDataContext

        Private locationsOffset As Integer

        ''' <summary>
        ''' Static count for this class alone, independent of the writable base's count.
        ''' </summary>
        Private Shared expectedLocationsCount As Integer

        Public Sub New(ByVal locations As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal activityContext As System.Activities.ActivityContext, ByVal computelocationsOffset As Boolean)
            MyBase.New(locations, activityContext)

            If computelocationsOffset Then
                ' Reached only when this class itself is constructed. The read-only level above
                ' passes False.
                SetLocationsOffset(locations.Count - expectedLocationsCount)
            End If
        End Sub

        Public Sub New(ByVal locations As System.Collections.Generic.IList(Of System.Activities.Location), ByVal computelocationsOffset As Boolean)
            MyBase.New(locations)

            If computelocationsOffset Then
                SetLocationsOffset(locations.Count - expectedLocationsCount)
            End If
        End Sub

        ''' <summary>
        ''' Tree-only constructor. The offset stays 0.
        ''' </summary>
        Public Sub New(ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference))
            MyBase.New(locationReferences)
        End Sub

        Friend Shared Function GetDataContextActivitiesHelper(ByVal compiledRoot As System.Activities.Activity, ByVal forImplementation As Boolean) As Object
            Return System.Activities.XamlIntegration.CompiledDataContext.GetDataContextActivities(compiledRoot, forImplementation)
        End Function

        ''' <summary>
        ''' Same forwarding as the writable base. Which of the two is called makes no difference to
        ''' the array returned.
        ''' </summary>
        Friend Shared Function GetCompiledDataContextCacheHelper(ByVal dataContextActivities As Object, ByVal activityContext As System.Activities.ActivityContext, ByVal compiledRoot As System.Activities.Activity, ByVal forImplementation As Boolean, ByVal compiledDataContextCount As Integer) As System.Activities.XamlIntegration.CompiledDataContext()
            Return System.Activities.XamlIntegration.CompiledDataContext.GetCompiledDataContextCache(dataContextActivities, activityContext, compiledRoot, forImplementation, compiledDataContextCount)
        End Function

        ''' <summary>
        ''' End of the read-only offset chain. Nothing is passed further down.
        ''' </summary>
        Public Overridable Sub SetLocationsOffset(ByVal locationsOffsetValue As Integer)
            Me.locationsOffset = locationsOffsetValue
        End Sub

        ''' <summary>
        ''' Receives the offset computed by TypedDataContext1_ForReadOnly.Validate and does nothing
        ''' with it beyond returning True.
        ''' </summary>
        Public Shared Function Validate(ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal validateLocationCount As Boolean, ByVal offset As Integer) As Boolean
            If (validateLocationCount _
                        AndAlso (locationReferences.Count < 0)) Then
                Return False
            End If

            ' Read-only chain bottom: no variables and a count of 0, just like the writable base.
            expectedLocationsCount = 0
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Declares the six workflow arguments as properties at slots 0 to 5, in the order the activity
    ''' declares them. It defines no expressions. TypedDataContext2 and TypedDataContext3 add the
    ''' scope variables and the expressions on top.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Activities", "4.0.0.0")> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Class MailbodyGeneratorLegacy_Expressions_TypedDataContext1
        Inherits MailbodyGeneratorLegacy_Expressions_TypedDataContext0

        ''' <summary>
        ''' The offset read by the six properties below, since each reads this level's private
        ''' field.
        ''' </summary>
        Private locationsOffset As Integer

        ''' <summary>
        ''' Set to 6 by this class's Validate. The constructors of this class subtract it from
        ''' locations.Count only when this class itself is constructed.
        ''' </summary>
        Private Shared expectedLocationsCount As Integer

        Public Sub New(ByVal locations As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal activityContext As System.Activities.ActivityContext, ByVal computelocationsOffset As Boolean)
            ' Passes False down, so the base does not store an offset derived from its own count
            ' of 0.
            MyBase.New(locations, activityContext, False)

            If computelocationsOffset Then
                ' Example: 6 locations and a count of 6 give offset 0, so out_SuccessBody is then
                ' read at index 0.
                SetLocationsOffset(locations.Count - expectedLocationsCount)
            End If
        End Sub

        Public Sub New(ByVal locations As System.Collections.Generic.IList(Of System.Activities.Location), ByVal computelocationsOffset As Boolean)
            MyBase.New(locations, False)

            If computelocationsOffset Then
                SetLocationsOffset(locations.Count - expectedLocationsCount)
            End If
        End Sub

        Public Sub New(ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference))
            MyBase.New(locationReferences)
        End Sub

        ''' <summary>
        ''' Reads and writes slot 0 plus the offset. The getter converts the stored object with
        ''' CType, and Nothing stays Nothing.
        ''' </summary>
        Protected Property out_SuccessBody() As String
            Get
                Return CType(Me.GetVariableValue((0 + Me.locationsOffset)),  _
                    String)
            End Get
            Set
                ' Expression 7's setter assigns this property, so this SetVariableValue call is
                ' how the success-body assign reaches the workflow's out_SuccessBody.
                Me.SetVariableValue((0 + Me.locationsOffset), value)
            End Set
        End Property

        Protected Property in_HtmlTable() As String
            Get
                ' Slot 1. Expression 4 reads it twice, once for the test and once for the
                ' concatenation.
                Return CType(Me.GetVariableValue((1 + Me.locationsOffset)),  _
                    String)
            End Get
            Set
                Me.SetVariableValue((1 + Me.locationsOffset), value)
            End Set
        End Property

        Protected Property out_ExceptionBody() As String
            Get
                ' Slot 2. Expression 9's setter writes the failure body through it.
                Return CType(Me.GetVariableValue((2 + Me.locationsOffset)),  _
                    String)
            End Get
            Set
                Me.SetVariableValue((2 + Me.locationsOffset), value)
            End Set
        End Property

        Protected Property in_ReceiverName() As String
            Get
                ' Slot 3, read by both bodies.
                Return CType(Me.GetVariableValue((3 + Me.locationsOffset)),  _
                    String)
            End Get
            Set
                Me.SetVariableValue((3 + Me.locationsOffset), value)
            End Set
        End Property

        Protected Property in_ProcessName() As String
            Get
                ' Slot 4, read by both bodies as the heading text.
                Return CType(Me.GetVariableValue((4 + Me.locationsOffset)),  _
                    String)
            End Get
            Set
                Me.SetVariableValue((4 + Me.locationsOffset), value)
            End Set
        End Property

        Protected Property in_SuccessMessage() As String
            Get
                ' Slot 5, read only by the success body.
                Return CType(Me.GetVariableValue((5 + Me.locationsOffset)),  _
                    String)
            End Get
            Set
                Me.SetVariableValue((5 + Me.locationsOffset), value)
            End Set
        End Property

        ''' <summary>
        ''' Shadows the base helper with an identical body, so every level reaches the same library
        ''' call.
        ''' </summary>
        Friend Shared Shadows Function GetCompiledDataContextCacheHelper(ByVal dataContextActivities As Object, ByVal activityContext As System.Activities.ActivityContext, ByVal compiledRoot As System.Activities.Activity, ByVal forImplementation As Boolean, ByVal compiledDataContextCount As Integer) As System.Activities.XamlIntegration.CompiledDataContext()
            Return System.Activities.XamlIntegration.CompiledDataContext.GetCompiledDataContextCache(dataContextActivities, activityContext, compiledRoot, forImplementation, compiledDataContextCount)
        End Function

        ''' <summary>
        ''' Stores the offset at this level, then passes it to TypedDataContext0 so that level's
        ''' copy matches.
        ''' </summary>
        Public Overridable Overloads Sub SetLocationsOffset(ByVal locationsOffsetValue As Integer)
            Me.locationsOffset = locationsOffsetValue
            MyBase.SetLocationsOffset(Me.locationsOffset)
        End Sub

        ''' <summary>
        ''' When TypedDataContext2.Validate calls it with validateLocationCount False, the offset
        ''' handed in is used as given and no count check is made.
        ''' </summary>
        Public Shared Shadows Function Validate(ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal validateLocationCount As Boolean, ByVal offset As Integer) As Boolean
            ' Fewer than six references returns False before any index is read, so the lookups
            ' below never go out of range on a short list.
            If (validateLocationCount _
                        AndAlso (locationReferences.Count < 6)) Then
                Return False
            End If

            If validateLocationCount Then
                ' The own slots are the last six entries, so offset = Count - 6. Example: 8
                ' references give offset 2, and in_SuccessMessage is read at index 7.
                offset = (locationReferences.Count - 6)
            End If

            ' Recorded before the slot checks, so it is stored even when a name check below fails
            ' and returns False.
            expectedLocationsCount = 6

            ' Slots 0 to 5 must carry exactly these names, in this order, all typed String. The
            ' properties above read by the same positions, so a change in the variable order has
            ' to be made in both places or Validate returns False.
            If ((locationReferences((offset + 0)).Name <> "out_SuccessBody") _
                        OrElse (locationReferences((offset + 0)).Type IsNot GetType(System.String))) Then
                ' A wrong name or a non-String type at any slot rejects the whole layout, and
                ' CanExecuteExpression then moves on to its next branch.
                Return False
            End If

            If ((locationReferences((offset + 1)).Name <> "in_HtmlTable") _
                        OrElse (locationReferences((offset + 1)).Type IsNot GetType(System.String))) Then
                Return False
            End If

            If ((locationReferences((offset + 2)).Name <> "out_ExceptionBody") _
                        OrElse (locationReferences((offset + 2)).Type IsNot GetType(System.String))) Then
                Return False
            End If

            If ((locationReferences((offset + 3)).Name <> "in_ReceiverName") _
                        OrElse (locationReferences((offset + 3)).Type IsNot GetType(System.String))) Then
                Return False
            End If

            If ((locationReferences((offset + 4)).Name <> "in_ProcessName") _
                        OrElse (locationReferences((offset + 4)).Type IsNot GetType(System.String))) Then
                Return False
            End If

            If ((locationReferences((offset + 5)).Name <> "in_SuccessMessage") _
                        OrElse (locationReferences((offset + 5)).Type IsNot GetType(System.String))) Then
                Return False
            End If

            ' Passes False, so the bottom level neither checks the count again nor recomputes the
            ' offset.
            Return MailbodyGeneratorLegacy_Expressions_TypedDataContext0.Validate(locationReferences, False, offset)
        End Function
    End Class

    ''' <summary>
    ''' Read-only twin of TypedDataContext1: the same six slots with getters only, so expressions on
    ''' the read-only chain cannot assign to the workflow's arguments.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Activities", "4.0.0.0")> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Class MailbodyGeneratorLegacy_Expressions_TypedDataContext1_ForReadOnly
        Inherits MailbodyGeneratorLegacy_Expressions_TypedDataContext0_ForReadOnly

        Private locationsOffset As Integer

        ''' <summary>
        ''' Set to 6 by this class's own Validate, separately from TypedDataContext1's count.
        ''' </summary>
        Private Shared expectedLocationsCount As Integer

        Public Sub New(ByVal locations As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal activityContext As System.Activities.ActivityContext, ByVal computelocationsOffset As Boolean)
            ' False keeps TypedDataContext0_ForReadOnly from deriving an offset of its own.
            MyBase.New(locations, activityContext, False)

            If computelocationsOffset Then
                SetLocationsOffset(locations.Count - expectedLocationsCount)
            End If
        End Sub

        Public Sub New(ByVal locations As System.Collections.Generic.IList(Of System.Activities.Location), ByVal computelocationsOffset As Boolean)
            MyBase.New(locations, False)

            If computelocationsOffset Then
                SetLocationsOffset(locations.Count - expectedLocationsCount)
            End If
        End Sub

        Public Sub New(ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference))
            MyBase.New(locationReferences)
        End Sub

        ''' <summary>
        ''' Getter only. It reads slot 0 plus this level's offset.
        ''' </summary>
        Protected ReadOnly Property out_SuccessBody() As String
            Get
                Return CType(Me.GetVariableValue((0 + Me.locationsOffset)),  _
                    String)
            End Get
        End Property

        Protected ReadOnly Property in_HtmlTable() As String
            Get
                ' Slot 1, the value that expression 4 tests and prefixes.
                Return CType(Me.GetVariableValue((1 + Me.locationsOffset)),  _
                    String)
            End Get
        End Property

        Protected ReadOnly Property out_ExceptionBody() As String
            Get
                Return CType(Me.GetVariableValue((2 + Me.locationsOffset)),  _
                    String)
            End Get
        End Property

        Protected ReadOnly Property in_ReceiverName() As String
            Get
                ' Slot 3, read by expressions 6 and 8.
                Return CType(Me.GetVariableValue((3 + Me.locationsOffset)),  _
                    String)
            End Get
        End Property

        Protected ReadOnly Property in_ProcessName() As String
            Get
                ' Slot 4, read by expressions 6 and 8.
                Return CType(Me.GetVariableValue((4 + Me.locationsOffset)),  _
                    String)
            End Get
        End Property

        Protected ReadOnly Property in_SuccessMessage() As String
            Get
                ' Slot 5, read only by expression 6.
                Return CType(Me.GetVariableValue((5 + Me.locationsOffset)),  _
                    String)
            End Get
        End Property

        Friend Shared Shadows Function GetCompiledDataContextCacheHelper(ByVal dataContextActivities As Object, ByVal activityContext As System.Activities.ActivityContext, ByVal compiledRoot As System.Activities.Activity, ByVal forImplementation As Boolean, ByVal compiledDataContextCount As Integer) As System.Activities.XamlIntegration.CompiledDataContext()
            Return System.Activities.XamlIntegration.CompiledDataContext.GetCompiledDataContextCache(dataContextActivities, activityContext, compiledRoot, forImplementation, compiledDataContextCount)
        End Function

        ''' <summary>
        ''' Keeps this level's offset and the read-only base's offset equal.
        ''' </summary>
        Public Overridable Overloads Sub SetLocationsOffset(ByVal locationsOffsetValue As Integer)
            Me.locationsOffset = locationsOffsetValue
            MyBase.SetLocationsOffset(Me.locationsOffset)
        End Sub

        ''' <summary>
        ''' The same six-slot check as TypedDataContext1.Validate. It is done separately because the
        ''' read-only chain has its own static count.
        ''' </summary>
        Public Shared Shadows Function Validate(ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal validateLocationCount As Boolean, ByVal offset As Integer) As Boolean
            If (validateLocationCount _
                        AndAlso (locationReferences.Count < 6)) Then
                Return False
            End If

            If validateLocationCount Then
                offset = (locationReferences.Count - 6)
            End If

            expectedLocationsCount = 6

            If ((locationReferences((offset + 0)).Name <> "out_SuccessBody") _
                        OrElse (locationReferences((offset + 0)).Type IsNot GetType(System.String))) Then
                Return False
            End If

            If ((locationReferences((offset + 1)).Name <> "in_HtmlTable") _
                        OrElse (locationReferences((offset + 1)).Type IsNot GetType(System.String))) Then
                Return False
            End If

            If ((locationReferences((offset + 2)).Name <> "out_ExceptionBody") _
                        OrElse (locationReferences((offset + 2)).Type IsNot GetType(System.String))) Then
                Return False
            End If

            If ((locationReferences((offset + 3)).Name <> "in_ReceiverName") _
                        OrElse (locationReferences((offset + 3)).Type IsNot GetType(System.String))) Then
                Return False
            End If

            If ((locationReferences((offset + 4)).Name <> "in_ProcessName") _
                        OrElse (locationReferences((offset + 4)).Type IsNot GetType(System.String))) Then
                Return False
            End If

            If ((locationReferences((offset + 5)).Name <> "in_SuccessMessage") _
                        OrElse (locationReferences((offset + 5)).Type IsNot GetType(System.String))) Then
                Return False
            End If

            ' Delegates to the read-only bottom level with False, reusing this offset.
            Return MailbodyGeneratorLegacy_Expressions_TypedDataContext0_ForReadOnly.Validate(locationReferences, False, offset)
        End Function
    End Class

    ''' <summary>
    ''' Adds slot 6, ____currentDirectory____, on top of the six arguments, and holds the two
    ''' writable current-directory expressions, ids 3 and 12. It is the base of TypedDataContext3
    ''' and TypedDataContext4.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Activities", "4.0.0.0")> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Class MailbodyGeneratorLegacy_Expressions_TypedDataContext2
        Inherits MailbodyGeneratorLegacy_Expressions_TypedDataContext1

        ''' <summary>
        ''' Read by the slot 6 property here. Inherited properties read TypedDataContext1's copy,
        ''' which SetLocationsOffset keeps in step.
        ''' </summary>
        Private locationsOffset As Integer

        ''' <summary>
        ''' Set to 7 by this class's Validate. A TypedDataContext3.Validate call that gets past its
        ''' own slot check also reaches that Validate, so it stores 7 here as well.
        ''' </summary>
        Private Shared expectedLocationsCount As Integer

        Public Sub New(ByVal locations As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal activityContext As System.Activities.ActivityContext, ByVal computelocationsOffset As Boolean)
            MyBase.New(locations, activityContext, False)

            If computelocationsOffset Then
                ' Example: 7 references with a count of 7 give offset 0, and
                ' ____currentDirectory____ then sits at index 6.
                SetLocationsOffset(locations.Count - expectedLocationsCount)
            End If
        End Sub

        Public Sub New(ByVal locations As System.Collections.Generic.IList(Of System.Activities.Location), ByVal computelocationsOffset As Boolean)
            ' The Location-list form, used by the second InvokeExpression overload for ids 3 and
            ' 12.
            MyBase.New(locations, False)

            If computelocationsOffset Then
                SetLocationsOffset(locations.Count - expectedLocationsCount)
            End If
        End Sub

        ''' <summary>
        ''' Tree-only constructor for ids 3 and 12. The offset stays 0.
        ''' </summary>
        Public Sub New(ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference))
            MyBase.New(locationReferences)
        End Sub

        Protected Property ____currentDirectory____() As String
            Get
                ' Slot 6 comes right after the six inherited variables. Validate of this class
                ' checks the name at this same position.
                Return CType(Me.GetVariableValue((6 + Me.locationsOffset)),  _
                    String)
            End Get
            Set
                ' Writing slot 6 changes only the workflow variable, not the process directory.
                Me.SetVariableValue((6 + Me.locationsOffset), value)
            End Set
        End Property

        Friend Shared Shadows Function GetCompiledDataContextCacheHelper(ByVal dataContextActivities As Object, ByVal activityContext As System.Activities.ActivityContext, ByVal compiledRoot As System.Activities.Activity, ByVal forImplementation As Boolean, ByVal compiledDataContextCount As Integer) As System.Activities.XamlIntegration.CompiledDataContext()
            Return System.Activities.XamlIntegration.CompiledDataContext.GetCompiledDataContextCache(dataContextActivities, activityContext, compiledRoot, forImplementation, compiledDataContextCount)
        End Function

        ''' <summary>
        ''' Pushes the offset to TypedDataContext1, whose properties read slots 0 to 5.
        ''' </summary>
        Public Overridable Overloads Sub SetLocationsOffset(ByVal locationsOffsetValue As Integer)
            Me.locationsOffset = locationsOffsetValue
            MyBase.SetLocationsOffset(Me.locationsOffset)
        End Sub

        Friend Function __Expr3GetTree() As System.Linq.Expressions.Expression
            ' The lambda reads the static property directly and touches no workflow variable.
            Dim expressionTree As System.Linq.Expressions.Expression(Of System.Func(Of System.String)) = Function() System.Environment.CurrentDirectory
            ' RewriteExpressionTree, inherited from CompiledDataContext, is given the lambda as
            ' written. This class adds nothing to it.
            Return MyBase.RewriteExpressionTree(expressionTree)

        End Function

        <System.Diagnostics.DebuggerHiddenAttribute()> _
        Public Function __Expr3Get() As System.String
            ' Process-wide state, read fresh on every call. Nothing is cached in the context.
            Return System.Environment.CurrentDirectory
        End Function

        Public Function ValueType___Expr3Get() As System.String
            ' GetValueTypeValues is called before each read so the getter sees the context's
            ' current values.
            GetValueTypeValues()
            Return __Expr3Get()
        End Function

        <System.Diagnostics.DebuggerHiddenAttribute()> _
        Public Sub __Expr3Set(ByVal value As System.String)
            ' Sets the working directory of the whole process, which every thread and workflow in
            ' it sees. Null throws ArgumentNullException, and a path that does not exist throws
            ' DirectoryNotFoundException.
            System.Environment.CurrentDirectory = value
        End Sub

        Public Sub ValueType___Expr3Set(ByVal value As System.String)
            ' GetValueTypeValues runs before the write and SetValueTypeValues after it. Every
            ' setter in this file keeps that order, and the trailing call must not be dropped.
            GetValueTypeValues()
            ' If this write throws, SetValueTypeValues below is not reached for this call.
            __Expr3Set(value)
            SetValueTypeValues()
        End Sub

        ''' <summary>
        ''' Tree for id 12, the same lambda as for id 3.
        ''' </summary>
        Friend Function __Expr12GetTree() As System.Linq.Expressions.Expression
            Dim expressionTree As System.Linq.Expressions.Expression(Of System.Func(Of System.String)) = Function() System.Environment.CurrentDirectory
            Return MyBase.RewriteExpressionTree(expressionTree)

        End Function

        <System.Diagnostics.DebuggerHiddenAttribute()> _
        Public Function __Expr12Get() As System.String
            ' Same body as __Expr3Get. Id 12 reads the process directory exactly as id 3 does.
            Return System.Environment.CurrentDirectory
        End Function

        Public Function ValueType___Expr12Get() As System.String
            GetValueTypeValues()
            Return __Expr12Get()
        End Function

        <System.Diagnostics.DebuggerHiddenAttribute()> _
        Public Sub __Expr12Set(ByVal value As System.String)
            ' Same process-wide effect and the same exceptions as __Expr3Set.
            System.Environment.CurrentDirectory = value
        End Sub

        ''' <summary>
        ''' Same wrapper order as ValueType___Expr3Set.
        ''' </summary>
        Public Sub ValueType___Expr12Set(ByVal value As System.String)
            GetValueTypeValues()
            __Expr12Set(value)
            SetValueTypeValues()
        End Sub

        ''' <summary>
        ''' Checks only slot 6 itself and delegates slots 0 to 5 to TypedDataContext1.Validate with
        ''' the same offset.
        ''' </summary>
        Public Shared Shadows Function Validate(ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal validateLocationCount As Boolean, ByVal offset As Integer) As Boolean
            If (validateLocationCount _
                        AndAlso (locationReferences.Count < 7)) Then
                Return False
            End If

            If validateLocationCount Then
                ' Seven slots are expected, so offset = Count - 7. Example: 9 references give
                ' offset 2, and ____currentDirectory____ is read at index 8.
                offset = (locationReferences.Count - 7)
            End If

            ' Stored before the slot 6 check.
            expectedLocationsCount = 7

            ' The name must be exactly the variable that the outer scope declares, and it must be
            ' typed String.
            If ((locationReferences((offset + 6)).Name <> "____currentDirectory____") _
                        OrElse (locationReferences((offset + 6)).Type IsNot GetType(System.String))) Then
                Return False
            End If

            ' TypedDataContext1.Validate receives False, so it stores 6 in its own count but keeps
            ' this offset.
            Return MailbodyGeneratorLegacy_Expressions_TypedDataContext1.Validate(locationReferences, False, offset)
        End Function
    End Class

    ''' <summary>
    ''' Read-only counterpart of TypedDataContext2 and home of ids 0, 1, 2, 10 and 11: the
    ''' directory-wrapper condition, the current directory as a value, the assembly-folder path and
    ''' the saved directory.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Activities", "4.0.0.0")> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Class MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly
        Inherits MailbodyGeneratorLegacy_Expressions_TypedDataContext1_ForReadOnly

        Private locationsOffset As Integer

        ''' <summary>
        ''' Set to 7 by this class's Validate, independently of TypedDataContext2's count.
        ''' </summary>
        Private Shared expectedLocationsCount As Integer

        Public Sub New(ByVal locations As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal activityContext As System.Activities.ActivityContext, ByVal computelocationsOffset As Boolean)
            MyBase.New(locations, activityContext, False)

            If computelocationsOffset Then
                ' Example: 8 references give offset 1, so ____currentDirectory____ is read at
                ' index 7 and out_SuccessBody at index 1.
                SetLocationsOffset(locations.Count - expectedLocationsCount)
            End If
        End Sub

        Public Sub New(ByVal locations As System.Collections.Generic.IList(Of System.Activities.Location), ByVal computelocationsOffset As Boolean)
            MyBase.New(locations, False)

            If computelocationsOffset Then
                SetLocationsOffset(locations.Count - expectedLocationsCount)
            End If
        End Sub

        Public Sub New(ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference))
            MyBase.New(locationReferences)
        End Sub

        Protected ReadOnly Property ____currentDirectory____() As String
            Get
                ' Getter only. Expression 11 reads it to restore the caller's directory.
                Return CType(Me.GetVariableValue((6 + Me.locationsOffset)),  _
                    String)
            End Get
        End Property

        Friend Shared Shadows Function GetCompiledDataContextCacheHelper(ByVal dataContextActivities As Object, ByVal activityContext As System.Activities.ActivityContext, ByVal compiledRoot As System.Activities.Activity, ByVal forImplementation As Boolean, ByVal compiledDataContextCount As Integer) As System.Activities.XamlIntegration.CompiledDataContext()
            Return System.Activities.XamlIntegration.CompiledDataContext.GetCompiledDataContextCache(dataContextActivities, activityContext, compiledRoot, forImplementation, compiledDataContextCount)
        End Function

        ''' <summary>
        ''' Pushes the offset into TypedDataContext1_ForReadOnly, whose getters serve slots 0 to 5.
        ''' </summary>
        Public Overridable Overloads Sub SetLocationsOffset(ByVal locationsOffsetValue As Integer)
            Me.locationsOffset = locationsOffsetValue
            MyBase.SetLocationsOffset(Me.locationsOffset)
        End Sub

        Friend Function __Expr0GetTree() As System.Linq.Expressions.Expression
            ' Tree for the constant condition. It has no parameters and references no context
            ' member.
            Dim expressionTree As System.Linq.Expressions.Expression(Of System.Func(Of System.Boolean)) = Function() True
            Return MyBase.RewriteExpressionTree(expressionTree)

        End Function

        <System.Diagnostics.DebuggerHiddenAttribute()> _
        Public Function __Expr0Get() As System.Boolean
            ' Constant True. It reads no variables, which is why GetRequiredLocations lists
            ' nothing for it.
            Return True
        End Function

        Public Function ValueType___Expr0Get() As System.Boolean
            GetValueTypeValues()
            Return __Expr0Get()
        End Function

        ''' <summary>
        ''' Tree for the current-directory value that serves as the variable's default.
        ''' </summary>
        Friend Function __Expr1GetTree() As System.Linq.Expressions.Expression
            Dim expressionTree As System.Linq.Expressions.Expression(Of System.Func(Of System.String)) = Function() System.Environment.CurrentDirectory
            Return MyBase.RewriteExpressionTree(expressionTree)

        End Function

        <System.Diagnostics.DebuggerHiddenAttribute()> _
        Public Function __Expr1Get() As System.String
            ' As the Default of ____currentDirectory____, this is evaluated when the outer scope
            ' creates that variable.
            Return System.Environment.CurrentDirectory
        End Function

        Public Function ValueType___Expr1Get() As System.String
            GetValueTypeValues()
            Return __Expr1Get()
        End Function

        Friend Function __Expr2GetTree() As System.Linq.Expressions.Expression
            ' This tree is assembled by hand to match __Expr2Get. Methods, properties and the
            ' field are found by name through reflection, so a renamed member or a changed
            ' signature yields a null MethodInfo here.
            Dim expressionTree As System.Linq.Expressions.Expression(Of System.Func(Of System.String)) = System.Linq.Expressions.Expression.Lambda(Of System.Func(Of System.String))(System.Linq.Expressions.Expression.Call(Nothing, GetType(System.IO.Path).GetMethod("Combine", New System.Type() {GetType(System.String), GetType(System.String)}), New System.Linq.Expressions.Expression() {System.Linq.Expressions.Expression.Property(System.Linq.Expressions.Expression.Property(System.Linq.Expressions.Expression.[New](GetType(System.IO.FileInfo).GetConstructor(New System.Type() {GetType(System.String)}), New System.Linq.Expressions.Expression() {System.Linq.Expressions.Expression.Property(System.Linq.Expressions.Expression.Property(System.Linq.Expressions.Expression.Call(Nothing, GetType(System.Type).GetMethod("GetType", New System.Type() {GetType(System.String)}), New System.Linq.Expressions.Expression() {System.Linq.Expressions.Expression.Constant("MailbodyGeneratorLegacy.MailbodyGeneratorLegacy, MailbodyGeneratorLegacy", GetType(System.String))}), GetType(System.Type).GetMethod("get_Assembly", New System.Type() {})), GetType(System.Reflection.Assembly).GetMethod("get_Location", New System.Type() {}))}), GetType(System.IO.FileInfo).GetMethod("get_Directory", New System.Type() {})), GetType(System.IO.FileSystemInfo).GetMethod("get_FullName", New System.Type() {})), System.Linq.Expressions.Expression.Call(System.Linq.Expressions.Expression.Constant("", GetType(System.String)), GetType(System.String).GetMethod("Replace", New System.Type() {GetType(System.Char), GetType(System.Char)}), New System.Linq.Expressions.Expression() {System.Linq.Expressions.Expression.Constant("\"c, GetType(System.Char)), System.Linq.Expressions.Expression.Field(Nothing, GetType(System.IO.Path).GetField("DirectorySeparatorChar", System.Reflection.BindingFlags.[Static] Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance))})}), New System.Linq.Expressions.ParameterExpression(-1) {})
            ' The reflection lookups in the tree above run on every call of this method. Nothing
            ' is stored between calls.
            Return MyBase.RewriteExpressionTree(expressionTree)

        End Function

        <System.Diagnostics.DebuggerHiddenAttribute()> _
        Public Function __Expr2Get() As System.String
            ' Yields the directory of the assembly that holds the named type. Type.GetType returns
            ' Nothing when the type or its assembly cannot be resolved, and the .Assembly access
            ' then throws NullReferenceException. Backslashes in the second part are turned into
            ' Path.DirectorySeparatorChar before combining.
            Return System.IO.Path.Combine(New System.IO.FileInfo(System.Type.GetType("MailbodyGeneratorLegacy.MailbodyGeneratorLegacy, MailbodyGeneratorLegacy").Assembly.Location).Directory.FullName, "".Replace("\"c, System.IO.Path.DirectorySeparatorChar))
        End Function

        Public Function ValueType___Expr2Get() As System.String
            GetValueTypeValues()
            Return __Expr2Get()
        End Function

        ''' <summary>
        ''' The same constant tree as for expression 0.
        ''' </summary>
        Friend Function __Expr10GetTree() As System.Linq.Expressions.Expression
            Dim expressionTree As System.Linq.Expressions.Expression(Of System.Func(Of System.Boolean)) = Function() True
            Return MyBase.RewriteExpressionTree(expressionTree)

        End Function

        <System.Diagnostics.DebuggerHiddenAttribute()> _
        Public Function __Expr10Get() As System.Boolean
            ' Constant True, like __Expr0Get. GetRequiredLocations lists nothing for id 10 either.
            Return True
        End Function

        Public Function ValueType___Expr10Get() As System.Boolean
            GetValueTypeValues()
            Return __Expr10Get()
        End Function

        Friend Function __Expr11GetTree() As System.Linq.Expressions.Expression
            ' The lambda captures Me, so the tree reads slot 6 through this instance's property.
            Dim expressionTree As System.Linq.Expressions.Expression(Of System.Func(Of System.String)) = Function() Me.____currentDirectory____
            Return MyBase.RewriteExpressionTree(expressionTree)

        End Function

        <System.Diagnostics.DebuggerHiddenAttribute()> _
        Public Function __Expr11Get() As System.String
            ' Reads the ____currentDirectory____ workflow variable at slot 6, not the process
            ' directory.
            Return Me.____currentDirectory____
        End Function

        Public Function ValueType___Expr11Get() As System.String
            GetValueTypeValues()
            Return __Expr11Get()
        End Function

        ''' <summary>
        ''' Mirrors TypedDataContext2.Validate exactly: it checks slot 6 and then the read-only
        ''' six-slot layout.
        ''' </summary>
        Public Shared Shadows Function Validate(ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal validateLocationCount As Boolean, ByVal offset As Integer) As Boolean
            If (validateLocationCount _
                        AndAlso (locationReferences.Count < 7)) Then
                Return False
            End If

            If validateLocationCount Then
                ' Same seven-slot rule as the writable counterpart, so both classes agree on every
                ' index.
                offset = (locationReferences.Count - 7)
            End If

            ' Stored before the slot 6 check, as in the writable class.
            expectedLocationsCount = 7

            If ((locationReferences((offset + 6)).Name <> "____currentDirectory____") _
                        OrElse (locationReferences((offset + 6)).Type IsNot GetType(System.String))) Then
                Return False
            End If

            ' Hands the same offset to TypedDataContext1_ForReadOnly.Validate with False.
            Return MailbodyGeneratorLegacy_Expressions_TypedDataContext1_ForReadOnly.Validate(locationReferences, False, offset)
        End Function
    End Class

    ''' <summary>
    ''' Top of the writable chain. It adds slot 7, HtmlTable, which exists only in the inner scope,
    ''' and holds the three reference expressions 5, 7 and 9 that the Assign activities write
    ''' through.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Activities", "4.0.0.0")> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Class MailbodyGeneratorLegacy_Expressions_TypedDataContext3
        Inherits MailbodyGeneratorLegacy_Expressions_TypedDataContext2

        ''' <summary>
        ''' The offset read by HtmlTable. Inherited properties read the lower levels' copies.
        ''' </summary>
        Private locationsOffset As Integer

        Private Shared expectedLocationsCount As Integer

        Public Sub New(ByVal locations As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal activityContext As System.Activities.ActivityContext, ByVal computelocationsOffset As Boolean)
            ' Passing False stops every base constructor from deriving its own offset from its own
            ' smaller count (7 for TypedDataContext2, 6 for TypedDataContext1). The single offset
            ' computed below is pushed down through SetLocationsOffset instead.
            MyBase.New(locations, activityContext, False)

            If computelocationsOffset Then
                ' Example: 8 references and a count of 8 give offset 0, so HtmlTable is read at
                ' index 7 and out_SuccessBody at index 0.
                SetLocationsOffset(locations.Count - expectedLocationsCount)
            End If
        End Sub

        Public Sub New(ByVal locations As System.Collections.Generic.IList(Of System.Activities.Location), ByVal computelocationsOffset As Boolean)
            ' Location-list form for the second InvokeExpression overload, ids 5, 7 and 9.
            MyBase.New(locations, False)

            If computelocationsOffset Then
                SetLocationsOffset(locations.Count - expectedLocationsCount)
            End If
        End Sub

        Public Sub New(ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference))
            ' Tree-only form. The offset is left at 0 on every level.
            MyBase.New(locationReferences)
        End Sub

        Protected Property HtmlTable() As String
            Get
                ' Slot 7 is the last in the layout. TypedDataContext3.Validate checks it before
                ' delegating to the lower levels.
                Return CType(Me.GetVariableValue((7 + Me.locationsOffset)),  _
                    String)
            End Get
            Set
                ' The only writable path to HtmlTable. The read-only twin exposes no setter.
                Me.SetVariableValue((7 + Me.locationsOffset), value)
            End Set
        End Property

        Friend Shared Shadows Function GetCompiledDataContextCacheHelper(ByVal dataContextActivities As Object, ByVal activityContext As System.Activities.ActivityContext, ByVal compiledRoot As System.Activities.Activity, ByVal forImplementation As Boolean, ByVal compiledDataContextCount As Integer) As System.Activities.XamlIntegration.CompiledDataContext()
            Return System.Activities.XamlIntegration.CompiledDataContext.GetCompiledDataContextCache(dataContextActivities, activityContext, compiledRoot, forImplementation, compiledDataContextCount)
        End Function

        Public Overridable Overloads Sub SetLocationsOffset(ByVal locationsOffsetValue As Integer)
            Me.locationsOffset = locationsOffsetValue
            ' Each level keeps its own private locationsOffset, and inherited properties read
            ' through their own level's copy. The value has to be passed down the whole chain, or
            ' in_ProcessName and the other base properties would read at offset 0.
            MyBase.SetLocationsOffset(Me.locationsOffset)
        End Sub

        Friend Function __Expr5GetTree() As System.Linq.Expressions.Expression
            ' The tree reads the HtmlTable property through Me.
            Dim expressionTree As System.Linq.Expressions.Expression(Of System.Func(Of System.String)) = Function() Me.HtmlTable
            Return MyBase.RewriteExpressionTree(expressionTree)

        End Function

        <System.Diagnostics.DebuggerHiddenAttribute()> _
        Public Function __Expr5Get() As System.String
            ' Returns the current table text, including any "<br>" prefix added by expression 4.
            Return Me.HtmlTable
        End Function

        Public Function ValueType___Expr5Get() As System.String
            GetValueTypeValues()
            Return __Expr5Get()
        End Function

        <System.Diagnostics.DebuggerHiddenAttribute()> _
        Public Sub __Expr5Set(ByVal value As System.String)
            ' Writes slot 7 through the property setter. The value comes from expression 4.
            Me.HtmlTable = value
        End Sub

        Public Sub ValueType___Expr5Set(ByVal value As System.String)
            GetValueTypeValues()
            __Expr5Set(value)
            SetValueTypeValues()
        End Sub

        ''' <summary>
        ''' Tree that reads out_SuccessBody through the property.
        ''' </summary>
        Friend Function __Expr7GetTree() As System.Linq.Expressions.Expression
            Dim expressionTree As System.Linq.Expressions.Expression(Of System.Func(Of System.String)) = Function() Me.out_SuccessBody
            Return MyBase.RewriteExpressionTree(expressionTree)

        End Function

        <System.Diagnostics.DebuggerHiddenAttribute()> _
        Public Function __Expr7Get() As System.String
            Return Me.out_SuccessBody
        End Function

        Public Function ValueType___Expr7Get() As System.String
            GetValueTypeValues()
            Return __Expr7Get()
        End Function

        <System.Diagnostics.DebuggerHiddenAttribute()> _
        Public Sub __Expr7Set(ByVal value As System.String)
            ' Writes the body text computed by expression 6 into slot 0.
            Me.out_SuccessBody = value
        End Sub

        Public Sub ValueType___Expr7Set(ByVal value As System.String)
            GetValueTypeValues()
            __Expr7Set(value)
            SetValueTypeValues()
        End Sub

        Friend Function __Expr9GetTree() As System.Linq.Expressions.Expression
            ' Tree that reads out_ExceptionBody through the property.
            Dim expressionTree As System.Linq.Expressions.Expression(Of System.Func(Of System.String)) = Function() Me.out_ExceptionBody
            Return MyBase.RewriteExpressionTree(expressionTree)

        End Function

        <System.Diagnostics.DebuggerHiddenAttribute()> _
        Public Function __Expr9Get() As System.String
            Return Me.out_ExceptionBody
        End Function

        Public Function ValueType___Expr9Get() As System.String
            GetValueTypeValues()
            Return __Expr9Get()
        End Function

        <System.Diagnostics.DebuggerHiddenAttribute()> _
        Public Sub __Expr9Set(ByVal value As System.String)
            ' Writes the failure body computed by expression 8 into slot 2.
            Me.out_ExceptionBody = value
        End Sub

        Public Sub ValueType___Expr9Set(ByVal value As System.String)
            GetValueTypeValues()
            __Expr9Set(value)
            SetValueTypeValues()
        End Sub

        ''' <summary>
        ''' Entry point of the writable eight-slot check. It validates slot 7 itself and relies on
        ''' the lower levels for slots 0 to 6.
        ''' </summary>
        Public Shared Shadows Function Validate(ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal validateLocationCount As Boolean, ByVal offset As Integer) As Boolean
            If (validateLocationCount _
                        AndAlso (locationReferences.Count < 8)) Then
                Return False
            End If

            If validateLocationCount Then
                ' The eight variables this context reads are the last eight entries of the list.
                ' Any earlier entries belong to enclosing scopes and are skipped. Example: 10
                ' references give offset 2, so out_SuccessBody is read at index 2 and HtmlTable at
                ' index 9.
                offset = (locationReferences.Count - 8)
            End If

            ' This count is stored per class and read later by this class's constructors to derive
            ' the offset. Validate for this class therefore has to run before a constructor is
            ' called with computelocationsOffset True. Otherwise the count is still 0 and the
            ' offset equals the full list length.
            expectedLocationsCount = 8

            ' Name and type of the inner-scope variable. A different name in the workflow makes
            ' ids 5, 7 and 9 unmatchable.
            If ((locationReferences((offset + 7)).Name <> "HtmlTable") _
                        OrElse (locationReferences((offset + 7)).Type IsNot GetType(System.String))) Then
                Return False
            End If

            ' The base check reuses the offset found here. It is called with False so it does not
            ' recompute the offset from its own smaller count.
            Return MailbodyGeneratorLegacy_Expressions_TypedDataContext2.Validate(locationReferences, False, offset)
        End Function
    End Class

    ''' <summary>
    ''' Read-only counterpart of TypedDataContext3 and home of ids 4, 6 and 8: the table text and
    ''' both body texts. These three only read variables, so no setter is needed at this level.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Activities", "4.0.0.0")> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Class MailbodyGeneratorLegacy_Expressions_TypedDataContext3_ForReadOnly
        Inherits MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly

        Private locationsOffset As Integer

        ''' <summary>
        ''' Set to 8 by this class's Validate. TypedDataContext3's count is a separate field.
        ''' </summary>
        Private Shared expectedLocationsCount As Integer

        Public Sub New(ByVal locations As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal activityContext As System.Activities.ActivityContext, ByVal computelocationsOffset As Boolean)
            MyBase.New(locations, activityContext, False)

            If computelocationsOffset Then
                ' The offset is locations.Count minus 8. With 8 references, in_ProcessName is read
                ' at index 4 and HtmlTable at index 7.
                SetLocationsOffset(locations.Count - expectedLocationsCount)
            End If
        End Sub

        Public Sub New(ByVal locations As System.Collections.Generic.IList(Of System.Activities.Location), ByVal computelocationsOffset As Boolean)
            ' Location-list form for the second InvokeExpression overload, ids 4, 6 and 8.
            MyBase.New(locations, False)

            If computelocationsOffset Then
                SetLocationsOffset(locations.Count - expectedLocationsCount)
            End If
        End Sub

        Public Sub New(ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference))
            ' Tree-only form. The offset stays 0.
            MyBase.New(locationReferences)
        End Sub

        ''' <summary>
        ''' The getter only, so the body builders can read the table text but never change it.
        ''' </summary>
        Protected ReadOnly Property HtmlTable() As String
            Get
                ' Slot 7 plus the offset, holding the value that expression 5 wrote in the
                ' preceding assign.
                Return CType(Me.GetVariableValue((7 + Me.locationsOffset)),  _
                    String)
            End Get
        End Property

        Friend Shared Shadows Function GetCompiledDataContextCacheHelper(ByVal dataContextActivities As Object, ByVal activityContext As System.Activities.ActivityContext, ByVal compiledRoot As System.Activities.Activity, ByVal forImplementation As Boolean, ByVal compiledDataContextCount As Integer) As System.Activities.XamlIntegration.CompiledDataContext()
            Return System.Activities.XamlIntegration.CompiledDataContext.GetCompiledDataContextCache(dataContextActivities, activityContext, compiledRoot, forImplementation, compiledDataContextCount)
        End Function

        ''' <summary>
        ''' Pushes the offset down to TypedDataContext2_ForReadOnly, and from there to the lower
        ''' read-only levels.
        ''' </summary>
        Public Overridable Overloads Sub SetLocationsOffset(ByVal locationsOffsetValue As Integer)
            Me.locationsOffset = locationsOffsetValue
            MyBase.SetLocationsOffset(Me.locationsOffset)
        End Sub

        Friend Function __Expr4GetTree() As System.Linq.Expressions.Expression
            ' Mirrors __Expr4Get. A change to the null or empty rule has to be made in both.
            Dim expressionTree As System.Linq.Expressions.Expression(Of System.Func(Of System.String)) = Function() If(System.String.IsNullOrEmpty(Me.in_HtmlTable), "", "<br>" + Me.in_HtmlTable)
            Return MyBase.RewriteExpressionTree(expressionTree)

        End Function

        <System.Diagnostics.DebuggerHiddenAttribute()> _
        Public Function __Expr4Get() As System.String
            ' Null and empty both yield "". Otherwise a line break is put in front. Example:
            ' "<table></table>" becomes "<br><table></table>".
            If System.String.IsNullOrEmpty(Me.in_HtmlTable) Then
                ' Returns the empty literal rather than Nothing, so HtmlTable is never Nothing
                ' after the assign.
                Return ""
            Else
                ' The table text is kept as given. Only the prefix is added.
                Return ("<br>" + Me.in_HtmlTable)
            End If
        End Function

        Public Function ValueType___Expr4Get() As System.String
            GetValueTypeValues()
            Return __Expr4Get()
        End Function

        Friend Function __Expr6GetTree() As System.Linq.Expressions.Expression
            ' Must stay equivalent to __Expr6Get. The text is held twice, here and in the getter,
            ' and both must change together.
            Dim expressionTree As System.Linq.Expressions.Expression(Of System.Func(Of System.String)) = Function() ("Vedrørende " + Me.in_ProcessName + "<br><br>Kære " + Me.in_ReceiverName + "<br><br>" + Me.in_SuccessMessage + "<br>" + Me.HtmlTable + "<br>Venlig hilsen<br>TALDAVIO<br><br><font size='2" & _
"' color='black'><strong>*Denne e-mail er autogenereret og kan ikke besvares. Oplever du fejl, eller ha" & _
"r du spørgsmål til produktet, kan TALDAVIO support & DevOps team kontaktes på mail: Support@helpdesk.example</strong><" & _
"/font>")
            Return MyBase.RewriteExpressionTree(expressionTree)

        End Function

        ''' <summary>
        ''' Example: in_ProcessName "P", in_ReceiverName "R", in_SuccessMessage "M" and HtmlTable
        ''' "&lt;br&gt;T" give the heading word, "P&lt;br&gt;&lt;br&gt;", the greeting word,
        ''' "R&lt;br&gt;&lt;br&gt;M&lt;br&gt;&lt;br&gt;T&lt;br&gt;", and then the sign-off and
        ''' footer.
        ''' </summary>
        <System.Diagnostics.DebuggerHiddenAttribute()> _
        Public Function __Expr6Get() As System.String
            ' The success body runs in this order: heading with in_ProcessName, greeting with
            ' in_ReceiverName, in_SuccessMessage, then HtmlTable between two <br>, then the
            ' sign-off and a small bold footer. String + String concatenates with Nothing treated
            ' as empty text, so missing inputs leave only the fixed markup. When HtmlTable is
            ' empty, the two <br> around it end up adjacent.
            Return ("Vedrørende " + Me.in_ProcessName + "<br><br>Kære " + Me.in_ReceiverName + "<br><br>" + Me.in_SuccessMessage + "<br>" + Me.HtmlTable + "<br>Venlig hilsen<br>TALDAVIO<br><br><font s" & _
                    "ize='2' color='black'><strong>*Denne e-mail er autogenereret og kan ikke besvares. O" & _
                    "plever du fejl, eller har du spørgsmål til produktet, kan TALDAVIO support & DevOps team" & _
                    " kontaktes på mail: Support@helpdesk.example</strong></font>")
        End Function

        Public Function ValueType___Expr6Get() As System.String
            GetValueTypeValues()
            Return __Expr6Get()
        End Function

        Friend Function __Expr8GetTree() As System.Linq.Expressions.Expression
            ' Must stay equivalent to __Expr8Get, for the same reason as the success-body tree.
            Dim expressionTree As System.Linq.Expressions.Expression(Of System.Func(Of System.String)) = Function() ("Vedrørende " + Me.in_ProcessName + "<br><br>Kære " + Me.in_ReceiverName + "<br><br>Processen er fejlet med en ukendt fejl.<br><b" & _
"r>TALDAVIO's supportteam er underrettet, og kigger på fejlen hurtigst muligt.<br><br>Venlig hilsen<br>TALDAVIO<b" & _
"r><br><font size='2' color='black'><strong>*Denne e-mail er autogenereret og kan ikke besvare" & _
"s. Oplever du fejl, eller har du spørgsmål til produktet, kan TALDAVIO support & DevOps team kontaktes på mai" & _
"l: Support@helpdesk.example</strong></font>")
            Return MyBase.RewriteExpressionTree(expressionTree)

        End Function

        ''' <summary>
        ''' Example: in_ProcessName "P" and in_ReceiverName "R" give the heading word,
        ''' "P&lt;br&gt;&lt;br&gt;", the greeting word, "R&lt;br&gt;&lt;br&gt;" and then the fixed
        ''' text. in_SuccessMessage and in_HtmlTable have no effect on it.
        ''' </summary>
        <System.Diagnostics.DebuggerHiddenAttribute()> _
        Public Function __Expr8Get() As System.String
            ' The failure body uses the same heading, sign-off and footer as the success body. In
            ' place of in_SuccessMessage and the table it has a fixed message stating that the
            ' process failed with an unknown error.
            Return ("Vedrørende " + Me.in_ProcessName + "<br><br>Kære " + Me.in_ReceiverName + "<br><br>Processen er fejlet med en ukendt fejl.<br><br>TALDAVIO's supportteam er underrettet, og kigger på fe" & _
                    "jlen hurtigst muligt.<br><br>Venlig hilsen<br>TALDAVIO<br><br><font size='2' color='black'><s" & _
                    "trong>*Denne e-mail er autogenereret og kan ikke besvares. Oplever du fejl, eller h" & _
                    "ar du spørgsmål til produktet, kan TALDAVIO support & DevOps team kontaktes på mail: Su" & _
                    "pport@helpdesk.example</strong></font>")
        End Function

        Public Function ValueType___Expr8Get() As System.String
            GetValueTypeValues()
            Return __Expr8Get()
        End Function

        ''' <summary>
        ''' The same layout rules as TypedDataContext3.Validate, run separately so that this class's
        ''' static count is set before its constructors use it.
        ''' </summary>
        Public Shared Shadows Function Validate(ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal validateLocationCount As Boolean, ByVal offset As Integer) As Boolean
            If (validateLocationCount _
                        AndAlso (locationReferences.Count < 8)) Then
                Return False
            End If

            If validateLocationCount Then
                ' Same eight-slot rule as TypedDataContext3.Validate. Both must agree, since the
                ' cache mixes the two classes for one activity context.
                offset = (locationReferences.Count - 8)
            End If

            expectedLocationsCount = 8

            If ((locationReferences((offset + 7)).Name <> "HtmlTable") _
                        OrElse (locationReferences((offset + 7)).Type IsNot GetType(System.String))) Then
                Return False
            End If

            ' Continues with the read-only seven-slot check.
            Return MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly.Validate(locationReferences, False, offset)
        End Function
    End Class

    ''' <summary>
    ''' Builds on TypedDataContext2 with the same seven-slot layout and adds no variables,
    ''' properties or expressions of its own.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Activities", "4.0.0.0")> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Class MailbodyGeneratorLegacy_Expressions_TypedDataContext4
        Inherits MailbodyGeneratorLegacy_Expressions_TypedDataContext2

        Private locationsOffset As Integer

        ''' <summary>
        ''' Set to 7 by this class's Validate.
        ''' </summary>
        Private Shared expectedLocationsCount As Integer

        Public Sub New(ByVal locations As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal activityContext As System.Activities.ActivityContext, ByVal computelocationsOffset As Boolean)
            MyBase.New(locations, activityContext, False)

            If computelocationsOffset Then
                ' With a count of 7, 7 references give offset 0.
                SetLocationsOffset(locations.Count - expectedLocationsCount)
            End If
        End Sub

        Public Sub New(ByVal locations As System.Collections.Generic.IList(Of System.Activities.Location), ByVal computelocationsOffset As Boolean)
            MyBase.New(locations, False)

            If computelocationsOffset Then
                SetLocationsOffset(locations.Count - expectedLocationsCount)
            End If
        End Sub

        Public Sub New(ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference))
            MyBase.New(locationReferences)
        End Sub

        Friend Shared Shadows Function GetCompiledDataContextCacheHelper(ByVal dataContextActivities As Object, ByVal activityContext As System.Activities.ActivityContext, ByVal compiledRoot As System.Activities.Activity, ByVal forImplementation As Boolean, ByVal compiledDataContextCount As Integer) As System.Activities.XamlIntegration.CompiledDataContext()
            Return System.Activities.XamlIntegration.CompiledDataContext.GetCompiledDataContextCache(dataContextActivities, activityContext, compiledRoot, forImplementation, compiledDataContextCount)
        End Function

        ''' <summary>
        ''' Forwards the offset to TypedDataContext2 unchanged.
        ''' </summary>
        Public Overridable Overloads Sub SetLocationsOffset(ByVal locationsOffsetValue As Integer)
            Me.locationsOffset = locationsOffsetValue
            MyBase.SetLocationsOffset(Me.locationsOffset)
        End Sub

        ''' <summary>
        ''' Requires at least seven references before any slot is read.
        ''' </summary>
        Public Shared Shadows Function Validate(ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal validateLocationCount As Boolean, ByVal offset As Integer) As Boolean
            If (validateLocationCount _
                        AndAlso (locationReferences.Count < 7)) Then
                Return False
            End If

            If validateLocationCount Then
                offset = (locationReferences.Count - 7)
            End If

            expectedLocationsCount = 7
            ' Only the count is redeclared here. All slot checks are delegated to
            ' TypedDataContext2.
            Return MailbodyGeneratorLegacy_Expressions_TypedDataContext2.Validate(locationReferences, False, offset)
        End Function
    End Class

    ''' <summary>
    ''' Read-only twin of TypedDataContext4: the seven-slot read-only layout with nothing added.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Activities", "4.0.0.0")> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Class MailbodyGeneratorLegacy_Expressions_TypedDataContext4_ForReadOnly
        Inherits MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly

        Private locationsOffset As Integer

        Private Shared expectedLocationsCount As Integer

        Public Sub New(ByVal locations As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal activityContext As System.Activities.ActivityContext, ByVal computelocationsOffset As Boolean)
            MyBase.New(locations, activityContext, False)

            If computelocationsOffset Then
                ' With a count of 7, 8 references give offset 1.
                SetLocationsOffset(locations.Count - expectedLocationsCount)
            End If
        End Sub

        Public Sub New(ByVal locations As System.Collections.Generic.IList(Of System.Activities.Location), ByVal computelocationsOffset As Boolean)
            MyBase.New(locations, False)

            If computelocationsOffset Then
                SetLocationsOffset(locations.Count - expectedLocationsCount)
            End If
        End Sub

        Public Sub New(ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference))
            MyBase.New(locationReferences)
        End Sub

        Friend Shared Shadows Function GetCompiledDataContextCacheHelper(ByVal dataContextActivities As Object, ByVal activityContext As System.Activities.ActivityContext, ByVal compiledRoot As System.Activities.Activity, ByVal forImplementation As Boolean, ByVal compiledDataContextCount As Integer) As System.Activities.XamlIntegration.CompiledDataContext()
            Return System.Activities.XamlIntegration.CompiledDataContext.GetCompiledDataContextCache(dataContextActivities, activityContext, compiledRoot, forImplementation, compiledDataContextCount)
        End Function

        Public Overridable Overloads Sub SetLocationsOffset(ByVal locationsOffsetValue As Integer)
            Me.locationsOffset = locationsOffsetValue
            ' Forwards the offset to TypedDataContext2_ForReadOnly unchanged.
            MyBase.SetLocationsOffset(Me.locationsOffset)
        End Sub

        ''' <summary>
        ''' Requires at least seven references and then relies entirely on the read-only seven-slot
        ''' check.
        ''' </summary>
        Public Shared Shadows Function Validate(ByVal locationReferences As System.Collections.Generic.IList(Of System.Activities.LocationReference), ByVal validateLocationCount As Boolean, ByVal offset As Integer) As Boolean
            If (validateLocationCount _
                        AndAlso (locationReferences.Count < 7)) Then
                Return False
            End If

            If validateLocationCount Then
                offset = (locationReferences.Count - 7)
            End If

            expectedLocationsCount = 7
            ' Only the count is redeclared here. All slot checks are delegated to
            ' TypedDataContext2_ForReadOnly.
            Return MailbodyGeneratorLegacy_Expressions_TypedDataContext2_ForReadOnly.Validate(locationReferences, False, offset)
        End Function
    End Class

End Class
End Namespace
