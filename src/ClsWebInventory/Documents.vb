Namespace ClsWebInventory

    Public Class Documents

        ''' <summary>
        ''' These values match the documenttype.AddReduceType column. ListAddReduceDocumentType
        ''' sends them as integers, so 1 picks the stock-adding types and 2 the stock-reducing ones.
        ''' </summary>
        Public Enum AddReduceDocType
            AddStock = 1
            ReduceStock = 2
        End Enum

        ' The document types that have templates, named in the language
        Public Shared Function GetDocumentTemplateSetting(ByVal objDB As POSMySQL.POSControl.CDBUtil, ByVal objCnn As MySqlConnection, ByVal langID As Integer) As List(Of DocumentTemplateSetting_Data)
            Dim documentList As New List(Of DocumentTemplateSetting_Data)
            ' Only langID 2 selects the English name column; any other value, Thai included, gets
            ' DocumentTypeName. Rows come back in ID order.
            Dim objCmd As New MySqlCommand("SELECT DocumentTypeID, IF(@LangID = 2, DocumentTypeNameEN, DocumentTypeName) FROM documenttype WHERE HasTemplate = 1 ORDER BY DocumentTypeID", objCnn)
            objCmd.Parameters.AddWithValue("@LangID", langID)
            Using objReader As MySqlDataReader = objCmd.ExecuteReader()
                While objReader.Read()
                    documentList.Add(New DocumentTemplateSetting_Data With {.DocumentTypeID = objReader.GetInt32(0), .DocumentTypeName = objReader.GetString(1)})
                End While
            End Using
            Return documentList
        End Function

        ' 1 when the request document type works online with HQ, else 0
        Public Shared Function CheckRequestOnlineMode(ByVal objDB As POSMySQL.POSControl.CDBUtil, ByVal objCnn As MySqlConnection, ByVal documentTypeID As Integer) As Integer
            Dim objCmd As New MySqlCommand("SELECT RequestOnlineMode FROM documenttype WHERE DocumentTypeID = @DocumentTypeID", objCnn)
            objCmd.Parameters.AddWithValue("@DocumentTypeID", documentTypeID)
            ' ExecuteScalar reads the first column of the first row. A stored 1 gives 1 and
            ' another number gives 0; with no row, CInt turns Nothing into 0.
            If CInt(objCmd.ExecuteScalar()) = 1 Then Return 1
            Return 0
        End Function

        ' The statuses of a template, named in the language
        Public Shared Function Status(ByVal langID As Integer) As List(Of ListItem_Data)
            ' Value 0 is inactive and 1 is active, in that order; the text is English for langID 2
            ' and Thai otherwise.
            Dim statusList As New List(Of ListItem_Data)
            statusList.Add(New ListItem_Data With {.Value = 0, .Text = If(langID = 2, "Inactive", "ไม่ใช้งาน")})
            statusList.Add(New ListItem_Data With {.Value = 1, .Text = If(langID = 2, "Active", "ใช้งาน")})
            Return statusList
        End Function

    End Class

End Namespace
