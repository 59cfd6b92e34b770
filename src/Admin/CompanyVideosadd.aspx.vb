Imports AspNetMaker9_Travel_System_Centralized

''' <summary>
''' Code-behind of the company-video add page (~/Admin/CompanyVideosadd.aspx), compiled by
''' ASP.NET with the page. The page writes its form from the page object CompanyVideos_add and
''' the table object CompanyVideos.
''' </summary>
Partial Class CompanyVideosadd
    Inherits System.Web.UI.Page

    Public CompanyVideos As cCompanyVideos

    Public CompanyVideos_add As cCompanyVideos_add

    ' Work variables of the page's drop-downs.
    Public emptywrk As Boolean

    Public alwrk As ArrayList

    Public odwrk As OrderedDictionary

    Public selwrk As String

    ' The page's scripts and the opening of its form, from the site's literal-string resource.
    Public ReadOnly Property RES_835 As String
        Get
            Return ResourceString(835, 156)
        End Get
    End Property

    Public ReadOnly Property RES_4834 As String
        Get
            Return ResourceString(4834, 215)
        End Get
    End Property

    Public ReadOnly Property RES_5947 As String
        Get
            Return ResourceString(5947, 16)
        End Get
    End Property

    Public ReadOnly Property RES_6406 As String
        Get
            Return ResourceString(6406, 355)
        End Get
    End Property

    Private Function ResourceString(ByVal offset As Integer, ByVal size As Integer) As String
        Dim writer As New System.IO.StringWriter()
        WriteUTF8ResourceString(New HtmlTextWriter(writer), offset, size, True)
        Return writer.ToString()
    End Function

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As EventArgs)
        ' The resource is App.dll's, where the shared code of the pages lies.
        SetStringResourcePointer(ReadStringResource(GetType(ew)), 0)
        CompanyVideos = New cCompanyVideos()
        CompanyVideos_add = New cCompanyVideos_add(CompanyVideos)
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        CompanyVideos_add.Page_Main()
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As EventArgs)
        CompanyVideos_add.Page_Terminate()
    End Sub

    Public Class cCompanyVideos
        Inherits cTable

        Public CompanyID As New cField("CompanyID", "Company ID")

        Public TypeID As New cField("TypeID", "Type ID")

        Public LanguageID As New cField("LanguageID", "Language ID")

        Public VideoURL As New cField("VideoURL", "Video URL")

        Public Sort As New cField("Sort", "Sort")

        Public Show As New cField("Show", "Show")

        ''' <summary>Where the page goes after an add: this part of the admin area has no list of company videos, so back to the add page.</summary>
        Public ReturnUrl As String = "CompanyVideosadd.aspx"

        Public Sub New()
            TableVar = "CompanyVideos"
            TableCaption = "Company Videos"
            Sort.FldErrMsg = Language.Phrase("IncorrectInteger") & " - " & Sort.FldCaption
            Fields.AddRange({CompanyID, TypeID, LanguageID, VideoURL, Sort, Show})
        End Sub

    End Class

    Public Class cCompanyVideos_add
        Inherits cPage

        Public CompanyVideos As cCompanyVideos

        Public Sub New(ByVal table As cCompanyVideos)
            PageObjName = "CompanyVideos_add"
            CompanyVideos = table
        End Sub

        ''' <summary>
        ''' On a post of the form (a_add=A) checks the values as the page's script does and adds
        ''' the row, then goes to ReturnUrl; a failed check shows the form again with what was entered.
        ''' </summary>
        Public Sub Page_Main()
            Conn = ew_Connect()
            If Request.Form("a_add") = "A" Then
                For Each fld As cField In CompanyVideos.Fields
                    fld.CurrentValue = Request.Form("x_" & fld.FldName)
                Next
                If ValidateForm() Then
                    AddRow()
                    Message = Language.Phrase("AddSuccess")
                    Page_Terminate()
                    HttpContext.Current.Response.Redirect(CompanyVideos.ReturnUrl)
                End If
            End If
            CompanyVideos.CompanyID.EditValue = LookupList("SELECT CompanyID, CompanyName FROM Company ORDER BY CompanyName")
            CompanyVideos.TypeID.EditValue = LookupList("SELECT TypeID, TypeName FROM VideoType ORDER BY TypeName")
            CompanyVideos.LanguageID.EditValue = LookupList("SELECT LanguageID, LanguageName FROM Language ORDER BY LanguageName")
            CompanyVideos.VideoURL.EditValue = ew_HtmlEncode(CompanyVideos.VideoURL.CurrentValue)
            CompanyVideos.Sort.EditValue = ew_HtmlEncode(CompanyVideos.Sort.CurrentValue)
        End Sub

        ''' <summary>Every field but Show is required, and Sort is an integer; what fails is the message.</summary>
        Private Function ValidateForm() As Boolean
            Dim errors As New List(Of String)()
            With CompanyVideos
                For Each fld As cField In { .CompanyID, .TypeID, .LanguageID, .VideoURL, .Sort}
                    If Convert.ToString(fld.CurrentValue).Trim() = "" Then errors.Add(Language.Phrase("EnterRequiredField") & " - " & fld.FldCaption)
                Next
                Dim sort As Integer
                If ew_NotEmpty(.Sort.CurrentValue) AndAlso Not Integer.TryParse(.Sort.CurrentValue, sort) Then errors.Add(.Sort.FldErrMsg)
            End With
            Message = String.Join("<br />", errors)
            Return errors.Count = 0
        End Function

        Private Sub AddRow()
            Using cmd As DbCommand = Conn.CreateCommand()
                cmd.CommandText = "INSERT INTO CompanyVideos (CompanyID, TypeID, LanguageID, VideoURL, Sort, Show) VALUES (@CompanyID, @TypeID, @LanguageID, @VideoURL, @Sort, @Show)"
                With CompanyVideos
                    AddParameter(cmd, "@CompanyID", .CompanyID.CurrentValue)
                    AddParameter(cmd, "@TypeID", .TypeID.CurrentValue)
                    AddParameter(cmd, "@LanguageID", .LanguageID.CurrentValue)
                    AddParameter(cmd, "@VideoURL", .VideoURL.CurrentValue)
                    AddParameter(cmd, "@Sort", Integer.Parse(.Sort.CurrentValue))
                    AddParameter(cmd, "@Show", If(ew_SameStr(.Show.CurrentValue, "1"), 1, 0))
                End With
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Private Shared Sub AddParameter(ByVal cmd As DbCommand, ByVal name As String, ByVal value As Object)
            Dim param As DbParameter = cmd.CreateParameter()
            param.ParameterName = name
            param.Value = value
            cmd.Parameters.Add(param)
        End Sub

        ''' <summary>A lookup table's rows for a drop-down: each an OrderedDictionary of value, then display name.</summary>
        Private Function LookupList(ByVal sql As String) As ArrayList
            Dim list As New ArrayList()
            Using cmd As DbCommand = Conn.CreateCommand()
                cmd.CommandText = sql
                Using dr As DbDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        Dim od As New OrderedDictionary()
                        od.Add(dr.GetName(0), dr(0))
                        od.Add(dr.GetName(1), dr(1))
                        list.Add(od)
                    End While
                End Using
            End Using
            Return list
        End Function

    End Class

End Class
