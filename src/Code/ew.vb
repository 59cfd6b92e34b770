Namespace AspNetMaker9_Travel_System_Centralized

    ''' <summary>
    ''' Functions, phrases and permissions shared by the pages of the admin area.
    ''' </summary>
    Public Module ew

        Public ReadOnly Language As New cLanguage()

        Public ReadOnly Security As New cAdvancedSecurity()

        ''' <summary>An open connection to the site's database, as the web.config connection string names it.</summary>
        Public Function ew_Connect() As DbConnection
            Dim setting As System.Configuration.ConnectionStringSettings = System.Configuration.ConfigurationManager.ConnectionStrings("Travel")
            Dim conn As DbConnection = DbProviderFactories.GetFactory(setting.ProviderName).CreateConnection()
            conn.ConnectionString = setting.ConnectionString
            conn.Open()
            Return conn
        End Function

        Public Function ew_Empty(ByVal value As Object) As Boolean
            Return Convert.ToString(value) = ""
        End Function

        Public Function ew_NotEmpty(ByVal value As Object) As Boolean
            Return Not ew_Empty(value)
        End Function

        Public Function ew_ConvertToInt(ByVal value As Object) As Integer
            Dim result As Integer
            Integer.TryParse(Convert.ToString(value), result)
            Return result
        End Function

        Public Function ew_IsArrayList(ByVal value As Object) As Boolean
            Return TypeOf value Is ArrayList
        End Function

        Public Function ew_SameStr(ByVal value1 As Object, ByVal value2 As Object) As Boolean
            Return Convert.ToString(value1).Trim() = Convert.ToString(value2).Trim()
        End Function

        Public Function ew_HtmlEncode(ByVal value As Object) As String
            Return HttpUtility.HtmlEncode(Convert.ToString(value))
        End Function

        ''' <summary>Text for a JavaScript string in double quotes, inside an HTML page.</summary>
        Public Function ew_JsEncode2(ByVal value As Object) As String
            Return Convert.ToString(value).Replace("\", "\\").Replace("""", "\""").Replace(vbCr, "\r").Replace(vbLf, "\n")
        End Function

        ''' <summary>A button's caption, for its value attribute.</summary>
        Public Function ew_BtnCaption(ByVal caption As String) As String
            Return ew_HtmlEncode(caption)
        End Function

        ''' <summary>Sets attributes from pairs of name and value.</summary>
        Public Sub ew_SetAttr(ByVal attrs As cAttributes, ByVal values As String(,))
            For i As Integer = 0 To values.GetUpperBound(0)
                attrs(values(i, 0)) = values(i, 1)
            Next
        End Sub

    End Module

    Public Class cLanguage

        Private ReadOnly Phrases As New Dictionary(Of String, String) From {
            {"Add", "Add"},
            {"AddBtn", "Add"},
            {"AddLink", "Add"},
            {"AddSuccess", "Add succeeded"},
            {"EnterRequiredField", "Please enter required field"},
            {"EnterSearchCriteria", "Please enter search criteria"},
            {"FieldRequiredIndicator", "<span class=""ewRequired"">&nbsp;*</span>"},
            {"GoBack", "Go Back"},
            {"IncorrectInteger", "Incorrect integer"},
            {"NoPermission", "You do not have permission to access this page"},
            {"NoRecord", "No records found"},
            {"Of", "of"},
            {"Page", "Page"},
            {"PagerFirst", "First"},
            {"PagerLast", "Last"},
            {"PagerNext", "Next"},
            {"PagerPrevious", "Previous"},
            {"PrinterFriendly", "Printer Friendly"},
            {"Record", "Records"},
            {"RecordsPerPage", "Records Per Page"},
            {"TblTypeTABLE", "TABLE: "},
            {"To", "to"}}

        ''' <summary>The phrase with this id; the id itself where there is none.</summary>
        Public Function Phrase(ByVal id As String) As String
            Dim text As String = Nothing
            If Phrases.TryGetValue(id, text) Then Return text
            Return id
        End Function

    End Class

    ''' <summary>
    ''' Permissions of the current user. This part of the admin area has no login and no user
    ''' table: whoever reaches it may list and add.
    ''' </summary>
    Public Class cAdvancedSecurity

        Public ReadOnly Property CanList As Boolean
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property CanAdd As Boolean
            Get
                Return True
            End Get
        End Property

    End Class

    ''' <summary>HTML attributes by name, written as name="value" pairs.</summary>
    Public Class cAttributes
        Inherits Dictionary(Of String, String)

        Public Overrides Function ToString() As String
            Dim sb As New System.Text.StringBuilder()
            For Each attr As KeyValuePair(Of String, String) In Me
                If ew_NotEmpty(attr.Value) Then sb.Append(" " & attr.Key & "=""" & HttpUtility.HtmlAttributeEncode(attr.Value) & """")
            Next
            Return sb.ToString()
        End Function

    End Class

    Public Class cField

        Public FldName As String

        Public FldCaption As String

        Public FldErrMsg As String = ""

        Public Visible As Boolean = True

        ''' <summary>ASC, DESC or empty: the current sort order on this field.</summary>
        Public Sort As String = ""

        Public CurrentValue As Object

        Public ViewValue As Object

        Public EditValue As Object

        Public CustomMsg As String = ""

        Public CellAttrs As New cAttributes()

        Public ViewAttrs As New cAttributes()

        Public LinkAttrs As New cAttributes()

        Public EditAttrs As New cAttributes()

        Public Sub New(ByVal name As String, ByVal caption As String)
            FldName = name
            FldCaption = caption
        End Sub

        Public ReadOnly Property CellAttributes As String
            Get
                Return CellAttrs.ToString()
            End Get
        End Property

        Public ReadOnly Property ViewAttributes As String
            Get
                Return ViewAttrs.ToString()
            End Get
        End Property

        Public ReadOnly Property LinkAttributes As String
            Get
                Return LinkAttrs.ToString()
            End Get
        End Property

        Public ReadOnly Property EditAttributes As String
            Get
                Return EditAttrs.ToString()
            End Get
        End Property

        ''' <summary>The view value in a list cell; a blank cell keeps its height.</summary>
        Public ReadOnly Property ListViewValue As String
            Get
                If ew_Empty(ViewValue) Then Return "&nbsp;"
                Return Convert.ToString(ViewValue)
            End Get
        End Property

    End Class

    Public Class cTable

        Public TableVar As String

        Public TableCaption As String

        Public Fields As New List(Of cField)()

        ''' <summary>1 for a row that shows a record; other types are set around the rows.</summary>
        Public RowType As Integer

        Public RowAttrs As New cAttributes()

        Public CssClass As String = ""

        Public Sub ResetAttrs()
            RowAttrs.Clear()
            For Each fld As cField In Fields
                fld.CellAttrs.Clear()
                fld.ViewAttrs.Clear()
                fld.LinkAttrs.Clear()
                fld.EditAttrs.Clear()
            Next
        End Sub

        Public ReadOnly Property RowAttributes As String
            Get
                If CssClass = "" Then Return RowAttrs.ToString()
                Return RowAttrs.ToString() & " class=""" & CssClass & """"
            End Get
        End Property

    End Class

    ''' <summary>What the page objects share: their connection and the message kept in the session.</summary>
    Public Class cPage

        Public PageObjName As String

        ''' <summary>Opened by the page object, closed by Page_Terminate.</summary>
        Public Conn As DbConnection

        Protected ReadOnly Property Session As System.Web.SessionState.HttpSessionState
            Get
                Return HttpContext.Current.Session
            End Get
        End Property

        Protected ReadOnly Property Request As HttpRequest
            Get
                Return HttpContext.Current.Request
            End Get
        End Property

        ''' <summary>A message for the user, kept until ShowMessage shows it.</summary>
        Public Property Message As String
            Get
                Return Convert.ToString(Session("ewMessage"))
            End Get
            Set(ByVal value As String)
                Session("ewMessage") = value
            End Set
        End Property

        Public Sub ShowMessage()
            If Message <> "" Then
                HttpContext.Current.Response.Write("<p class=""ewMessage"">" & Message & "</p>")
                Message = ""
            End If
        End Sub

        ''' <summary>This part of the admin area sets no header text above the pages.</summary>
        Public Sub ShowPageHeader()
        End Sub

        ''' <summary>This part of the admin area sets no footer text below the pages.</summary>
        Public Sub ShowPageFooter()
        End Sub

        Public Sub Page_Terminate()
            If Conn IsNot Nothing Then Conn.Dispose()
            Conn = Nothing
        End Sub

    End Class

    ''' <summary>
    ''' Options of a page, such as its export links. The client list's rows have none: this part of
    ''' the admin area has no view, edit or delete page.
    ''' </summary>
    Public Class cListOptions

        ''' <summary>The options' HTML by name, in the order they were added.</summary>
        Public Items As New OrderedDictionary()

        ''' <summary>Writes the options one after the other.</summary>
        Public Sub Render(ByVal part As String, Optional ByVal pos As String = "")
            For Each body As String In Items.Values
                HttpContext.Current.Response.Write(body & "&nbsp;&nbsp;")
            Next
        End Sub

    End Class

    Public Class cPagerItem

        Public Start As Integer

        Public Enabled As Boolean

        Public Sub New(ByVal start As Integer, ByVal enabled As Boolean)
            Me.Start = start
            Me.Enabled = enabled
        End Sub

    End Class

    ''' <summary>First, previous, next and last buttons over records start to start + pageSize - 1 of total.</summary>
    Public Class cPrevNextPager

        Public FirstButton, PrevButton, NextButton, LastButton As cPagerItem

        Public CurrentPage, PageCount, FromIndex, ToIndex, RecordCount As Integer

        Public Sub New(ByVal start As Integer, ByVal pageSize As Integer, ByVal total As Integer)
            RecordCount = total
            If total <= 0 OrElse pageSize <= 0 Then Return
            FromIndex = start
            ToIndex = Math.Min(start + pageSize - 1, total)
            PageCount = (total + pageSize - 1) \ pageSize
            CurrentPage = (start - 1) \ pageSize + 1
            Dim lastStart As Integer = (PageCount - 1) * pageSize + 1
            FirstButton = New cPagerItem(1, start > 1)
            PrevButton = New cPagerItem(Math.Max(start - pageSize, 1), start > 1)
            NextButton = New cPagerItem(start + pageSize, start + pageSize <= total)
            LastButton = New cPagerItem(lastStart, start < lastStart)
        End Sub

    End Class

End Namespace
