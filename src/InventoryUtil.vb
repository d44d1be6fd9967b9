Public Class InventoryUtil

    ' Text textID of the language list, or the fallback where the list has none
    Public Shared Function GetLangText(ByVal listLangData As List(Of pRoMiSeLanguage.Language_Data), ByVal textID As Integer, ByVal fallback As String) As String
        If textID < listLangData.Count AndAlso Not String.IsNullOrEmpty(listLangData(textID).Lang) Then
            Return listLangData(textID).Lang
        End If
        Return fallback
    End Function

End Class
