''' <summary>
''' Sets StrCon to a SQL Server connection string for the named database and current credentials.
''' </summary>
Public Class ClsConexion

    Public SQL_SERVIDOR As String


   Public Sub BDD_(ByVal BDD As String)
        StrCon = "Data Source=" & mi_Servidor & ";Initial Catalog=" & BDD & ";Persist Security Info=True;User ID=" & user & ";Password=" & pass & ";Connect Timeout=40"
    End Sub

End Class
