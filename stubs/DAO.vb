' Stand-in for the COM library DAO (Data Access Objects): UpgradeSupport creates a DBEngine, and
' nothing calls a member of it.
Namespace Global.DAO
    Public Class DBEngine
    End Class
End Namespace
