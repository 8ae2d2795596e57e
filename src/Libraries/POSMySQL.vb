Imports MySql.Data.MySqlClient
Imports System.Configuration

Namespace POSMySQL.POSControl

    Public Class CDBUtil

        Public Function EstablishConnection() As MySqlConnection
            ' Reads the POSDB connection string from the application's configuration and returns
            ' the connection already open. Closing it is left to the caller.
            Dim objCnn As New MySqlConnection(ConfigurationManager.ConnectionStrings("POSDB").ConnectionString)
            objCnn.Open()
            Return objCnn
        End Function

        ' Runs strSQL with values bound in order to @p0, @p1, ...
        Public Function List(ByVal strSQL As String, ByVal objCnn As MySqlConnection, ByVal ParamArray values() As Object) As DataTable
            Dim objCmd As New MySqlCommand(strSQL, objCnn)
            Dim dtResult As New DataTable
            For i As Integer = 0 To values.Length - 1
                ' Names follow position, so List(sql, cnn, 9001, 1) binds @p0 to 9001 and @p1 to
                ' 1.
                objCmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Call New MySqlDataAdapter(objCmd).Fill(dtResult)
            Return dtResult
        End Function
    End Class
End Namespace
