''' <summary>
''' Declares Dialog1, the form that each test counts and confirms through OK_Button.
''' </summary>
Public Class Dialog1

End Class
