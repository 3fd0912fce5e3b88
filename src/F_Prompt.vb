''' <summary>
''' Declares a class whose body here holds no members or logic.
''' </summary>
Public Class F_Prompt

End Class
