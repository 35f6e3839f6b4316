''' <summary>
''' An empty class: it declares no fields, methods or report logic.
''' </summary>
Public Class RptSchedulesPerPatient


End Class
