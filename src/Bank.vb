Namespace Pelravia.Bank

    Public Class BankUser
        Public Property UserId As Integer
    End Class

    Public Class AdDataAccessComponent
        'Runs the SQL on the connection string of that name in web.config.
        Public Shared Function [Select](ByVal sql As String, ByVal connectionStringName As String) As DataSet
            Dim result As New DataSet()
            ' An unknown name leaves the lookup Nothing, so this throws before connecting; the
            ' Using blocks dispose both objects even if Fill throws.
            Using connection As New SqlConnection(ConfigurationManager.ConnectionStrings(connectionStringName).ConnectionString)
                Using adapter As New SqlDataAdapter(sql, connection)
                    ' Fill opens and closes the connection itself, adding one table per result
                    ' set.
                    adapter.Fill(result)
                End Using
            End Using
            Return result
        End Function
    End Class
End Namespace
