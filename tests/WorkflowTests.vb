Namespace Tests
''' <summary>
''' The workflow run as its host runs it. One class, so no two runs change the current
''' directory at once.
''' </summary>
Public Class WorkflowTests
    Private Const Table As String = "<table><tr><td>42</td></tr></table>"

    ' A table of Nothing is left out of the inputs.
    Private Shared Function Run(ByVal htmlTable As String) As System.Collections.Generic.IDictionary(Of String, Object)
        ' WorkflowInvoker throws for any key that is not an In argument, so these keys must match
        ' the workflow's argument names exactly.
        Dim inputs As New System.Collections.Generic.Dictionary(Of String, Object) From {
            {"in_ProcessName", "Fakturaflow"},
            {"in_ReceiverName", "Jens Hansen"},
            {"in_SuccessMessage", "Alle fakturaer er bogført."}}
        If (htmlTable IsNot Nothing) Then
            ' Left out, in_HtmlTable keeps the Nothing that its new location starts with.
            inputs.Add("in_HtmlTable", htmlTable)
        End If

        ' A new workflow for each run; the result holds only the Out arguments, keyed by name.
        Return System.Activities.WorkflowInvoker.Invoke(New Global.MailbodyGeneratorLegacy.MailbodyGeneratorLegacy(), inputs)
    End Function

    <Fact>
    Public Sub SuccessBody_PutsTheTableAfterTheMessage()
        Assert.Equal(SuccessBody("Fakturaflow", "Jens Hansen", "Alle fakturaer er bogført.", "<br>" & Table), CStr(Run(Table)("out_SuccessBody")))
    End Sub

    <Fact>
    Public Sub SuccessBody_WithoutTable_JoinsTheLineBreaksAroundIt()
        Dim expected As String = SuccessBody("Fakturaflow", "Jens Hansen", "Alle fakturaer er bogført.", "")
        Assert.Equal(expected, CStr(Run("")("out_SuccessBody")))
        ' Nothing and an empty table must give the same body.
        Assert.Equal(expected, CStr(Run(Nothing)("out_SuccessBody")))
    End Sub

    <Fact>
    Public Sub ExceptionBody_NamesTheProcessAndReceiverOnly()
        Dim failureBody As String = CStr(Run(Table)("out_ExceptionBody"))

        Assert.Equal(ExceptionBody("Fakturaflow", "Jens Hansen"), failureBody)
        Assert.DoesNotContain("bogført", failureBody)
        ' The table must not leak into the failure body.
        Assert.DoesNotContain(Table, failureBody)
    End Sub

    <Fact>
    Public Sub CurrentDirectory_IsTheCallersAgainAfterTheRun()
        Dim callers As String = System.Environment.CurrentDirectory
        Dim temporary As String = System.IO.Directory.CreateTempSubdirectory().FullName
        Try
            System.Environment.CurrentDirectory = temporary
            Run(Table)
            ' The workflow may change the current directory during the run, but the caller's
            ' directory must be back in place once Invoke returns.
            Assert.Equal(temporary, System.Environment.CurrentDirectory)
        Finally
            ' The caller's directory is restored before the delete, so the temporary folder is no
            ' longer current when it is removed; Finally does this even when the assertion fails.
            System.Environment.CurrentDirectory = callers
            System.IO.Directory.Delete(temporary)
        End Try
    End Sub
End Class
End Namespace
