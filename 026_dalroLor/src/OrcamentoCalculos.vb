''' <summary>
''' Captures a stack trace, with source file and line details, whenever an instance is created.
''' </summary>
Public Class OrcamentoCalculos

    Private _st As New Diagnostics.StackTrace(True)

End Class
