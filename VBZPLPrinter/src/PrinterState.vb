''' <summary>
''' State that DemoPrinter keeps beside its native handle. Nothing reads or writes it yet, so it
''' holds no members.
''' </summary>
Public Class PrinterState
End Class
