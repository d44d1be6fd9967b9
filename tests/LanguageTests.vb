' The page's texts in the language it is opened in
Public Class LanguageTests

    ''' <summary>
    ''' Opens the page in add/reduce mode in one language and checks the search button, the fourteen
    ''' label texts in the order of the IDs below, and the texts of the add/reduce kind list.
    ''' </summary>
    Private Shared Sub AssertTexts(ByVal langID As Integer, ByVal button As String, ByVal labels As String(), ByVal addReduceItems As String())
        Dim page As New PageClient("DocumentTypeID=0&IsFromAddReduceDoc=1&RequestFormID=DocumentTemplate&StaffID=2&StaffRoleID=2&InvenID=1&LangID=" & langID)
        Assert.Contains("value=""" & button & """ id=""btnsearchdoc""", page.Html)
        Assert.Equal(labels, {"LbInv", "Lb9", "Lb10", "LbDocumentType", "msgResponse", "lh1", "lh2", "lh3", "lh4", "lh5", "lh6", "lh7", "lblAddReduceDoc", "lblAddReduceDocumentType"}.Select(Function(id) page.Text(id)))
        ' The fifth cell of the first result row is a link whose text must equal the lh5 header,
        ' so both come from the same language.
        Assert.Equal(page.Text("lh5"), page.Rows()(0)(4))
        ' True asks for the item texts rather than their values; the page lists the reducing kind
        ' before the adding kind.
        Assert.Equal(addReduceItems, page.Options("ddlAddReduceDocument", True))
    End Sub

    <Fact>
    Public Sub OpenedInEnglishOrThaiThePageShowsThatLanguage()
        AssertTexts(2, "Search", {"Inventory", "From Date", "To Date", "Document Type", "Search Document Template", "Template Code", "Template Name", "Status", "Note", "Apply To Shop", "From Date", "To Date", "Document Type", "Document"},
                    {"Reduce Stock Document", "Add Stock Document"})
        AssertTexts(1, "ค้นหา", {"คลังสินค้า", "จากวันที่", "ถึงวันที่", "ประเภทเอกสาร", "ค้นหาเทมเพลทเอกสาร", "รหัสเทมเพลท", "ชื่อเทมเพลท", "สถานะ", "หมายเหตุ", "ใช้กับร้าน", "จากวันที่", "ถึงวันที่", "ประเภทเอกสาร", "เอกสาร"},
                    {"ใบปรับลดสต๊อก", "ใบปรับเพิ่มสต๊อก"})
        ' without LangID, the page's default: Thai
        Assert.Equal("รหัสเทมเพลท", New PageClient("DocumentTypeID=0&RequestFormID=DocumentTemplate").Text("lh1"))
    End Sub

    <Fact>
    Public Sub GetLangTextFallsBackWhereTheListHasNoText()
        Dim texts As New List(Of pRoMiSeLanguage.Language_Data) From {New pRoMiSeLanguage.Language_Data, New pRoMiSeLanguage.Language_Data With {.Lang = "Search"}}
        ' Index 1 holds a text, so that text is returned. Index 0 exists but has no Lang, and 10
        ' is past the two items, so both give the fallback.
        Assert.Equal("Search", InventoryUtil.GetLangText(texts, 1, "ค้นหา"))
        Assert.Equal("เอกสาร", InventoryUtil.GetLangText(texts, 0, "เอกสาร"))
        Assert.Equal("เอกสาร", InventoryUtil.GetLangText(texts, 10, "เอกสาร"))
    End Sub

End Class
