' The inventory and date lists that the search rests on
Public Class ListTests

    <Fact>
    Public Sub YearListsRunFromTheStartToTheEndYearSettings()
        ' Web.config: StartYearInCombo 3, EndYearInCombo 1 (the page's defaults are 5 and 5)
        Dim page As New PageClient("DocumentTypeID=0&RequestFormID=DocumentTemplate&LangID=2&StaffID=2&StaffRoleID=2&InvenID=1")
        Dim years As String() = {"-1"}.Concat(Enumerable.Range(Date.Today.Year - 3, 5).Select(Function(y) y.ToString())).ToArray()
        Assert.Equal(years, page.Options("RdoFromDate_DdlYear"))
        Assert.Equal(years, page.Options("RdoToDate_DdlYear"))
    End Sub

    <Fact>
    Public Sub ARoleWithNoInventoriesForTheTypeGetsTheInventoryView()
        Dim page As New PageClient("DocumentTypeID=0&RequestFormID=DocumentTemplate&LangID=2&StaffID=2&StaffRoleID=3&InvenID=1")
        Assert.Equal({"1", "2", "3"}, page.Options("ddlInv"))
        Assert.Equal("1", page.Selected("ddlInv"))
    End Sub

End Class
