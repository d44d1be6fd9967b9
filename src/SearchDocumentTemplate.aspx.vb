Imports MySql.Data.MySqlClient
Imports System.Globalization
Imports pRoMiSeLanguage
Imports pRoMiSeLanguage.pRoMiSeLanguage
Imports POSMySQL.POSControl
Imports System.Text
Imports ClsWebInventory
Imports ClsWebInventory.Documents
Imports POSInventoryPOROModule
Imports System.Configuration


Partial Class Inventory_SearchDocumentTemplate
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Local database helper and its connection. Page_Load opens the connection first, because
    ''' every later step (document types, online mode, the inventory module) reads from it.
    ''' Page_Unload closes it.
    ''' </summary>
    Dim objDB As New CDBUtil
    Dim objCnn As New MySqlConnection
    Dim docData As DocumentTemplate_Data
    ''' <summary>
    ''' Inventory module that serves the inventory list, the template search and the add/reduce
    ''' document types. Page_Load binds it to either the local or the HQ connection, so ShopInfo,
    ''' ShowReport and LoadAddReduceDocumentTypeInCombo must run after that choice.
    ''' </summary>
    Dim objInv As POSInventoryPOROModule.POSInventoryPOROModule
    ''' <summary>
    ''' Used for the dd/MM/yyyy columns, so dates render the same whatever the thread culture is.
    ''' </summary>
    Dim invariantCulture As CultureInfo = CultureInfo.InvariantCulture
    Dim ListLangData As New List(Of Language_Data)
    ''' <summary>
    ''' Replaced by a numeric InvenID query value. A value of 1 takes the HQ branch of the module
    ''' selection in Page_Load, and ShopInfo preselects this value in ddlInv.
    ''' </summary>
    Dim InvId As Integer = 1
    Dim toInvID As Integer = 0
    Dim langID As Integer = 1
    Dim staffID As Integer = 2
    Dim staffRoleID As Integer = 2
    ''' <summary>
    ''' Year range bounds passed to DropDownListDate.Year. Page_Init sets them from app settings,
    ''' falling back to 5 when a setting is missing or not numeric.
    ''' </summary>
    Dim startYearInCombo As Integer
    Dim endYearInCombo As Integer

    ''' <summary>
    ''' Replaced by a numeric DocumentTypeID query value. When nonzero, ShowReport runs the narrow
    ''' search (today only, this type, type selector hidden). Zero gives the full date-range search
    ''' and the apply-to-shop column.
    ''' </summary>
    Dim DocumentTypeID As Integer = 17
    Dim DocumentShopID As Integer = 1
    Dim DocumentID As Integer = 0
    ''' <summary>
    ''' Query-string tail, always starting with "&amp;". Page_Load builds it and ShowReport appends
    ''' it to every link, so the target pages receive the same language, staff, inventory and mode
    ''' parameters.
    ''' </summary>
    Dim pms_url As String = ""
    ''' <summary>
    ''' Target page for picking a template. ShowReport builds it as the encoded RequestFormID plus
    ''' ".aspx?&amp;Action=" plus pms_url.
    ''' </summary>
    Dim url As String = ""
    ''' <summary>
    ''' Raw RequestFormID query value. Every place that puts it into a link URL-encodes it.
    ''' </summary>
    Dim requestFormID As String = ""
    Dim headHQOrBranch As Integer = 1
    ''' <summary>
    ''' 1 shows the add/reduce panel and makes ShowReport search with the type chosen in
    ''' ddlAddReduceDocumentType. 0 otherwise, including when the parameter is absent.
    ''' </summary>
    Dim isFromAddReduceDoc As Integer 'ใบปรับสต๊อก
    ''' <summary>
    ''' When nonzero and the caller is not DocumentTemplate, DocumentTypeID is left out of pms_url.
    ''' </summary>
    Dim displayCurrentStock As Integer
    ' HQ Configuration
    Dim IPServer As String = ""
    ''' <summary>
    ''' HQ database name and server. Both must be non-empty before Page_Load tries an HQ connection.
    ''' </summary>
    Dim DBName As String = ""
    ''' <summary>
    ''' HQ helper and connection, opened only on the branch side for types 17 and 1002. Page_Unload
    ''' closes the connection in every case; in all other cases it is the unopened instance created
    ''' here.
    ''' </summary>
    Dim objDBHQ As New CDBUtil
    Dim objCnnHQ As New MySqlConnection
    ''' <summary>
    ''' 1 takes the HQ address from the first IP connection record; any other value takes it from
    ''' the DBName and DBServer app settings.
    ''' </summary>
    Dim onlineMode As Integer = 1
    ''' <summary>
    ''' Set to False when the HQ ping fails or the connection throws. ShopInfo is then skipped and
    ''' ShowReport renders only an empty row.
    ''' </summary>
    Dim checkConHQ As Boolean = True
    ''' <summary>
    ''' Caption of the apply-to-shop link, filled by SetLanguage from language entry 11.
    ''' </summary>
    Dim txtApplyToShop As String = ""

    ''' <summary>
    ''' Runs before Page_Load, so the year bounds are ready when ShowYear and ShowDueYear build
    ''' their lists.
    ''' </summary>
    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        If IsNumeric(ConfigurationManager.AppSettings("StartYearInCombo")) Then startYearInCombo = ConfigurationManager.AppSettings("StartYearInCombo") Else startYearInCombo = 5
        If IsNumeric(ConfigurationManager.AppSettings("EndYearInCombo")) Then endYearInCombo = ConfigurationManager.AppSettings("EndYearInCombo") Else endYearInCombo = 5
    End Sub

    ''' <summary>
    ''' Steps run in this order: open the connection, read the query parameters, build pms_url, fill
    ''' the document types, apply the language, choose the inventory module, then (on the first
    ''' request only) fill the controls and run the first search. ddlDocumentType must hold items
    ''' before its SelectedValue decides the online mode and the module, and objInv must exist
    ''' before ShopInfo and ShowReport.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        objCnn = objDB.EstablishConnection()
        Dim strMessage As String = ""


        ' Each parameter replaces its default only when it is present and numeric; otherwise the
        ' field initializer value stays.
        If Request.QueryString("LangID") IsNot Nothing And IsNumeric(Request.QueryString("LangID")) Then langID = Request.QueryString("LangID")
        If Request.QueryString("StaffID") IsNot Nothing And IsNumeric(Request.QueryString("StaffID")) Then staffID = Request.QueryString("StaffID")
        If Request.QueryString("StaffRoleID") IsNot Nothing And IsNumeric(Request.QueryString("StaffRoleID")) Then staffRoleID = Request.QueryString("StaffRoleID")
        If Request.QueryString("DocumentTypeID") IsNot Nothing And IsNumeric(Request.QueryString("DocumentTypeID")) Then DocumentTypeID = Request.QueryString("DocumentTypeID")
        If Request.QueryString("InvenID") IsNot Nothing And IsNumeric(Request.QueryString("InvenID")) Then InvId = Request.QueryString("InvenID")

        requestFormID = Request.QueryString("RequestFormID")

        ' Only the raw InvenID is URL-encoded; the other three values are integers that have
        ' already been validated.
        pms_url = "&LangID=" & langID & "&StaffID=" & staffID & "&StaffRoleID=" & staffRoleID & "&InvenID=" & System.Web.HttpUtility.UrlEncode(Request.QueryString("InvenID"))

        If Request.QueryString("headHQOrBranch") IsNot Nothing Then
            ' Unlike the parameters above, headHQOrBranch, IsFromAddReduceDoc and
            ' DisplayCurrentStock are converted with CInt without an IsNumeric check, so a
            ' non-integer value raises.
            headHQOrBranch = CInt(Request.QueryString("headHQOrBranch"))
            pms_url &= "&headHQOrBranch=" & headHQOrBranch
        End If

        If Request.QueryString("IsFromAddReduceDoc") IsNot Nothing Then
            isFromAddReduceDoc = CInt(Request.QueryString("IsFromAddReduceDoc"))
            pms_url &= "&IsFromAddReduceDoc=" & isFromAddReduceDoc
        Else
            isFromAddReduceDoc = 0
        End If

        If Request.QueryString("DisplayCurrentStock") IsNot Nothing Then
            displayCurrentStock = CInt(Request.QueryString("DisplayCurrentStock"))
            pms_url &= "&DisplayCurrentStock=" & displayCurrentStock
        Else
            displayCurrentStock = 0
        End If

        docData = New DocumentTemplate_Data

        ' The type list is rebuilt only on the first request, so a postback keeps the user's
        ' selection.
        If Not Page.IsPostBack Then
            DocumentTypeInfo(langID)
        End If

        ' A caller that is the DocumentTemplate page gets the currently selected type. Other
        ' callers get the query type, unless DisplayCurrentStock is set, in which case no type is
        ' added.
        If Request.QueryString("RequestFormID") = "DocumentTemplate" Then
            pms_url &= "&DocumentTypeID=" & ddlDocumentType.SelectedValue
        Else
            If displayCurrentStock = 0 Then
                pms_url &= "&DocumentTypeID=" & DocumentTypeID
            End If
        End If

        ' RequestDocumentTypeID is passed through, encoded, only when it is numeric.
        If Request.QueryString("RequestDocumentTypeID") IsNot Nothing And IsNumeric(Request.QueryString("RequestDocumentTypeID")) Then
            pms_url &= "&RequestDocumentTypeID=" & System.Web.HttpUtility.UrlEncode(Request.QueryString("RequestDocumentTypeID"))
        End If

        Call SetLanguage()

        ' Only document types 17 and 1002 ask for their request online mode; every other type is
        ' treated as mode 0.
        If ddlDocumentType.SelectedValue = 17 Or ddlDocumentType.SelectedValue = 1002 Then
            onlineMode = ClsWebInventory.Documents.CheckRequestOnlineMode(objDB, objCnn, CInt(ddlDocumentType.SelectedValue))
        Else
            onlineMode = 0
        End If

        ' Types 17 and 1002 opened with an inventory other than 1 read templates from the HQ
        ' database. Everything else uses the local connection.
        Select Case ddlDocumentType.SelectedValue
            Case 17, 1002
                If InvId = 1 Then ' HQ Side
                    objInv = New POSInventoryPOROModule.POSInventoryPOROModule(objDB, objCnn, staffID, InvId, langID)
                Else ' Branch Side
                    Dim shopList As New List(Of ClsWebInventory.IPConnection_Data)
                    ' In online mode the first record supplies the HQ database and address, so
                    ' this list needs at least one entry.
                    shopList = ClsWebInventory.Shops.GetIPConnection(objDB, objCnn, 1, strMessage)
                    If onlineMode = 1 Then ' Online Mode
                        DBName = shopList(0).DatabaseName
                        IPServer = shopList(0).IPConnection
                    Else
                        DBName = System.Configuration.ConfigurationSettings.AppSettings("DBName")
                        IPServer = System.Configuration.ConfigurationSettings.AppSettings("DBServer")
                    End If
                    If DBName <> "" And IPServer <> "" Then
                        Try
                            ' The host is pinged first. When it cannot be reached, the page shows
                            ' a message and no module is built instead of attempting the
                            ' connection.
                            If ClsWebInventory.Shops.PingHost(IPServer) Then ' Connected to HQ
                                objCnnHQ = objDBHQ.EstablishConnection(IPServer, DBName)
                                objInv = New POSInventoryPOROModule.POSInventoryPOROModule(objDBHQ, objCnnHQ, staffID, InvId, langID)
                            Else ' can't connect to HQ , ประมวลผลการปรับยอดสต๊อกไม่ได้ เนื่องจากเอกสารการโอนจาก HQ อยู่ใน Mode Online ต้องเชื้อมต่อกับ HQ
                                msgError.Text = "ไม่สามารถโหลดเอกสารเทมเพลทการขอสินค้าได้ เนื่องจากเอกสารการขอสินค้าอยู่ใน Mode Online ต้องเชื้อมต่อกับสำนักงานใหญ่"
                                checkConHQ = False
                            End If

                        Catch ex As Exception
                            ' Any failure while pinging or connecting is shown as text and blocks
                            ' the HQ-dependent steps through checkConHQ.
                            msgError.Text = ex.Message
                            checkConHQ = False
                        End Try
                    End If
                End If
            Case Else
                objInv = New POSInventoryPOROModule.POSInventoryPOROModule(objDB, objCnn, staffID, InvId, langID)
        End Select


        ' On the first request the range defaults to the 1st of the current month through today.
        ' For example, on the 15th the range is day 1 to day 15 of this month and year. The search
        ' runs last because it reads ddlInv and all six date dropdowns.
        If Not Page.IsPostBack Then
            ' ShopInfo calls objInv, so it is skipped when HQ could not be reached.
            If checkConHQ Then Call ShopInfo()
            If isFromAddReduceDoc = 1 Then
                tbAddReduceDoc.Style.Add("display", "")
                LoadAddReduceTypeIntoCombo(langID)
                ' LoadAddReduceTypeIntoCombo inserts ReduceStock first, so the initial type list
                ' is the reduce-stock one. That call also runs ShowReport, so in this mode the
                ' first request searches twice.
                LoadAddReduceDocumentTypeInCombo(CInt(ddlAddReduceDocument.SelectedValue))
            Else
                tbAddReduceDoc.Style.Add("display", "none")
            End If
            ' Passing 0 loads every year; a nonzero year would load only that year.
            Call ShowYear(0)
            RdoFromDate_DdlYear.SelectedValue = Now.Year
            Call ShowDueYear()
            RdoToDate_DdlYear.SelectedValue = Now.Year
            Call ShowMonth(0)
            RdoFromDate_DdlMonth.SelectedValue = Now.Month
            Call ShowDueMonth()
            RdoToDate_DdlMonth.SelectedValue = Now.Month
            Call ShowDay(0)
            RdoFromDate_DdlDay.SelectedValue = 1
            Call ShowDueDay()
            RdoToDate_DdlDay.SelectedValue = Now.Day
            Call ShowReport()
        End If
    End Sub


    ''' <summary>
    ''' Loads captions from Resources\Language02.xml by section number and reads entries by list
    ''' position. Any failure, such as a missing file or a list too short for an index, is
    ''' swallowed, and every caption not yet assigned keeps its markup text.
    ''' </summary>
    Sub SetLanguage()
        Try
            Dim strFileName As String = "Language02.xml"
            Dim strAppPath As String = Request.PhysicalApplicationPath

            strAppPath &= "\Resources\"
            strAppPath &= strFileName

            ListLangData = ListLangInfo(10014, 1, -1, langID, strAppPath)

            btnsearchdoc.Text = ListLangData(1).Lang
            ListLangData = ListLangInfo(10014, 2, -1, langID, strAppPath)

            lh3.Text = ListLangData(1).Lang
            lh1.Text = ListLangData(2).Lang
            lh2.Text = ListLangData(3).Lang
            lh4.Text = ListLangData(4).Lang
            ' Entry 11 serves both as this header and as the apply-to-shop link caption.
            lh5.Text = ListLangData(11).Lang
            lh6.Text = ListLangData(9).Lang
            lh7.Text = ListLangData(10).Lang

            txtApplyToShop = ListLangData(11).Lang
            msgResponse.Text = ListLangData(5).Lang
            Lb9.Text = ListLangData(9).Lang
            Lb10.Text = ListLangData(10).Lang
            LbDocumentType.Text = ListLangData(6).Lang
            LbInv.Text = ListLangData(12).Lang

            ListLangData = ListLangInfo(10008, 2, -1, langID, strAppPath)
            ' Load Add Reduce Stock ML 
            lblAddReduceDoc.Text = InventoryUtil.GetLangText(ListLangData, 9, "ประเภทเอกสาร")
            lblAddReduceDocumentType.Text = InventoryUtil.GetLangText(ListLangData, 10, "เอกสาร")

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Runs at the end of every request and closes both connections, including the HQ one that was
    ''' never opened.
    ''' </summary>
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        objCnn.Close()
        objCnnHQ.Close()

    End Sub

    ''' <summary>
    ''' Fetches the full status list for the current language on each call, which happens once per
    ''' result row. It keeps the text of the last entry whose value matches, and returns an empty
    ''' string when none match.
    ''' </summary>
    Function ShowStatusName(ByVal statusID As Integer) As String
        Dim strStatusName As String = ""
        Dim statusList As List(Of ClsWebInventory.ListItem_Data)
        statusList = ClsWebInventory.Documents.Status(langID)
        If statusList.Count > 0 Then
            For i As Integer = 0 To statusList.Count - 1
                If statusList(i).Value = statusID Then
                    strStatusName = statusList(i).Text
                End If
            Next
        End If
        Return strStatusName
    End Function


    ''' <summary>
    ''' Rebuilds the type dropdown from the template settings, using each setting's type ID as the
    ''' item value. Because Items.Clear runs first, the Count check always passes.
    ''' </summary>
    Sub DocumentTypeInfo(ByVal LangID As Integer)
        Dim DocumentList As New List(Of ClsWebInventory.DocumentTemplateSetting_Data)
        DocumentList = ClsWebInventory.Documents.GetDocumentTemplateSetting(objDB, objCnn, LangID)
        ddlDocumentType.Items.Clear()
        If ddlDocumentType.Items.Count = 0 Then
            For r As Integer = 0 To DocumentList.Count - 1
                ddlDocumentType.Items.Insert(r, DocumentList(r).DocumentTypeName)
                ddlDocumentType.Items(r).Value = DocumentList(r).DocumentTypeID
            Next
        End If

        ' With Action 5 the query DocumentTypeID is preselected, so it must be one of the loaded
        ' values.
        If Request.QueryString("Action") = 5 Then
            ddlDocumentType.SelectedValue = Request.QueryString("DocumentTypeID")
        End If
    End Sub
    'ShowYear
    Sub ShowYear(ByVal selYear As Integer)
        ' Fills the from-year dropdown. selYear 0 adds every year. Any other value adds only the
        ' matching year, or nothing when it is absent.
        Dim ddlYear As ListItem
        RdoFromDate_DdlYear.Items.Clear()


        Dim listDDL_Date As List(Of ClsWebInventory.DropDownListDate_Data) = ClsWebInventory.Shops.DropDownListDate.Year(langID, startYearInCombo, endYearInCombo)
        If listDDL_Date.Count > 0 Then
            If selYear = 0 Then
                For r As Integer = 0 To listDDL_Date.Count - 1
                    ddlYear = New ListItem
                    ddlYear.Text = listDDL_Date(r).Text
                    ddlYear.Value = listDDL_Date(r).Value

                    RdoFromDate_DdlYear.Items.Add(ddlYear)
                Next
            Else
                For r As Integer = 0 To listDDL_Date.Count - 1
                    If selYear = listDDL_Date(r).Value Then
                        ddlYear = New ListItem
                        ddlYear.Text = listDDL_Date(r).Text
                        ddlYear.Value = listDDL_Date(r).Value

                        RdoFromDate_DdlYear.Items.Add(ddlYear)
                        Exit For
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' The to-year dropdown always gets the full year list.
    ''' </summary>
    Sub ShowDueYear()
        Dim ddlYear As ListItem
        RdoToDate_DdlYear.Items.Clear()
        Dim listDDL_Date As List(Of ClsWebInventory.DropDownListDate_Data) = ClsWebInventory.Shops.DropDownListDate.Year(langID, startYearInCombo, endYearInCombo)
        If listDDL_Date.Count > 0 Then
            For r As Integer = 0 To listDDL_Date.Count - 1
                ddlYear = New ListItem
                ddlYear.Text = listDDL_Date(r).Text
                ddlYear.Value = listDDL_Date(r).Value

                RdoToDate_DdlYear.Items.Add(ddlYear)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as ShowYear for the from-month dropdown.
    ''' </summary>
    Sub ShowMonth(ByVal selMonth As Integer)
        Dim ddlMonth As ListItem
        RdoFromDate_DdlMonth.Items.Clear()
        Dim listDDL_Date As List(Of ClsWebInventory.DropDownListDate_Data) = ClsWebInventory.Shops.DropDownListDate.Month(langID)
        If listDDL_Date.Count > 0 Then
            If selMonth = 0 Then
                For r As Integer = 0 To listDDL_Date.Count - 1
                    ddlMonth = New ListItem
                    ddlMonth.Text = listDDL_Date(r).Text
                    ddlMonth.Value = listDDL_Date(r).Value

                    RdoFromDate_DdlMonth.Items.Add(ddlMonth)
                Next
            Else
                For r As Integer = 0 To listDDL_Date.Count - 1
                    If selMonth = listDDL_Date(r).Value Then
                        ddlMonth = New ListItem
                        ddlMonth.Text = listDDL_Date(r).Text
                        ddlMonth.Value = listDDL_Date(r).Value

                        RdoFromDate_DdlMonth.Items.Add(ddlMonth)
                        Exit For
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' The to-month dropdown always gets all months.
    ''' </summary>
    Sub ShowDueMonth()
        Dim ddlMonth As ListItem
        RdoToDate_DdlMonth.Items.Clear()
        Dim listDDL_Date As List(Of ClsWebInventory.DropDownListDate_Data) = ClsWebInventory.Shops.DropDownListDate.Month(langID)
        If listDDL_Date.Count > 0 Then
            For r As Integer = 0 To listDDL_Date.Count - 1
                ddlMonth = New ListItem
                ddlMonth.Text = listDDL_Date(r).Text
                ddlMonth.Value = listDDL_Date(r).Value

                RdoToDate_DdlMonth.Items.Add(ddlMonth)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as ShowYear for the from-day dropdown.
    ''' </summary>
    Sub ShowDay(ByVal selDay As Integer)
        Dim ddlDay As ListItem
        RdoFromDate_DdlDay.Items.Clear()
        Dim listDDL_Date As List(Of ClsWebInventory.DropDownListDate_Data) = ClsWebInventory.Shops.DropDownListDate.Day(langID)
        If listDDL_Date.Count > 0 Then
            If selDay = 0 Then
                For r As Integer = 0 To listDDL_Date.Count - 1
                    ddlDay = New ListItem
                    ddlDay.Text = listDDL_Date(r).Text
                    ddlDay.Value = listDDL_Date(r).Value

                    RdoFromDate_DdlDay.Items.Add(ddlDay)
                Next
            Else
                For r As Integer = 0 To listDDL_Date.Count - 1
                    If selDay = listDDL_Date(r).Value Then
                        ddlDay = New ListItem
                        ddlDay.Text = listDDL_Date(r).Text
                        ddlDay.Value = listDDL_Date(r).Value

                        RdoFromDate_DdlDay.Items.Add(ddlDay)
                        Exit For
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' The to-day dropdown always gets every day the list returns.
    ''' </summary>
    Sub ShowDueDay()
        Dim ddlDay As ListItem
        RdoToDate_DdlDay.Items.Clear()
        Dim listDDL_Date As List(Of ClsWebInventory.DropDownListDate_Data) = ClsWebInventory.Shops.DropDownListDate.Day(langID)
        If listDDL_Date.Count > 0 Then
            For r As Integer = 0 To listDDL_Date.Count - 1
                ddlDay = New ListItem
                ddlDay.Text = listDDL_Date(r).Text
                ddlDay.Value = listDDL_Date(r).Value

                RdoToDate_DdlDay.Items.Add(ddlDay)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Asks objInv for the inventories allowed for this staff role and document type. Only when
    ''' that list is empty does it fall back to the product levels from GetInventoryView. In both
    ''' cases each item's value is the ID that ShowReport later passes to the search.
    ''' </summary>
    Sub ShopInfo()
        Dim ShopsList As New List(Of ClsWebInventory.Shop_Data)
        Dim inventoryList As New List(Of ListInventory_Data)
        Dim strMessage As String = ""
        objInv.ListInventoryName(staffRoleID, DocumentTypeID, inventoryList, strMessage)

        If inventoryList.Count > 0 Then
            ddlInv.Items.Clear()
            If ddlInv.Items.Count = 0 Then
                For r As Integer = 0 To inventoryList.Count - 1
                    ddlInv.Items.Insert(r, inventoryList(r).InventoryName)

                    ddlInv.Items(r).Value = inventoryList(r).InventoryID
                Next
            End If
        Else
            ShopsList = ClsWebInventory.Shops.GetInventoryView(objDB, objCnn, InvId, staffRoleID)
            ddlInv.Items.Clear()
            If ddlInv.Items.Count = 0 Then
                For r As Integer = 0 To ShopsList.Count - 1
                    ddlInv.Items.Insert(r, ShopsList(r).ProductLevelName)

                    ddlInv.Items(r).Value = ShopsList(r).ProductLevelID
                Next
            End If
        End If

        If ddlInv.Items.Count > 0 Then
            ' Preselects InvId, so the InvenID query value must be among the loaded item values.
            ddlInv.SelectedValue = InvId
        End If

    End Sub

    ''' <summary>
    ''' Builds the result table as HTML rows in the tr1 literal and the count in resultRecord. One
    ''' of three cases applies: HQ unreachable, the narrow search for a fixed document type, or the
    ''' full search by date range.
    ''' </summary>
    Sub ShowReport()
        Dim alternateRow As Integer = 0
        Dim templateList As New List(Of SearchTemplateResult_Data)
        Dim FromDate As New Date
        Dim ToDate As New Date
        Dim perPage As Integer = -1
        Dim strHtmlForm As String = ""

        Dim objHtml As New StringBuilder

        If checkConHQ = False Then
            ' A single blank row spanning 10 columns, reporting 0 records because the list is
            ' still empty.
            If alternateRow = 0 Then
                objHtml.Append("<tr class=""row1"">")
                alternateRow = 1
            Else
                objHtml.Append("<tr class=""row0"">")
                alternateRow = 0
            End If
            objHtml.Append("<td style=""text-align:center;"" colspan=""10""></td>")
            objHtml.Append("</tr>")
            tr1.Text = objHtml.ToString()
            resultRecord.Text = "Found " & templateList.Count & "  record(s) "
        Else

            msgError.Text = ""
            ' perPage is passed unchanged to Template_SearchTemplate in both searches.
            perPage = 1

            ' Nothing for a Date is its minimum value, which stays as the bound when any dropdown
            ' part is -1.
            FromDate = Nothing
            ToDate = Nothing

            ' A fixed document type means the page was opened from a document, so the type
            ' selector is hidden and disabled and only today's date is searched.
            If DocumentTypeID <> 0 Then
                ''ซ่อนประเภทเอกสาร
                tbDocType.Style.Add("display", "none")
                ' In add/reduce mode the chosen add/reduce type replaces the field for the rest of
                ' the request, so strHtmlForm below and the apply-to-shop check both use the
                ' replaced value.
                If isFromAddReduceDoc = 1 Then DocumentTypeID = Me.ddlAddReduceDocumentType.SelectedValue

                ' การหา template จากการเปิดหน้าจอมาจากการเปิด Document จากภายใน
                ddlDocumentType.Enabled = False
                FromDate = Now.Date
                ToDate = Now.Date
                templateList = objInv.Template_SearchTemplate(DocumentTypeID, FromDate, ToDate, ddlInv.SelectedValue, perPage)
            Else
                ' การหา template จากหน้า Template หลัก
                Try

                    ' -1 in any part leaves that bound unset. An impossible combination such as
                    ' day 31 in month 2 makes New Date throw, which raises the alert and leaves
                    ' the previous table unchanged.
                    If RdoFromDate_DdlYear.SelectedValue <> -1 And RdoFromDate_DdlMonth.SelectedValue <> -1 And RdoFromDate_DdlDay.SelectedValue <> -1 Then
                        FromDate = New Date(RdoFromDate_DdlYear.SelectedValue, RdoFromDate_DdlMonth.SelectedValue, RdoFromDate_DdlDay.SelectedValue)
                    End If

                    If RdoToDate_DdlYear.SelectedValue <> -1 And RdoToDate_DdlMonth.SelectedValue <> -1 And RdoToDate_DdlDay.SelectedValue <> -1 Then
                        ToDate = New Date(RdoToDate_DdlYear.SelectedValue, RdoToDate_DdlMonth.SelectedValue, RdoToDate_DdlDay.SelectedValue)
                    End If

                Catch ex As Exception
                    ClientScript.RegisterStartupScript(Me.GetType(), "myalert", "alert('!! ตรวจสอบการเลือกวันที่เริ่มต้นและวันที่สิ้นสุดใหม่อีกครั้ง');", True)
                    Exit Sub
                End Try
                templateList = objInv.Template_SearchTemplate(ddlDocumentType.SelectedValue, FromDate, ToDate, ddlInv.SelectedValue, perPage)
            End If

            ' For example, RequestFormID "X" with Action 1 gives "X.aspx?&Action=1" followed by
            ' pms_url. Each row then adds its DocumentID and DocumentShopID.
            url = System.Web.HttpUtility.UrlEncode(requestFormID) & ".aspx?&Action=" & System.Web.HttpUtility.UrlEncode(Request.QueryString("Action")) & pms_url
            strHtmlForm = pms_url
            ' The edit and apply-to-shop pages receive the replaced add/reduce type, while url
            ' keeps the type from pms_url.
            If isFromAddReduceDoc = 1 Then
                strHtmlForm = strHtmlForm & "&DocumentTypeID=" & DocumentTypeID

            End If

            If templateList.Count > 0 Then
                For i As Integer = 0 To templateList.Count - 1
                    ' Templates with an empty code get no row. Row numbers are the list position
                    ' plus one, and the record count is the full list size.
                    If templateList(i).TemplateCode <> "" Then
                        ' Classes alternate starting with row1.
                        If alternateRow = 0 Then
                            objHtml.Append("<tr class=""row1"">")
                            alternateRow = 1
                        Else
                            objHtml.Append("<tr class=""row0"">")
                            alternateRow = 0
                        End If
                        objHtml.Append("<td style=""text-align:center;"">" & i + 1 & "</td>")
                        ' depending on action
                        If Request.QueryString("Action") = 5 Then
                            ' Action 5 opens the multi-material edit page in this window to start
                            ' a new document from the template. The whole URL is attribute-encoded
                            ' because it sits inside href.
                            objHtml.Append(" <td style=""text-align:left;""><a href=""" & System.Web.HttpUtility.HtmlAttributeEncode("DocumentTemplate_EditMultiMaterials.aspx?Action=5&requestFormID=" & System.Web.HttpUtility.UrlEncode(requestFormID) & "&DocumentID=" & templateList(i).TemplateID & "&DocumentShopID=" & templateList(i).TemplateShopID & "&vendorId=" & templateList(i).VendorID & "&NewDocFromTemplate=1" & strHtmlForm) & """ target=""_self"">" & System.Web.HttpUtility.HtmlEncode(templateList(i).TemplateCode) & "</a></td>")
                        Else
                            ' Other actions send the opener of the parent window to url for this
                            ' template and then close the popup. The URL is
                            ' JavaScript-string-encoded because it is a script literal, then
                            ' attribute-encoded because that script sits inside onclick.
                            objHtml.Append(" <td style=""text-align:left;""><a href=""#"" onclick=""javascript:window.parent.opener.document.location.href='" & System.Web.HttpUtility.HtmlAttributeEncode(System.Web.HttpUtility.JavaScriptStringEncode(url & "&DocumentID=" & templateList(i).TemplateID & "&DocumentShopID=" & templateList(i).TemplateShopID)) & "';window.close();"">" & System.Web.HttpUtility.HtmlEncode(templateList(i).TemplateCode) & "</a></td>")
                        End If
                        objHtml.Append("<td style=""text-align:left;"">" & System.Web.HttpUtility.HtmlEncode(templateList(i).TemplateName) & "</td>")
                        objHtml.Append("<td style=""text-align:center;"">" & ShowStatusName(templateList(i).TemplateStatus) & "</td>")

                        ' Only the full template search offers the apply-to-shop popup, which
                        ' opens at 580 by 600.
                        If DocumentTypeID = 0 Then
                            objHtml.Append(" <td style=""text-align:center;""><a href=""#"" onclick=""javascript:window.open('" & System.Web.HttpUtility.HtmlAttributeEncode(System.Web.HttpUtility.JavaScriptStringEncode("DocumentTemplateApplyToShop.aspx?Action=2&requestFormID=" & System.Web.HttpUtility.UrlEncode(requestFormID) & "&DocumentID=" & templateList(i).TemplateID & "&DocumentShopID=" & templateList(i).TemplateShopID & strHtmlForm)) & "','_blank','location=1,status=1,scrollbars=1,width=580,height=600')"">" & txtApplyToShop.ToString() & "</a></td>")
                        Else
                            objHtml.Append(" <td style=""text-align:center;""></td>")
                        End If

                        ' For example, day 5 of month 3 renders as "05/03/" followed by the
                        ' four-digit year.
                        objHtml.Append(" <td style=""text-align:center;"">" & templateList(i).FromDate.ToString("dd/MM/yyyy", invariantCulture) & "</td>")


                        ' A year of 9999 or an unset date renders as a dash.
                        If templateList(i).ToDate.Year < 9999 And templateList(i).ToDate <> Nothing Then
                            objHtml.Append(" <td style=""text-align:center;"">" & templateList(i).ToDate.ToString("dd/MM/yyyy", invariantCulture) & "</td>")
                        Else
                            objHtml.Append(" <td style=""text-align:center;"">-</td>")
                        End If
                        objHtml.Append(" <td style=""text-align:left;"">" & System.Web.HttpUtility.HtmlEncode(templateList(i).TemplateNote.ToString) & "</td>")

                        objHtml.Append("</tr>")
                    End If

                Next

                ' The built rows replace the whole table body in one assignment.
                tr1.Text = objHtml.ToString()
                resultRecord.Text = "Found " & templateList.Count & "  record(s) "
            Else
                ' With no results, one blank row is shown with a count of 0.
                If alternateRow = 0 Then
                    objHtml.Append("<tr class=""row1"">")
                    alternateRow = 1
                Else
                    objHtml.Append("<tr class=""row0"">")
                    alternateRow = 0
                End If
                objHtml.Append("<td style=""text-align:center;"" colspan=""10""></td>")
                objHtml.Append("</tr>")
                tr1.Text = objHtml.ToString()
                resultRecord.Text = "Found " & templateList.Count & "  record(s) "
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reruns the search using the current dropdowns. Page_Load has already rebuilt objInv for this
    ''' postback.
    ''' </summary>
    Protected Sub btnsearchdoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnsearchdoc.Click
        Call ShowReport()
    End Sub

    ''' <summary>
    ''' Fills the add/reduce selector with two items, reduce first and then add, with captions from
    ''' section 10022 and Thai fallbacks. The list is read with the langID field.
    ''' </summary>
    Public Sub LoadAddReduceTypeIntoCombo(ByVal lang_id As Integer)
        ddlAddReduceDocument.Items.Clear()
        Dim strFileName As String = "Language02.xml"
        Dim strAppPath As String = Request.PhysicalApplicationPath
        strAppPath &= "\Resources\"
        strAppPath &= strFileName
        ListLangData = ListLangInfo(10022, 1, -1, langID, strAppPath)
        ' Document Type ddl
        ddlAddReduceDocument.Items.Insert(0, InventoryUtil.GetLangText(ListLangData, 5, "ใบปรับลดสต๊อก"))
        ddlAddReduceDocument.Items(0).Value = AddReduceDocType.ReduceStock
        ddlAddReduceDocument.Items.Insert(1, InventoryUtil.GetLangText(ListLangData, 6, "ใบปรับเพิ่มสต๊อก"))
        ddlAddReduceDocument.Items(1).Value = AddReduceDocType.AddStock
    End Sub

    ''' <summary>
    ''' Reloads the document types for the chosen direction; that method also reruns the search.
    ''' </summary>
    Protected Sub ddlAddReduceDocument_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlAddReduceDocument.SelectedIndexChanged
        LoadAddReduceDocumentTypeInCombo(CInt(ddlAddReduceDocument.SelectedValue))
    End Sub

    ''' <summary>
    ''' Lists the add or reduce document types through objInv; any other value leaves the list
    ''' empty. The entry matching DocumentTypeID is preselected, so a page opened for a given
    ''' add/reduce document starts on that type. Without a match, the default selection stays. The
    ''' search runs afterwards so the table follows the new list.
    ''' </summary>
    Public Sub LoadAddReduceDocumentTypeInCombo(ByVal docType As ClsWebInventory.Documents.AddReduceDocType)
        Dim documentData As New List(Of POSInventoryPOROModule.AddReduceDocumentType_Data)
        Dim inventoryDoc As New POSInventoryPOROModule.Document_Data
        Dim totalSearchResult As String = ""
        Select Case docType
            Case AddReduceDocType.AddStock
                objInv.AddReduce_ListAddDocumentType(inventoryDoc, documentData, totalSearchResult)
            Case AddReduceDocType.ReduceStock
                objInv.AddReduce_ListReduceDocumentType(inventoryDoc, documentData, totalSearchResult)
        End Select

        ddlAddReduceDocumentType.Items.Clear()

        If documentData.Count > 0 Then
            Dim selectedIndex As Integer = -1
            For i As Integer = 0 To documentData.Count - 1
                ddlAddReduceDocumentType.Items.Insert(i, documentData(i).DocumentTypeName)
                ddlAddReduceDocumentType.Items(i).Value = documentData(i).DocumentTypeID
                If DocumentTypeID = documentData(i).DocumentTypeID Then
                    selectedIndex = i
                End If
            Next
            If (selectedIndex <> -1) Then
                ddlAddReduceDocumentType.SelectedIndex = selectedIndex
            End If
        End If
        Call ShowReport()

    End Sub

    ''' <summary>
    ''' ShowReport reads this dropdown when isFromAddReduceDoc is 1.
    ''' </summary>
    Protected Sub ddlAddReduceDocumentType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlAddReduceDocumentType.SelectedIndexChanged
        Call ShowReport()
    End Sub
    '-------------------- Enum --------------------
    Enum ActionForm
        ''' <summary>
        ''' LoadNewDocument takes the value 2, one more than the explicit 1.
        ''' </summary>
        LoadOldDocument = 1 ' จากหลัก
        LoadNewDocument
    End Enum

End Class
