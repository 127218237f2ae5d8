Namespace Tests
''' <summary>
''' The mail bodies as the expressions must build them, written out once for every test.
''' </summary>
Friend Module MailBodies
    ''' <summary>
    ''' The fixed tail of both bodies; it starts with its own line break.
    ''' </summary>
    Friend Const Signoff As String = "<br>Venlig hilsen<br>TALDAVIO<br><br><font size='2' color='black'><strong>*Denne e-mail er autogenereret og kan ikke besvares. Oplever du fejl, eller har du spørgsmål til produktet, kan TALDAVIO support & DevOps team kontaktes på mail: Support@helpdesk.example</strong></font>"

    Friend Function SuccessBody(ByVal processName As String, ByVal receiverName As String, ByVal successMessage As String, ByVal htmlTable As String) As String
        ' The message is followed by a line break, then the table text as given, then Signoff,
        ' which opens with another break. An empty table therefore leaves two breaks side by side.
        Return "Vedrørende " & processName & "<br><br>Kære " & receiverName & "<br><br>" & successMessage & "<br>" & htmlTable & Signoff
    End Function

    Friend Function ExceptionBody(ByVal processName As String, ByVal receiverName As String) As String
        ' Only the process and receiver names go in, and the fixed failure text stands where the
        ' message and table would be.
        Return "Vedrørende " & processName & "<br><br>Kære " & receiverName & "<br><br>Processen er fejlet med en ukendt fejl.<br><br>TALDAVIO's supportteam er underrettet, og kigger på fejlen hurtigst muligt.<br>" & Signoff
    End Function
End Module
End Namespace
