''' <summary>
''' Declares IA_OK, a public integer constant equal to zero.
''' </summary>
Public Module modIaWeb
    Public Const IA_OK As Integer = 0
End Module
