' Declares one compile-time Boolean flag, switched on.
Namespace __MailbodyGeneratorLegacy.MailbodyGeneratorLegacy__
Public Module CompilationFlags
    ''' <summary>
    ''' Const values are inlined where used, so changing this needs recompiling callers.
    ''' </summary>
    Public Const EnableCurrentDirectoryWrapper As Boolean = True
End Module
End Namespace
