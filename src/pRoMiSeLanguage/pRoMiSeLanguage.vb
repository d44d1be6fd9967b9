Namespace pRoMiSeLanguage

    Public Class Language_Data
        Public Property Lang As String
    End Class

    Public Class pRoMiSeLanguage

        ' The texts of one form and type in one language from the language file at xmlPath:
        ' text n stands at position n of the list; textID -1 takes all the texts
        Public Shared Function ListLangInfo(ByVal formID As Integer, ByVal typeID As Integer, ByVal textID As Integer, ByVal langID As Integer, ByVal xmlPath As String) As List(Of Language_Data)
            Dim langList As New List(Of Language_Data)
            For Each form As XElement In XDocument.Load(xmlPath).Root.Elements("Form")
                If form.@FormID = formID And form.@TypeID = typeID Then
                    For Each text As XElement In form.Elements("Text")
                        Dim id As Integer = text.@ID
                        If textID = -1 Or textID = id Then
                            While langList.Count <= id
                                langList.Add(New Language_Data)
                            End While
                            langList(id).Lang = text.Attribute("Lang" & langID)?.Value
                        End If
                    Next
                End If
            Next
            Return langList
        End Function

    End Class

End Namespace
