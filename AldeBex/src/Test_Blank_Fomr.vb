''' <summary>
''' Declares a public class whose body here defines no members or behavior.
''' </summary>
Public Class Test_Blank_Fomr

End Class
