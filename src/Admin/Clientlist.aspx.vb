Imports AspNetMaker9_Travel_System_Centralized

''' <summary>
''' Code-behind of the client list (~/Admin/Clientlist.aspx), whose page class ASP.Clientlist
''' writes the list from the page object Client_list and the table object Client. The session
''' keeps the list's page size, page and sort order.
''' </summary>
Public Class Clientlist
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Public Client As cClient

    Public Client_list As cClient_list

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As EventArgs)
        Client = New cClient()
        Client_list = New cClient_list(Client)
        Client_list.Page_Init()
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As EventArgs)
        Client_list.Page_Terminate()
    End Sub

    Public Class cClient
        Inherits cTable

        Public CompanyID As New cField("CompanyID", "Company ID")

        Public RegisteredFromApplicationID As New cField("RegisteredFromApplicationID", "Registered From Application ID")

        Public ClientName As New cField("ClientName", "Client Name")

        Public ClientCityID As New cField("ClientCityID", "Client City ID")

        Public ClientMail As New cField("ClientMail", "Client Mail")

        Public RegisterDate As New cField("RegisterDate", "Register Date")

        Public UserID As New cField("UserID", "User ID")

        ''' <summary>The export asked for (print), or empty for the page on screen.</summary>
        Public Export As String = ""

        ''' <summary>An export holds every record, not only one page.</summary>
        Public ExportAll As Boolean = True

        ''' <summary>gridadd or gridedit while rows are edited in the grid; this list only shows them.</summary>
        Public CurrentAction As String = ""

        Public AllowAddDeleteRow As Boolean = True

        Public GridAddRowCount As Integer = 5

        ''' <summary>Markup written first inside the list's table, such as column groups.</summary>
        Public TableCustomInnerHtml As String = ""

        Public Sub New()
            TableVar = "Client"
            TableCaption = "Client"
            Fields.AddRange({CompanyID, RegisteredFromApplicationID, ClientName, ClientCityID, ClientMail, RegisterDate, UserID})
        End Sub

        ''' <summary>The list sorted on this field; asked for again, the order turns round.</summary>
        Public Function SortUrl(ByVal fld As cField) As String
            Return "Clientlist.aspx?order=" & HttpUtility.UrlEncode(fld.FldName)
        End Function

    End Class

    Public Class cClient_list
        Inherits cPage

        Public Client As cClient

        Public Recordset As DbDataReader

        Public Pager As cPrevNextPager

        Public ListOptions As New cListOptions()

        Public ExportOptions As New cListOptions()

        Public TotalRecs, StartRec, StopRec, RecCnt, RowCnt, KeyCount As Integer

        ''' <summary>Records a page; 0 or less for all records on one page.</summary>
        Public DisplayRecs As Integer = 20

        Public RowIndex As Object = 0

        ''' <summary>The search filter; this list has no search.</summary>
        Public SearchWhere As String = ""

        ''' <summary>This page's URL, ready for a query parameter to be appended.</summary>
        Public PageUrl As String = "Clientlist.aspx?"

        ''' <summary>The client add page of the larger program.</summary>
        Public AddUrl As String = "Clientadd.aspx"

        Public Sub New(ByVal table As cClient)
            PageObjName = "Client_list"
            Client = table
        End Sub

        ''' <summary>Takes the export, the page size and the sort order from the query; the session keeps the last two.</summary>
        Public Sub Page_Init()
            Client.Export = Convert.ToString(Request.QueryString("export"))
            If ew_Empty(Client.Export) Then ExportOptions.Items.Add("print", "<a href=""" & PageUrl & "export=print"">" & Language.Phrase("PrinterFriendly") & "</a>")
            If Request.QueryString("RecPerPage") IsNot Nothing Then
                Dim recs As Integer
                If Not Integer.TryParse(Request.QueryString("RecPerPage"), recs) Then recs = 20
                Session("Client_RecPerPage") = recs
                Session("Client_Start") = 1
            End If
            If Session("Client_RecPerPage") IsNot Nothing Then DisplayRecs = CInt(Session("Client_RecPerPage"))
            Dim order As String = Request.QueryString("order")
            If Client.Fields.Exists(Function(fld) fld.FldName = order) Then
                Session("Client_Sort") = order & If(Convert.ToString(Session("Client_Sort")) = order & " ASC", " DESC", " ASC")
                Session("Client_Start") = 1
            End If
            Dim sort As String = Convert.ToString(Session("Client_Sort"))
            For Each fld As cField In Client.Fields
                If sort.StartsWith(fld.FldName & " ") Then fld.Sort = sort.Substring(fld.FldName.Length + 1)
            Next
        End Sub

        ''' <summary>The clients in the current order; TotalRecs counts them.</summary>
        Public Function LoadRecordset() As DbDataReader
            Conn = ew_Connect()
            Dim cmd As DbCommand = Conn.CreateCommand()
            cmd.CommandText = "SELECT COUNT(*) FROM Client"
            TotalRecs = Convert.ToInt32(cmd.ExecuteScalar())
            cmd.CommandText = "SELECT * FROM Client"
            For Each fld As cField In Client.Fields
                If fld.Sort <> "" Then cmd.CommandText &= " ORDER BY " & fld.FldName & " " & fld.Sort
            Next
            Return cmd.ExecuteReader()
        End Function

        ''' <summary>The page's first record: start or pageno from the query, else the one the session keeps, brought into range.</summary>
        Public Sub SetUpStartRec()
            Dim value As Integer
            If Integer.TryParse(Request.QueryString("start"), value) Then
                StartRec = value
            ElseIf Integer.TryParse(Request.QueryString("pageno"), value) Then
                StartRec = (value - 1) * DisplayRecs + 1
            ElseIf Session("Client_Start") IsNot Nothing Then
                StartRec = CInt(Session("Client_Start"))
            End If
            If TotalRecs > 0 AndAlso StartRec > TotalRecs Then StartRec = ((TotalRecs - 1) \ DisplayRecs) * DisplayRecs + 1
            If StartRec < 1 OrElse StartRec > TotalRecs Then StartRec = 1
            Session("Client_Start") = StartRec
        End Sub

        Public Sub LoadRowValues(ByVal rs As DbDataReader)
            For Each fld As cField In Client.Fields
                fld.CurrentValue = rs(fld.FldName)
            Next
        End Sub

        ''' <summary>Sets the view values of a record's row; the list has no other rows to render.</summary>
        Public Sub RenderRow()
            If Client.RowType <> 1 Then Return
            For Each fld As cField In Client.Fields
                fld.ViewValue = ew_HtmlEncode(fld.CurrentValue)
            Next
            If ew_NotEmpty(Client.RegisterDate.CurrentValue) Then Client.RegisterDate.ViewValue = CDate(Client.RegisterDate.CurrentValue).ToString("yyyy/MM/dd")
            If ew_NotEmpty(Client.ClientMail.CurrentValue) Then Client.ClientMail.LinkAttrs("href") = "mailto:" & Convert.ToString(Client.ClientMail.CurrentValue)
        End Sub

        ''' <summary>The rows have no options of their own: this part of the admin area has no view, edit or delete page.</summary>
        Public Sub RenderListOptions()
        End Sub

    End Class

End Class
