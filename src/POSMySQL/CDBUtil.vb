Namespace POSMySQL.POSControl

    ' Opens the connections to the shop's databases with the settings of Web.config
    Public Class CDBUtil

        ' This shop's database: the DBServer and DBName settings
        Public Function EstablishConnection() As MySqlConnection
            Return EstablishConnection(ConfigurationManager.AppSettings("DBServer"), ConfigurationManager.AppSettings("DBName"))
        End Function

        Public Function EstablishConnection(ByVal server As String, ByVal dbName As String) As MySqlConnection
            Dim cnnString As New MySqlConnectionStringBuilder
            cnnString.Server = server
            cnnString.Database = dbName
            cnnString.UserID = ConfigurationManager.AppSettings("DBUser")
            cnnString.Password = ConfigurationManager.AppSettings("DBPassword")
            Dim objCnn As New MySqlConnection(cnnString.ConnectionString)
            objCnn.Open()
            Return objCnn
        End Function

    End Class

End Namespace
