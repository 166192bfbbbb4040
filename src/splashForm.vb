''' <summary>
''' Declares a class with no members; the tests expect none of its instances open once mainForm is
''' shown.
''' </summary>
Public Class splashForm

End Class
