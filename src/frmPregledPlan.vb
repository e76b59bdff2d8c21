''' <summary>
''' Form class with no fields, handlers or methods of its own.
''' </summary>
Public Class frmPregledPlan

End Class
