Namespace POSInventoryPOROModule

    ' The inventory documents of a shop's database, in the staff's language
    Public Class POSInventoryPOROModule

        ''' <summary>
        ''' Set once by the constructor, together with langID, and used by every query here. The
        ''' module neither opens nor closes the connection, so it must already be open for the
        ''' readers to run.
        ''' </summary>
        Private objCnn As MySqlConnection
        Private langID As Integer

        Public Sub New(ByVal objDB As POSMySQL.POSControl.CDBUtil, ByVal objCnn As MySqlConnection, ByVal staffID As Integer, ByVal invID As Integer, ByVal langID As Integer)
            Me.objCnn = objCnn
            Me.langID = langID
        End Sub

        ' The inventories that the staff role may use for the document type
        Public Sub ListInventoryName(ByVal staffRoleID As Integer, ByVal documentTypeID As Integer, ByVal inventoryList As List(Of ListInventory_Data), ByRef strMessage As String)
            Try
                ' Lists only the inventories that staffroleinventory grants to this staff role for
                ' this document type, in ID order. Rows are appended to the caller's list, so any
                ' items it already held stay ahead of them.
                Dim objCmd As New MySqlCommand("SELECT p.ProductLevelID, p.ProductLevelName FROM staffroleinventory s INNER JOIN productlevel p ON p.ProductLevelID = s.ProductLevelID WHERE s.StaffRoleID = @StaffRoleID AND s.DocumentTypeID = @DocumentTypeID ORDER BY p.ProductLevelID", objCnn)
                objCmd.Parameters.AddWithValue("@StaffRoleID", staffRoleID)
                objCmd.Parameters.AddWithValue("@DocumentTypeID", documentTypeID)
                Using objReader As MySqlDataReader = objCmd.ExecuteReader()
                    While objReader.Read()
                        inventoryList.Add(New ListInventory_Data With {.InventoryID = objReader.GetInt32(0), .InventoryName = objReader.GetString(1)})
                    End While
                End Using
            Catch ex As Exception
                ' On failure the message goes to strMessage and the rows read so far stay in the
                ' list; on success strMessage is left untouched.
                strMessage = ex.Message
            End Try
        End Sub

        ' The templates of the document type and inventory whose dates meet the range fromDate to toDate;
        ' a date of Nothing leaves that end open, and a template without an end date has ToDate Nothing
        Public Function Template_SearchTemplate(ByVal documentTypeID As Integer, ByVal fromDate As Date, ByVal toDate As Date, ByVal inventoryID As Integer, ByVal perPage As Integer) As List(Of SearchTemplateResult_Data)
            Dim templateList As New List(Of SearchTemplateResult_Data)
            ' Two ranges meet when the template starts no later than the search's end and ends no
            ' earlier than its start. Both comparisons are inclusive, so a template ending on the
            ' search's first day is still found. A NULL ToDate counts as never ending, and ties on
            ' FromDate are ordered by TemplateID.
            Dim objCmd As New MySqlCommand("SELECT TemplateID, ShopID, VendorID, TemplateCode, TemplateName, TemplateStatus, FromDate, ToDate, TemplateNote FROM documenttemplate " &
                "WHERE DocumentTypeID = @DocumentTypeID AND InventoryID = @InventoryID AND (@ToDate IS NULL OR FromDate <= @ToDate) " &
                "AND (@FromDate IS NULL OR ToDate IS NULL OR ToDate >= @FromDate) ORDER BY FromDate, TemplateID", objCnn)
            objCmd.Parameters.AddWithValue("@DocumentTypeID", documentTypeID)
            objCmd.Parameters.AddWithValue("@InventoryID", inventoryID)
            ' In VB a Date equals Nothing when it is Date.MinValue, so that value, not a real
            ' date, is sent as NULL and opens that end of the range.
            objCmd.Parameters.AddWithValue("@FromDate", If(fromDate = Nothing, DBNull.Value, CObj(fromDate)))
            objCmd.Parameters.AddWithValue("@ToDate", If(toDate = Nothing, DBNull.Value, CObj(toDate)))
            Using objReader As MySqlDataReader = objCmd.ExecuteReader()
                While objReader.Read()
                    ' Inside If, Nothing becomes a Date, so a NULL end date arrives as
                    ' Date.MinValue, the same value the parameters treat as open.
                    templateList.Add(New SearchTemplateResult_Data With {.TemplateID = objReader.GetInt32(0), .TemplateShopID = objReader.GetInt32(1),
                        .VendorID = objReader.GetInt32(2), .TemplateCode = objReader.GetString(3), .TemplateName = objReader.GetString(4),
                        .TemplateStatus = objReader.GetInt32(5), .FromDate = objReader.GetDateTime(6),
                        .ToDate = If(objReader.IsDBNull(7), Nothing, objReader.GetDateTime(7)), .TemplateNote = objReader.GetString(8)})
                End While
            End Using
            Return templateList
        End Function

        Public Sub AddReduce_ListAddDocumentType(ByVal inventoryDoc As Document_Data, ByVal documentList As List(Of AddReduceDocumentType_Data), ByRef totalSearchResult As String)
            ' Fills documentList with the types whose AddReduceType is 1 and sets
            ' totalSearchResult to the list's count.
            ListAddReduceDocumentType(ClsWebInventory.Documents.AddReduceDocType.AddStock, documentList, totalSearchResult)
        End Sub

        Public Sub AddReduce_ListReduceDocumentType(ByVal inventoryDoc As Document_Data, ByVal documentList As List(Of AddReduceDocumentType_Data), ByRef totalSearchResult As String)
            ' The same, with ReduceStock, value 2.
            ListAddReduceDocumentType(ClsWebInventory.Documents.AddReduceDocType.ReduceStock, documentList, totalSearchResult)
        End Sub

        ' The document types that add, or reduce, stock, named in the module's language
        Private Sub ListAddReduceDocumentType(ByVal docType As ClsWebInventory.Documents.AddReduceDocType, ByVal documentList As List(Of AddReduceDocumentType_Data), ByRef totalSearchResult As String)
            ' As in GetDocumentTemplateSetting, langID 2 picks the English name column and any
            ' other value the Thai one; here langID comes from the constructor.
            Dim objCmd As New MySqlCommand("SELECT DocumentTypeID, IF(@LangID = 2, DocumentTypeNameEN, DocumentTypeName) FROM documenttype WHERE AddReduceType = @AddReduceType ORDER BY DocumentTypeID", objCnn)
            objCmd.Parameters.AddWithValue("@LangID", langID)
            objCmd.Parameters.AddWithValue("@AddReduceType", CInt(docType))
            Using objReader As MySqlDataReader = objCmd.ExecuteReader()
                While objReader.Read()
                    documentList.Add(New AddReduceDocumentType_Data With {.DocumentTypeID = objReader.GetInt32(0), .DocumentTypeName = objReader.GetString(1)})
                End While
            End Using
            ' Counts the whole list, including any items the caller added beforehand, and stores
            ' the number as text through implicit conversion.
            totalSearchResult = documentList.Count
        End Sub

    End Class

End Namespace
