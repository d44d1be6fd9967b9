Namespace POSInventoryPOROModule

    Public Class Document_Data
    End Class

    ''' <summary>
    ''' One inventory offered for a document type: the productlevel ID and name that
    ''' ListInventoryName reads.
    ''' </summary>
    Public Class ListInventory_Data
        Public Property InventoryID As Integer
        Public Property InventoryName As String
    End Class

    Public Class AddReduceDocumentType_Data
        Public Property DocumentTypeID As Integer
        Public Property DocumentTypeName As String
    End Class

    ''' <summary>
    ''' One documenttemplate row from Template_SearchTemplate. TemplateShopID holds the row's
    ''' ShopID, and ToDate is Date.MinValue when the template has no end date.
    ''' </summary>
    Public Class SearchTemplateResult_Data
        Public Property TemplateID As Integer
        Public Property TemplateShopID As Integer
        Public Property VendorID As Integer
        Public Property TemplateCode As String
        Public Property TemplateName As String
        Public Property TemplateStatus As Integer
        Public Property FromDate As Date
        Public Property ToDate As Date
        Public Property TemplateNote As String
    End Class

End Namespace
