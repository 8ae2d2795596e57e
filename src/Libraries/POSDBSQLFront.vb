Imports MySql.Data.MySqlClient
Imports POSMySQL.POSControl

Namespace POSDBSQLFront

    Public Module POSUtilSQL

        Public Function GetCultureStringFromLanguage(ByVal objDB As CDBUtil, ByVal objCnn As MySqlConnection, ByVal langID As Integer) As String
            ' Rows(0) throws when no Languages row has this LangID, so the ID must exist.
            Return objDB.List("SELECT CultureName FROM Languages WHERE LangID = @p0", objCnn, langID).Rows(0)("CultureName")
        End Function

        Public Function GetServerCurrentDateTime(ByVal objDB As CDBUtil, ByVal objCnn As MySqlConnection) As Date
            ' NOW() reads the database server's clock, not the web server's.
            Return objDB.List("SELECT NOW()", objCnn).Rows(0)(0)
        End Function
    End Module
End Namespace
