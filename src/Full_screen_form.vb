''' <summary>
''' The class body is empty, so it adds no fields, methods or events of its own.
''' </summary>
Public Class Full_screen_form

End Class
