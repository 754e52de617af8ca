' The base class and interface that clsExport_CSV_Wolf names; no caller uses a member of either.
Public MustInherit Class clsExport_Basis
End Class

Public Interface iExport
End Interface
