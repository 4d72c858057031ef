''' <summary>
''' Declares a class with no fields, methods or handlers of its own.
''' </summary>
Public Class FrmSearchSimple

End Class
