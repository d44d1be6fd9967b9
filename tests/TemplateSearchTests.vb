' The page's searches on the sample rows of data.sql, and the rules they rest on
Public Class TemplateSearchTests

    ''' <summary>
    ''' Staff role 2 in inventory 1, in English; document type 0 opens the main screen with its own
    ''' type list.
    ''' </summary>
    Const MainScreen As String = "DocumentTypeID=0&RequestFormID=DocumentTemplate&LangID=2&StaffID=2&StaffRoleID=2&InvenID=1"

    ' Searches the main screen's page from fromDate to toDate; later fields override
    Private Shared Sub Search(ByVal page As PageClient, ByVal fromDate As Date, ByVal toDate As Date, ByVal ParamArray fields() As String)
        ' Sends both dates as day, month and year fields, then the extra fields, then the button
        ' click. PostBack assigns the fields in order, so an extra field with a date list's name
        ' replaces that part of the date.
        page.PostBack(PageClient.DateFields("RdoFromDate", fromDate).Concat(PageClient.DateFields("RdoToDate", toDate)).Concat(fields).Concat({"btnsearchdoc", "Search"}).ToArray())
    End Sub

    <Fact>
    Public Sub MainScreenListsTheTemplatesOfTheDefaultTypeAndInventoryFromTheFirstOfTheMonthToToday()
        Dim page As New PageClient(MainScreen)
        Assert.Equal({"1", "7", "8", "17", "1002"}, page.Options("ddlDocumentType"))
        Assert.Equal({"1", "2"}, page.Options("ddlInv"))
        ' The default range starts on the first of the current month and ends today.
        Assert.Equal("1", page.Selected("RdoFromDate_DdlDay"))
        Assert.Equal(Date.Today.Month.ToString(), page.Selected("RdoFromDate_DdlMonth"))
        Assert.Equal(Date.Today.Day.ToString(), page.Selected("RdoToDate_DdlDay"))
        Assert.Equal(Date.Today.Year.ToString(), page.Selected("RdoToDate_DdlYear"))
        Dim rows As List(Of String()) = page.Rows()
        ' The cells are ID, code, name, status text, link, start date as dd/MM/yyyy, "-" for no
        ' end date, and the note as decoded text.
        Assert.Equal({"1", "PO-001", "Weekly vegetables", "Active", "Apply To Shop", Date.Today.AddDays(-400).ToString("dd/MM/yyyy"), "-", "Every Monday"}, rows(0))
        Assert.Equal({"2", "PO-002", "Fruit & juice", "Inactive", "Apply To Shop", Date.Today.AddDays(-100).ToString("dd/MM/yyyy"), Date.Today.AddDays(30).ToString("dd/MM/yyyy"), "Summer <menu>"}, rows(1))
        Assert.Equal(2, rows.Count)
        Assert.Equal("Found 2  record(s) ", page.Text("resultRecord"))
    End Sub

    <Fact>
    Public Sub SearchByTypeInventoryAndDatesAndNoneForADateThatDoesNotExist()
        Dim page As New PageClient(MainScreen)
        Search(page, Date.Today.AddDays(-10), Date.Today, "ddlInv", "2")
        Assert.Equal({"PO-101"}, page.Codes())
        Search(page, Date.Today.AddDays(-10), Date.Today, "ddlDocumentType", "8", "ddlInv", "1")
        Assert.Equal({"RS-001", "RS-002"}, page.Codes())
        ' The day override turns 1 February into 31 February, which does not exist, so the page
        ' alerts and keeps the rows of the previous search.
        Search(page, New Date(Date.Today.Year, 2, 1), Date.Today, "RdoFromDate_DdlDay", "31", "ddlInv", "2")
        Assert.Contains("alert('!! ", page.Html)
        Assert.Equal({"RS-001", "RS-002"}, page.Codes())
    End Sub

    <Fact>
    Public Sub SearchTakesTheTemplatesWhoseDatesMeetTheRangeOnItsEdges()
        Dim page As New PageClient(MainScreen)
        ' From day -40 to day +20 four templates meet the range. Moving each end in by one day
        ' drops two of them, so PO-003 and PO-004 touch the range only on those edge days.
        Search(page, Date.Today.AddDays(-40), Date.Today.AddDays(20))
        Assert.Equal({"PO-003", "PO-002", "PO-001", "PO-004"}.OrderBy(Function(c) c), page.Codes().OrderBy(Function(c) c))
        Search(page, Date.Today.AddDays(-39), Date.Today.AddDays(19))
        Assert.Equal({"PO-001", "PO-002"}, page.Codes().OrderBy(Function(c) c))
    End Sub

    <Fact>
    Public Sub ADateListSetToNoDateLeavesThatEndOpen()
        Dim page As New PageClient(MainScreen)
        ' Setting only the year list to -1 opens the start and brings back PO-003, which ends on
        ' day -40. Below, setting the month list to -1 opens the end and brings back PO-004, which
        ' starts on day +20.
        Search(page, Date.Today.AddDays(-39), Date.Today.AddDays(19), "RdoFromDate_DdlYear", "-1")
        Assert.Equal({"PO-001", "PO-002", "PO-003"}, page.Codes().OrderBy(Function(c) c))
        Search(page, Date.Today.AddDays(-39), Date.Today.AddDays(19), "RdoToDate_DdlMonth", "-1")
        Assert.Equal({"PO-001", "PO-002", "PO-004"}, page.Codes().OrderBy(Function(c) c))
    End Sub

    <Fact>
    Public Sub FromInsideADocumentListsTheTemplatesOfItsTypeValidToday()
        ' Opened from a purchase order with Action 5, the type is fixed to 1: its row is hidden,
        ' its list is disabled, and only the templates valid today are listed.
        Dim page As New PageClient("DocumentTypeID=1&Action=5&RequestFormID=PurchaseOrder&LangID=2&StaffID=2&StaffRoleID=2&InvenID=1")
        Assert.Matches("id=""tbDocType"" style=""display:none;""", page.Html)
        Assert.Matches("<select name=""ddlDocumentType"" disabled=""disabled""", page.Html)
        Assert.Equal({"PO-001", "PO-002"}, page.Codes())
        Assert.Contains("href=""DocumentTemplate_EditMultiMaterials.aspx?Action=5&amp;requestFormID=PurchaseOrder&amp;DocumentID=1&amp;DocumentShopID=1&amp;vendorId=5&amp;NewDocFromTemplate=1&amp;", page.Html)
        ' With Action 2 the page writes a script that sends the opener back to the purchase order,
        ' and each row's link cell is empty.
        page = New PageClient("DocumentTypeID=1&Action=2&RequestFormID=PurchaseOrder&LangID=2&StaffID=2&StaffRoleID=2&InvenID=1")
        Assert.Contains("window.parent.opener.document.location.href='PurchaseOrder.aspx?&amp;Action=2&amp;", page.Html)
        Assert.Equal("", page.Rows()(0)(4))
    End Sub

    <Fact>
    Public Sub AddReduceModeListsTheDocumentTypesOfTheChosenKindAndTheTemplatesOfTheChosenType()
        Dim page As New PageClient("DocumentTypeID=8&IsFromAddReduceDoc=1&Action=2&RequestFormID=AdjustStock&LangID=2&StaffID=2&StaffRoleID=2&InvenID=1")
        Assert.Matches("id=""tbAddReduceDoc"" style=""display:;""", page.Html)
        ' Type 8 belongs to the reducing kind, value 2, whose types are 8 and 20.
        Assert.Equal({"2", "1"}, page.Options("ddlAddReduceDocument"))
        Assert.Equal({"8", "20"}, page.Options("ddlAddReduceDocumentType"))
        Assert.Equal({"RS-001", "RS-002"}, page.Codes())
        ' Setting __EVENTTARGET imitates the list's automatic postback. Switching to the adding
        ' kind lists types 7 and 19, and the templates shown are those of type 7.
        page.PostBack("__EVENTTARGET", "ddlAddReduceDocument", "ddlAddReduceDocument", "1")
        Assert.Equal({"7", "19"}, page.Options("ddlAddReduceDocumentType"))
        Assert.Equal({"AS-001"}, page.Codes())
        page.PostBack("__EVENTTARGET", "ddlAddReduceDocumentType", "ddlAddReduceDocumentType", "19")
        Assert.Empty(page.Codes())
        Assert.Equal("Found 0  record(s) ", page.Text("resultRecord"))
    End Sub

End Class
