Namespace Tests
''' <summary>
''' The compiled-expression root called as a host calls it, matched first, then
''' evaluated from resolved locations or through its expression trees.
''' </summary>
Public Class ExpressionRootTests
    ''' <summary>
    ''' Position matters here: Layout takes a prefix of these names, and a nested scope lists its
    ''' parent's references first and then its own variables, so HtmlTable can only come last.
    ''' </summary>
    Private Shared ReadOnly LayoutNames As String() = {"out_SuccessBody", "in_HtmlTable", "out_ExceptionBody", "in_ReceiverName", "in_ProcessName", "in_SuccessMessage", "____currentDirectory____", "HtmlTable"}

    ''' <summary>
    ''' CanExpressionRoot matching is on this exact text; the tree test expects it to give an empty
    ''' string for an empty table and a line break before the table otherwise.
    ''' </summary>
    Private Const TableText As String = "if(string.IsNullOrEmpty(in_HtmlTable),"""",""<br>"" + in_HtmlTable)"

    ' The root as the workflow attaches it.
    Private Shared Function CreateRoot() As System.Activities.XamlIntegration.ICompiledExpressionRoot
        ' Each test builds its own root over a new workflow, so no test depends on matches another
        ' test made first.
        Return New Global.MailbodyGeneratorLegacy.MailbodyGeneratorLegacy_Expressions(New Global.MailbodyGeneratorLegacy.MailbodyGeneratorLegacy())
    End Function

    ' The first count slots of the layout: 7 for the outer scope, 8 for the inner one.
    Private Shared Function Layout(ByVal count As Integer) As System.Collections.Generic.List(Of System.Activities.LocationReference)
        ' Every slot is typed String, and the refusal test shows that the type takes part in
        ' matching as well as the name.
        Return LayoutNames.Take(count).Select(Function(name) New System.Activities.LocationReference(name, GetType(String))).ToList()
    End Function

    Private Shared Function Locations(ParamArray values As String()) As System.Collections.Generic.List(Of System.Activities.Location)
        ' Each value is wrapped at the same index as its name in LayoutNames, and Nothing marks a
        ' slot a run has not filled yet; the cast widens each element to the untyped Location that
        ' InvokeExpression takes.
        Return values.Select(Function(value) CType(New System.Activities.Location(Of String) With {.Value = value}, System.Activities.Location)).ToList()
    End Function

    ' The id CanExecuteExpression gives, or -1 where it answers False.
    Private Shared Function Match(ByVal root As System.Activities.XamlIntegration.ICompiledExpressionRoot, ByVal text As String, ByVal isReference As Boolean, ByVal references As System.Collections.Generic.IList(Of System.Activities.LocationReference)) As Integer
        ' Starting at 99 lets the assertion below catch a call that leaves the ByRef id untouched:
        ' a False answer must leave it negative, and a True answer must leave it zero or more.
        Dim expressionId As Integer = 99
        Dim matched As Boolean = root.CanExecuteExpression(text, isReference, references, expressionId)
        Assert.Equal(matched, expressionId >= 0)
        Return expressionId
    End Function

    <Fact>
    Public Sub CanExecuteExpression_TellsValueFromReferenceAndSkipsEnclosingScopes()
        Dim root As System.Activities.XamlIntegration.ICompiledExpressionRoot = CreateRoot()
        Dim enclosed As System.Collections.Generic.List(Of System.Activities.LocationReference) = Layout(8)
        ' An extra reference placed ahead of the eight stands for an enclosing scope, and the
        ' match at 5 is still expected, so references before the scope's own must not matter.
        enclosed.Insert(0, New System.Activities.LocationReference("outerScope", GetType(Integer)))

        Assert.Equal(1, Match(root, "System.Environment.CurrentDirectory", False, Layout(7)))
        ' The same text in reference form gets its own id, 3 rather than 1, because the two forms
        ' are matched separately.
        Assert.Equal(3, Match(root, "System.Environment.CurrentDirectory", True, Layout(7)))
        Assert.Equal(5, Match(root, "HtmlTable", True, Layout(8)))
        Assert.Equal(5, Match(root, "HtmlTable", True, enclosed))
    End Sub

    <Fact>
    Public Sub CanExecuteExpression_RefusesUnknownTextsAndOtherLayouts()
        Dim root As System.Activities.XamlIntegration.ICompiledExpressionRoot = CreateRoot()
        Dim wrongName As System.Collections.Generic.List(Of System.Activities.LocationReference) = Layout(8)
        wrongName(3) = New System.Activities.LocationReference("in_Receiver", GetType(String))
        Dim wrongType As System.Collections.Generic.List(Of System.Activities.LocationReference) = Layout(8)
        ' One layout renames slot 3 and the other retypes slot 4 to Object; both must be refused.
        wrongType(4) = New System.Activities.LocationReference("in_ProcessName", GetType(Object))

        Assert.Equal(-1, Match(root, "in_Unknown", False, Layout(8)))
        ' HtmlTable is not among the first seven slots, so it cannot match in the outer scope.
        Assert.Equal(-1, Match(root, "HtmlTable", True, Layout(7)))
        Assert.Equal(-1, Match(root, "HtmlTable", True, wrongName))
        Assert.Equal(-1, Match(root, "HtmlTable", True, wrongType))
    End Sub

    <Fact>
    Public Sub InvokeExpression_ReadsAndWritesTheGivenLocations()
        Dim root As System.Activities.XamlIntegration.ICompiledExpressionRoot = CreateRoot()
        ' Aligned with Layout(8): the out slots start as Nothing, and the HtmlTable slot already
        ' holds the line-break form, as the inner scope's default would have made it.
        Dim values As System.Collections.Generic.List(Of System.Activities.Location) = Locations(Nothing, "<table/>", Nothing, "Jens Hansen", "Fakturaflow", "Bogført.", Nothing, "<br><table/>")
        ' A host matches an expression before invoking it, which lays out its context class: 4
        ' shares the read-only class with 6, and 7 has the writable one.
        Assert.Equal(4, Match(root, TableText, False, Layout(8)))
        Assert.Equal(7, Match(root, "out_SuccessBody", True, Layout(8)))

        Assert.Equal(SuccessBody("Fakturaflow", "Jens Hansen", "Bogført.", "<br><table/>"), CStr(root.InvokeExpression(6, values)))
        ' The location that id 7 hands back writes into values(0), the out_SuccessBody slot, so
        ' the reference form is bound to the list it was given.
        DirectCast(root.InvokeExpression(7, values), System.Activities.Location(Of String)).Value = "written"
        Assert.Equal("written", CStr(values(0).Value))
        ' The success body reads the HtmlTable variable, not in_HtmlTable.
        Assert.Equal({"in_ProcessName", "in_ReceiverName", "in_SuccessMessage", "HtmlTable"}, root.GetRequiredLocations(6))
    End Sub

    <Fact>
    Public Sub UnknownId_GivesNothing()
        Dim root As System.Activities.XamlIntegration.ICompiledExpressionRoot = CreateRoot()

        ' Id 13 is not one the root knows, and both calls are expected to give Nothing rather than
        ' throw; the eight empty strings fill the inner layout.
        Assert.Null(root.InvokeExpression(13, Locations(New String(7) {})))
        Assert.Null(root.GetExpressionTreeForExpression(13, Layout(8)))
    End Sub

    <Fact>
    Public Sub ExpressionTrees_ComputeWhatInvokeExpressionGives()
        Dim root As System.Activities.XamlIntegration.ICompiledExpressionRoot = CreateRoot()
        Assert.Equal(1, Match(root, "System.Environment.CurrentDirectory", False, Layout(7)))
        Assert.Equal(4, Match(root, TableText, False, Layout(8)))

        Dim assemblyFolder As String = System.IO.Path.GetDirectoryName(GetType(Global.MailbodyGeneratorLegacy.MailbodyGeneratorLegacy).Assembly.Location)
        ' With all seven slots Nothing, the folder can only come from the expression itself, not
        ' from any input.
        Assert.Equal(assemblyFolder, CStr(RunTree(root, 2, Layout(7), Locations(New String(6) {}))))

        ' Both table cases run, so the empty-string branch of the condition is checked as well as
        ' the other branch.
        For Each table As String In {"", "<table/>"}
            Dim values As System.Collections.Generic.List(Of System.Activities.Location) = Locations(Nothing, table, Nothing, "Jens Hansen", "Fakturaflow", "Bogført.", Nothing, "<br>" & table)
            Assert.Equal(If(table = "", "", "<br>" & table), CStr(RunTree(root, 4, Layout(8), values)))
            For Each expressionId As Integer In {6, 8}
                ' Ids 6 and 8 must give the same string whether they run through InvokeExpression
                ' or through their rewritten tree.
                Assert.Equal(CStr(root.InvokeExpression(expressionId, values)), CStr(RunTree(root, expressionId, Layout(8), values)))
            Next
        Next
    End Sub

    ' Compiles the rewritten tree of the id and runs it against an activity context over the values.
    Private Shared Function RunTree(ByVal root As System.Activities.XamlIntegration.ICompiledExpressionRoot, ByVal expressionId As Integer, ByVal references As System.Collections.Generic.List(Of System.Activities.LocationReference), ByVal values As System.Collections.Generic.List(Of System.Activities.Location)) As Object
        ' The rewritten tree is a lambda over one ActivityContext, which reads each variable by
        ' the last reference with its name; an id without a tree gives Nothing, and the call then
        ' fails.
        Dim tree As System.Linq.Expressions.LambdaExpression = DirectCast(root.GetExpressionTreeForExpression(expressionId, references), System.Linq.Expressions.LambdaExpression)
        Return tree.Compile().DynamicInvoke(New System.Activities.ActivityContext(references, values))
    End Function
End Class
End Namespace
