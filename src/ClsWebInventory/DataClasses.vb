Namespace ClsWebInventory

    Public Class DocumentTemplate_Data
    End Class

    ''' <summary>
    ''' One document type that has templates, as GetDocumentTemplateSetting reads it: its ID and its
    ''' name in the requested language.
    ''' </summary>
    Public Class DocumentTemplateSetting_Data
        Public Property DocumentTypeID As Integer
        Public Property DocumentTypeName As String
    End Class

    Public Class ListItem_Data
        Public Property Value As Integer
        Public Property Text As String
    End Class

    ''' <summary>
    ''' A day, month or year item: Value -1 means no date, otherwise it is the day, month number or
    ''' year.
    ''' </summary>
    Public Class DropDownListDate_Data
        Public Property Value As Integer
        Public Property Text As String
    End Class

    Public Class IPConnection_Data
        Public Property IPConnection As String
        Public Property DatabaseName As String
    End Class

    Public Class Shop_Data
        Public Property ProductLevelID As Integer
        Public Property ProductLevelName As String
    End Class

End Namespace
