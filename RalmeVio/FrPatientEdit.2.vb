Partial Public Class FrPatientEdit
    Inherits bsFormRf


End Class
