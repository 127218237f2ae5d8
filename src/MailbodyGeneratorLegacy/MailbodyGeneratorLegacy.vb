Namespace MailbodyGeneratorLegacy
''' <summary>
''' The workflow that builds a process's Danish mail bodies: out_SuccessBody from the process and
''' receiver names, the success message and an optional HTML table, and out_ExceptionBody from the
''' names alone. Its expressions are evaluated by the compiled-expression root, which matches each
''' by the exact text carried here.
''' </summary>
Public Class MailbodyGeneratorLegacy
    Inherits System.Activities.Activity

    ' Declared in the order of the root's variable layout, slots 0 to 5.
    Public Property out_SuccessBody As System.Activities.OutArgument(Of String)

    Public Property in_HtmlTable As System.Activities.InArgument(Of String)

    Public Property out_ExceptionBody As System.Activities.OutArgument(Of String)

    Public Property in_ReceiverName As System.Activities.InArgument(Of String)

    Public Property in_ProcessName As System.Activities.InArgument(Of String)

    Public Property in_SuccessMessage As System.Activities.InArgument(Of String)

    Public Sub New()
        Me.Implementation = AddressOf Me.CreateImplementation
        System.Activities.XamlIntegration.CompiledExpressionInvoker.SetCompiledExpressionRootForImplementation(Me, New Global.MailbodyGeneratorLegacy.MailbodyGeneratorLegacy_Expressions(Me))
    End Sub

    Private Function CreateImplementation() As System.Activities.Activity
        ' The inner scope adds slot 7, HtmlTable, and builds both bodies.
        Dim bodies As New System.Activities.Statements.Sequence()
        bodies.Variables.Add(New System.Activities.Variable(Of String) With {.Name = "HtmlTable"})
        bodies.Activities.Add(CreateAssign("HtmlTable", "if(string.IsNullOrEmpty(in_HtmlTable),"""",""<br>"" + in_HtmlTable)"))
        bodies.Activities.Add(CreateAssign("out_SuccessBody", _
                ("""Vedrørende "" + in_ProcessName + ""<br><br>Kære "" + in_ReceiverName + ""<br><br>"" + in_SuccessMessage + ""<br>"" + HtmlTable " & _
                    "+  ""<br>Venlig hilsen<br>TALDAVIO<br><br><font size='2' color='black'><strong>*Denne e-mail er autogenereret" & _
                    " og kan ikke besvares. Oplever du fejl, eller har du spørgsmål til produktet, kan TALDAVIO support &" & _
                    " DevOps team kontaktes på mail: Support@helpdesk.example</strong></font>""")))
        bodies.Activities.Add(CreateAssign("out_ExceptionBody", _
                ("""Vedrørende "" + in_ProcessName + ""<br><br>Kære "" + in_ReceiverName + ""<br><br>Processen er fejlet me" & _
                    "d en ukendt fejl.<br><br>TALDAVIO's supportteam er underrettet, og kigger på fejlen hurtigst mu" & _
                    "ligt.<br><br>Venlig hilsen<br>TALDAVIO<br><br><font size='2' color='black'><strong>*Denne e-mail er aut" & _
                    "ogenereret og kan ikke besvares. Oplever du fejl, eller har du spørgsmål til produktet, kan" & _
                    " TALDAVIO support & DevOps team kontaktes på mail: Support@helpdesk.example</strong></font>""")))

        ' The outer scope adds slot 6, the caller's directory, and works in the assembly's folder
        ' while the bodies are built.
        Dim workflow As New System.Activities.Statements.Sequence()
        workflow.Variables.Add(New System.Activities.Variable(Of String) With {.Name = "____currentDirectory____", .Default = New Microsoft.VisualBasic.Activities.VisualBasicValue(Of String)("System.Environment.CurrentDirectory")})
        workflow.Activities.Add(CreateDirectoryChange("System.IO.Path.Combine(new System.IO.FileInfo(System.Type.GetType(""MailbodyGeneratorLegacy.MailbodyGeneratorLegacy, MailbodyGeneratorLegacy"").Assembly.Location).Directory.FullName, """".Replace(""\""C, System.IO.Path.DirectorySeparatorChar))"))
        workflow.Activities.Add(bodies)
        workflow.Activities.Add(CreateDirectoryChange("____currentDirectory____"))
        Return workflow
    End Function

    ' Sets the current directory to the text's value while the wrapper flag is True.
    Private Shared Function CreateDirectoryChange(ByVal directoryText As String) As System.Activities.Activity
        Return New System.Activities.Statements.If With {
            .Condition = New System.Activities.InArgument(Of Boolean)(New Microsoft.VisualBasic.Activities.VisualBasicValue(Of Boolean)("__MailbodyGeneratorLegacy.MailbodyGeneratorLegacy__.CompilationFlags.EnableCurrentDirectoryWrapper")),
            .Then = CreateAssign("System.Environment.CurrentDirectory", directoryText)}
    End Function

    Private Shared Function CreateAssign(ByVal toText As String, ByVal valueText As String) As System.Activities.Activity
        Return New System.Activities.Statements.Assign(Of String) With {
            .To = New System.Activities.OutArgument(Of String)(New Microsoft.VisualBasic.Activities.VisualBasicReference(Of String)(toText)),
            .Value = New System.Activities.InArgument(Of String)(New Microsoft.VisualBasic.Activities.VisualBasicValue(Of String)(valueText))}
    End Function
End Class
End Namespace
