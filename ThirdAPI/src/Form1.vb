''' <summary>
''' Holds no members or logic, since the class body is empty.
''' </summary>
Public Class Form1


End Class
