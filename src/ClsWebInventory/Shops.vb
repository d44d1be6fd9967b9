Namespace ClsWebInventory

    Public Class Shops

        ' The server address and database name of the shop
        Public Shared Function GetIPConnection(ByVal objDB As POSMySQL.POSControl.CDBUtil, ByVal objCnn As MySqlConnection, ByVal shopID As Integer, ByRef strMessage As String) As List(Of IPConnection_Data)
            ' The list is returned even when the query fails, holding whatever rows were read
            ' before the error, possibly none. strMessage is set only on failure, so an empty list
            ' alone does not tell a failure from a shop with no record.
            Dim shopList As New List(Of IPConnection_Data)
            Try
                Dim objCmd As New MySqlCommand("SELECT IPConnection, DatabaseName FROM shopconnection WHERE ShopID = @ShopID", objCnn)
                objCmd.Parameters.AddWithValue("@ShopID", shopID)
                Using objReader As MySqlDataReader = objCmd.ExecuteReader()
                    While objReader.Read()
                        shopList.Add(New IPConnection_Data With {.IPConnection = objReader.GetString(0), .DatabaseName = objReader.GetString(1)})
                    End While
                End Using
            Catch ex As Exception
                strMessage = ex.Message
            End Try
            Return shopList
        End Function

        ''' <summary>
        ''' Sends one ICMP echo with a 1000 ms timeout. Any exception, such as a host name that
        ''' cannot be resolved, gives False, just as a failed reply does.
        ''' </summary>
        Public Shared Function PingHost(ByVal host As String) As Boolean
            Try
                Return New Ping().Send(host, 1000).Status = IPStatus.Success
            Catch ex As Exception
                Return False
            End Try
        End Function

        ' The inventories that may be viewed from the inventory
        Public Shared Function GetInventoryView(ByVal objDB As POSMySQL.POSControl.CDBUtil, ByVal objCnn As MySqlConnection, ByVal invID As Integer, ByVal staffRoleID As Integer) As List(Of Shop_Data)
            Dim shopList As New List(Of Shop_Data)
            ' Follows inventoryview from invID to the inventories it may view, joining
            ' productlevel for their names. An inventory with no view rows gives an empty list.
            Dim objCmd As New MySqlCommand("SELECT p.ProductLevelID, p.ProductLevelName FROM inventoryview v INNER JOIN productlevel p ON p.ProductLevelID = v.ViewProductLevelID WHERE v.ProductLevelID = @InvID ORDER BY p.ProductLevelID", objCnn)
            objCmd.Parameters.AddWithValue("@InvID", invID)
            Using objReader As MySqlDataReader = objCmd.ExecuteReader()
                While objReader.Read()
                    shopList.Add(New Shop_Data With {.ProductLevelID = objReader.GetInt32(0), .ProductLevelName = objReader.GetString(1)})
                End While
            End Using
            Return shopList
        End Function

        ' The items of the day, month and year lists; the item of value -1 is no date
        Public Class DropDownListDate

            ''' <summary>
            ''' Starts with the no-date item, then every year from yearsBack before the current year
            ''' to yearsAhead after it. With 3 and 1 the list is -1 then five years, and the current
            ''' year is the fourth.
            ''' </summary>
            Public Shared Function Year(ByVal langID As Integer, ByVal yearsBack As Integer, ByVal yearsAhead As Integer) As List(Of DropDownListDate_Data)
                Dim dateList As List(Of DropDownListDate_Data) = NoDate(langID)
                For y As Integer = Now.Year - yearsBack To Now.Year + yearsAhead
                    ' Text takes the year as plain digits through the implicit Integer-to-String
                    ' conversion, so it reads the same as Value.
                    dateList.Add(New DropDownListDate_Data With {.Value = y, .Text = y})
                Next
                Return dateList
            End Function

            Public Shared Function Month(ByVal langID As Integer) As List(Of DropDownListDate_Data)
                Dim dateList As List(Of DropDownListDate_Data) = NoDate(langID)
                ' langID 2 gives English month names; any other value gives Thai ones from the
                ' th-TH culture. Values stay 1 to 12 either way.
                Dim dateFormat As DateTimeFormatInfo = New CultureInfo(If(langID = 2, "en-US", "th-TH")).DateTimeFormat
                For m As Integer = 1 To 12
                    dateList.Add(New DropDownListDate_Data With {.Value = m, .Text = dateFormat.GetMonthName(m)})
                Next
                Return dateList
            End Function

            Public Shared Function Day(ByVal langID As Integer) As List(Of DropDownListDate_Data)
                Dim dateList As List(Of DropDownListDate_Data) = NoDate(langID)
                ' Days run 1 to 31 whatever month is picked, so a choice such as 31 with month 2
                ' names no real date; this list does not check that.
                For d As Integer = 1 To 31
                    dateList.Add(New DropDownListDate_Data With {.Value = d, .Text = d})
                Next
                Return dateList
            End Function

            ''' <summary>
            ''' Each call builds a new list, so the lists returned by Year, Month and Day never
            ''' share items.
            ''' </summary>
            Private Shared Function NoDate(ByVal langID As Integer) As List(Of DropDownListDate_Data)
                Return New List(Of DropDownListDate_Data) From {New DropDownListDate_Data With {.Value = -1, .Text = If(langID = 2, "-- None --", "-- ไม่ระบุ --")}}
            End Function

        End Class

    End Class

End Namespace
