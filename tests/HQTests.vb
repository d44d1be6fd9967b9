' A branch opening a request document reads the templates from HQ
Public Class HQTests

    Const BranchRequest As String = "Action=5&RequestFormID=RequestDocument&LangID=2&StaffID=2&StaffRoleID=2&InvenID=2&DocumentTypeID="
    Const ShopDatabase As String = "Server=127.0.0.1;Database=inventory;Uid=inventory;Pwd=inventory"

    <Fact>
    Public Sub BranchReadsTheTemplatesOfAnOnlineRequestTypeFromHQAndOfAnOfflineOneFromTheDBNameSetting()
        ' 17 works online: shop 1's record names inventory_hq; 1002 does not: DBName names this shop's database
        Assert.Equal({"HQ-RQ-01", "HQ-RQ-02"}, New PageClient(BranchRequest & "17").Codes())
        Assert.Equal({"TR-201"}, New PageClient(BranchRequest & "1002").Codes())
    End Sub

    <Fact>
    Public Sub EachBranchRequestGivesItsHQConnectionBack()
        For i As Integer = 1 To 3
            Call New PageClient(BranchRequest & "17").Codes()
        Next
        Using objCnn As New MySqlConnection(ShopDatabase)
            objCnn.Open()
            ' a closed connection waits in the pool for the next request; one left open stays beside it
            Assert.InRange(CInt(New MySqlCommand("SELECT COUNT(*) FROM information_schema.PROCESSLIST WHERE DB = 'inventory_hq'", objCnn).ExecuteScalar()), 0, 1)
        End Using
    End Sub

    <Fact>
    Public Sub WhenHQCantBeReachedThePageSaysSoAndListsNothing()
        Using objCnn As New MySqlConnection(ShopDatabase)
            objCnn.Open()
            Call New MySqlCommand("UPDATE shopconnection SET DatabaseName = 'no_such_db' WHERE ShopID = 1", objCnn).ExecuteNonQuery()
            Try
                Dim page As New PageClient(BranchRequest & "17")
                Assert.Contains("no_such_db", page.Text("msgError"))
                Assert.Equal("Found 0  record(s) ", page.Text("resultRecord"))
            Finally
                Call New MySqlCommand("UPDATE shopconnection SET DatabaseName = 'inventory_hq' WHERE ShopID = 1", objCnn).ExecuteNonQuery()
            End Try
        End Using
    End Sub

End Class
