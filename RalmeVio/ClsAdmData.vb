' Two bsDbfDataset subclasses that differ only in the name string passed to the base constructor.
Imports MySql.Data.MySqlClient

Public Class bsDbfDatasetAdmTypes
  Inherits bsDbfDataset
  Sub New()
    MyBase.New("ADMTYPES")
  End Sub

End Class
Public Class bsDbfDatasetAdmHR
  Inherits bsDbfDataset
  Sub New()
    MyBase.New("ADMHR")
  End Sub
End Class
