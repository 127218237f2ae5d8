Namespace Example
''' <summary>
''' Plays the workflow's host: invokes it with the inputs given on the command line and prints
''' out_SuccessBody, then out_ExceptionBody, each on a line of its own.
''' </summary>
Public Module Program
    Public Function Main(ByVal args As String()) As Integer
        If (args.Length < 3) Then
            System.Console.Error.WriteLine("usage: ""<process name>"" ""<receiver name>"" ""<success message>"" [""<html table>""]")
            Return 2
        End If

        Dim inputs As New System.Collections.Generic.Dictionary(Of String, Object) From {
            {"in_ProcessName", args(0)},
            {"in_ReceiverName", args(1)},
            {"in_SuccessMessage", args(2)}}
        ' Left out, the workflow gets no table.
        If (args.Length > 3) Then
            inputs.Add("in_HtmlTable", args(3))
        End If

        Dim outputs As System.Collections.Generic.IDictionary(Of String, Object) = System.Activities.WorkflowInvoker.Invoke(New Global.MailbodyGeneratorLegacy.MailbodyGeneratorLegacy(), inputs)
        System.Console.WriteLine(outputs("out_SuccessBody"))
        System.Console.WriteLine(outputs("out_ExceptionBody"))
        Return 0
    End Function
End Module
End Namespace
