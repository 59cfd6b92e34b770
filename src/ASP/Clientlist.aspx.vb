' Renders the Client table's list page as HTML: a title line with export options, an upper pager
' panel, a sortable grid showing the current page of records, a lower pager panel and a footer.
' The constructor reads the page's string resource and dependency list once into shared fields.
' FrameworkInitialize hands these to the page and builds the control tree, and that tree routes
' the master page's "Content" placeholder to __RenderContent. __RenderContent loads the recordset
' from Client_list and settles StartRec, DisplayRecs and StopRec. It then writes markup straight
' to the writer while walking the recordset forward once. Whenever Client.Export is non-empty, the
' interactive parts (scripts, pagers, add links and the startup script) are left out, so only the
' title, messages and grid remain.
Imports AspNetMaker9_Travel_System_Centralized

Namespace ASP

    ''' <summary>
    ''' ASP.NET instantiates this page class for ~/Admin/Clientlist.aspx. The list state and helpers
    ''' (Client, Client_list, Security, Language, ew_Empty and the like) come from
    ''' Global.Clientlist, and this class adds only construction, tree building and rendering.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class Clientlist
        Inherits Global.Clientlist

        ''' <summary>
        ''' Set by the first constructor call, so the resource read and the dependency list are
        ''' built once and then shared by every later instance in the same application domain.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's string resource. FrameworkInitialize passes it to
        ''' SetStringResourcePointer, and the WriteUTF8ResourceString calls in __RenderContent read
        ''' from that pointer.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped form of the six dependency paths, attached to each new instance in
        ''' FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' Set on every instance, outside the shared block, because the virtual path is
            ' per-instance state, unlike the three shared fields.
            Me.AppRelativeVirtualPath = "~/Admin/Clientlist.aspx"
            ' Only the first construction reads the string resource and wraps the list of files
            ' the page depends on, namely the markup, the menu control, the master page and their
            ' code files, so ASP.NET can track changes to any of them.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' Dim dependencies(5) gives an upper bound of 5, so the array holds six entries,
                ' indexes 0 to 5, each filled below.
                Dim dependencies(5) As String
                dependencies(0) = "~/Admin/Clientlist.aspx"
                dependencies(1) = "~/Admin/ewmenu.ascx"
                dependencies(2) = "~/Admin/ewmenu.ascx.vb"
                dependencies(3) = "~/Admin/masterpage.master"
                dependencies(4) = "~/Admin/masterpage.master.vb"
                dependencies(5) = "~/Admin/Clientlist.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is measured in seconds, so 30000000 allows roughly 347 days (30000000
            ' / 86400) before ASP.NET abandons the request. ASP.NET applies this limit only when
            ' debug compilation is off.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent(ByVal __ctrl As System.Web.UI.Control)
            ' Installs __RenderContent as the placeholder's render delegate, so the content area
            ' is produced entirely by that method rather than by child controls.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__RenderContent))
        End Sub

        ''' <summary>
        ''' Produces the whole content area at render time. The recordset is loaded here, read
        ''' forward exactly once by the grid loop and closed right after the grid, so nothing
        ''' written later can read rows. The Pager object created for the upper panel is kept on
        ''' Client_list and reused by the lower panel, so both panels show the same numbers.
        ''' </summary>
        Private Sub __RenderContent(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            __w.Write(vbCrLf)
            ' Outside export, two blocks are copied from the string resource, by offset and byte
            ' length, around the literal validation line. The first block spans 9728 + 509 =
            ' 10237, which is exactly where the second block starts, so the two are adjacent in
            ' the resource.
            If ew_Empty(Client.Export) Then
                Me.WriteUTF8ResourceString(__w, 9728, 509, True)
                __w.Write(vbCrLf & "Client_list.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
                Me.WriteUTF8ResourceString(__w, 10237, 750, True)
            End If
            If Not ew_Empty(Client.Export) AndAlso Client.Export = "print" Then
            End If
            ' The rows are loaded during rendering, not in an earlier page event. The reader is
            ' consumed forward only, so the skip loop and the row loop below must keep their
            ' order.
            Client_list.Recordset = Client_list.LoadRecordset()
            ' StartRec begins at 1 and is moved only by SetUpStartRec. In export-all mode that
            ' call is skipped, so an export always starts from the first record.
            Client_list.StartRec = 1
            ' A page size of zero or less means one page holding everything: with DisplayRecs 0
            ' and TotalRecs 55, DisplayRecs becomes 55.
            If Client_list.DisplayRecs <= 0 Then Client_list.DisplayRecs = Client_list.TotalRecs
            If Not (Client.ExportAll AndAlso ew_NotEmpty(Client.Export)) Then Client_list.SetUpStartRec()
            __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"" style=""white-space: nowrap;"">")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(Client.TableCaption)
            __w.Write(vbCrLf & "&nbsp;&nbsp;")
            ' Called between writing the caption and the closing </p>, so the export options sit
            ' on the same title line as the table caption.
            Client_list.ExportOptions.Render("body")
            __w.Write(vbCrLf & "</p>" & vbCrLf)
            ' The page header and any pending message come after the title and before the grid's
            ' outer table opens.
            Client_list.ShowPageHeader()
            Client_list.ShowMessage()
            ' This one-cell outer table wraps the upper panel, the grid form and the lower panel.
            ' It is closed only near the end, after the lower panel.
            __w.Write(vbCrLf & "<br />" & vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf)
            If ew_Empty(Client.Export) Then
                __w.Write(vbCrLf & "<div class=""ewGridUpperPanel"">" & vbCrLf)
                ' The pager and page-size form are hidden while the grid is in "gridadd" or
                ' "gridedit" mode. The add link further down is written regardless of that mode.
                If Client.CurrentAction <> "gridadd" AndAlso Client.CurrentAction <> "gridedit" Then
                    __w.Write(vbCrLf & "<form name=""ewpagerform"" id=""ewpagerform"" class=""ewForm"">" & vbCrLf & "<table border=""0"" cellspacing=""0"" cellpadding=""0"" class=""ewPager"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                    ' The pager is created lazily from StartRec, DisplayRecs and TotalRecs as
                    ' settled above. Because it is stored on Client_list, the lower panel finds it
                    ' already set and reuses it.
                    If Client_list.Pager Is Nothing Then Client_list.Pager = New cPrevNextPager(Client_list.StartRec, Client_list.DisplayRecs, Client_list.TotalRecs)
                    ' With a zero RecordCount the buttons are replaced by one of the text messages
                    ' in the Else branch.
                    If Client_list.Pager.RecordCount > 0 Then
                        __w.Write(vbCrLf & vbTab & "<table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td><span class=""aspnetmaker"">")
                        __w.Write(Language.Phrase("Page"))
                        __w.Write("&nbsp;</span></td>" & vbCrLf & "<!--first page button-->" & vbCrLf & vbTab)
                        ' Each of the four buttons is either a link or, when disabled, a greyed
                        ' image with the same alt text. A link's href is PageUrl with "start=" and
                        ' the button's Start written directly after it; for FirstButton.Start 1
                        ' the href ends in "start=1".
                        If Client_list.Pager.FirstButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(Client_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(Client_list.Pager.FirstButton.Start)
                            __w.Write("""><img src=""aspximages/first.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerFirst"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/firstdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerFirst"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & "<!--previous page button-->" & vbCrLf & vbTab)
                        If Client_list.Pager.PrevButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(Client_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(Client_list.Pager.PrevButton.Start)
                            __w.Write("""><img src=""aspximages/prev.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerPrevious"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/prevdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerPrevious"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        ' The text box named pageno shows CurrentPage. It sits in ewpagerform,
                        ' which has no method attribute, so the browser submits it with GET.
                        __w.Write(vbCrLf & "<!--current page number-->" & vbCrLf & vbTab & "<td><input type=""text"" name=""")
                        __w.Write("pageno")
                        __w.Write(""" id=""")
                        __w.Write("pageno")
                        __w.Write(""" value=""")
                        __w.Write(Client_list.Pager.CurrentPage)
                        __w.Write(""" size=""4"" /></td>" & vbCrLf & "<!--next page button-->" & vbCrLf & vbTab)
                        If Client_list.Pager.NextButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(Client_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(Client_list.Pager.NextButton.Start)
                            __w.Write("""><img src=""aspximages/next.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerNext"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/nextdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerNext"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & "<!--last page button-->" & vbCrLf & vbTab)
                        If Client_list.Pager.LastButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(Client_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(Client_list.Pager.LastButton.Start)
                            __w.Write("""><img src=""aspximages/last.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerLast"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbTab & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/lastdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerLast"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        ' "Of" plus PageCount closes the button strip, and the record range
                        ' follows. For a pager reporting FromIndex 21, ToIndex 40 and RecordCount
                        ' 55, it reads Record 21 To 40 Of 55, in whatever language the phrases are
                        ' set to.
                        __w.Write(vbCrLf & vbTab & "<td><span class=""aspnetmaker"">&nbsp;")
                        __w.Write(Language.Phrase("Of"))
                        __w.Write("&nbsp;")
                        __w.Write(Client_list.Pager.PageCount)
                        __w.Write("</span></td>" & vbCrLf & vbTab & "</tr></table>" & vbCrLf & vbTab & "</td>" & vbTab & vbCrLf & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & "<td>" & vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                        __w.Write(Language.Phrase("Record"))
                        __w.Write("&nbsp;")
                        __w.Write(Client_list.Pager.FromIndex)
                        __w.Write("&nbsp;")
                        __w.Write(Language.Phrase("To"))
                        __w.Write("&nbsp;")
                        __w.Write(Client_list.Pager.ToIndex)
                        __w.Write("&nbsp;")
                        __w.Write(Language.Phrase("Of"))
                        __w.Write("&nbsp;")
                        __w.Write(Client_list.Pager.RecordCount)
                        __w.Write("</span>" & vbCrLf)
                    Else
                        ' With no rows to page, the message depends on two checks. NoPermission
                        ' appears when Security.CanList is false. EnterSearchCriteria appears when
                        ' SearchWhere is exactly "0=101". NoRecord appears otherwise.
                        If Security.CanList Then
                            If Client_list.SearchWhere = "0=101" Then
                                __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                                __w.Write(Language.Phrase("EnterSearchCriteria"))
                                __w.Write("</span>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                                __w.Write(Language.Phrase("NoRecord"))
                                __w.Write("</span>" & vbCrLf & vbTab)
                            End If
                        Else
                            __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                            __w.Write(Language.Phrase("NoPermission"))
                            __w.Write("</span>" & vbCrLf & vbTab)
                        End If
                    End If
                    __w.Write(vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                    ' The page-size selector appears only when there are records. An option is
                    ' marked selected only when DisplayRecs equals its value, so a size such as 55
                    ' (from the rule above) marks none, and the browser then shows the first
                    ' option, 20.
                    If Client_list.TotalRecs > 0 Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td><table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td>")
                        __w.Write(Language.Phrase("RecordsPerPage"))
                        ' The hidden t field ("Client") is sent along with RecPerPage. The
                        ' select's onchange submits the pager form as soon as the user picks a
                        ' size.
                        __w.Write("&nbsp;</td><td>" & vbCrLf & "<input type=""hidden"" id=""t"" name=""t"" value=""Client"" />" & vbCrLf & "<select name=""")
                        __w.Write("RecPerPage")
                        __w.Write(""" id=""")
                        __w.Write("RecPerPage")
                        __w.Write(""" onchange=""this.form.submit();"" class=""aspnetmaker"">" & vbCrLf & "<option value=""20""")
                        If Client_list.DisplayRecs = 20 Then __w.Write(" selected=""selected""")
                        __w.Write(">20</option>" & vbCrLf & "<option value=""50""")
                        If Client_list.DisplayRecs = 50 Then __w.Write(" selected=""selected""")
                        __w.Write(">50</option>" & vbCrLf & "<option value=""100""")
                        If Client_list.DisplayRecs = 100 Then __w.Write(" selected=""selected""")
                        __w.Write(">100</option>" & vbCrLf & "</select></td></tr></table>" & vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                    End If
                    __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf & "</form>" & vbCrLf)
                End If
                __w.Write(vbCrLf & "<div class=""aspnetmaker"">" & vbCrLf)
                ' The add link depends only on Security.CanAdd, not on the pager or the grid mode.
                If Security.CanAdd Then
                    __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""")
                    __w.Write(Client_list.AddUrl)
                    __w.Write(""">")
                    __w.Write(Language.Phrase("AddLink"))
                    __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                End If
                __w.Write(vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf)
            End If
            ' The grid form posts back to the same URL, because it has no action attribute, and
            ' carries its own hidden t field. It and the gmp_Client div are written even with zero
            ' records, so they always exist in the page.
            __w.Write(vbCrLf & "<form name=""fClientlist"" id=""fClientlist"" class=""ewForm"" method=""post"">" & vbCrLf & "<input type=""hidden"" name=""t"" id=""t"" value=""Client"" />" & vbCrLf & "<div id=""gmp_Client"" class=""ewGridMiddlePanel"">" & vbCrLf)
            ' The table, its header and its body are written only when TotalRecs is positive.
            ' Otherwise the form holds just the empty middle panel.
            If Client_list.TotalRecs > 0 Then
                __w.Write(vbCrLf & "<table cellspacing=""0"" data-rowhighlightclass=""ewTableHighlightRow"" data-rowselectclass=""ewTableSelectRow"" data-roweditclass=""ewTableEditRow"" class=""ewTable ewTableSeparate"">" & vbCrLf)
                ' TableCustomInnerHtml goes straight after the opening table tag and before thead,
                ' so it can add elements such as captions or colgroups.
                __w.Write(Client.TableCustomInnerHtml)
                __w.Write(vbCrLf & "<thead><!-- Table header -->" & vbCrLf & vbTab & "<tr class=""ewTableHeader"">" & vbCrLf)
                ' Option cells are prepared first and then placed around the field headers. The
                ' left-hand cells go here and the right-hand cells follow the last field, the same
                ' arrangement each data row uses.
                Client_list.RenderListOptions()
                Client_list.ListOptions.Render("header", "left")
                ' Header cells follow a fixed field order: CompanyID, RegisteredFromApplicationID,
                ' ClientName, ClientCityID, ClientMail, RegisterDate, UserID. The body checks the
                ' same Visible flags in the same order, so any change to one must be mirrored in
                ' the other or the columns shift.
                If Client.CompanyID.Visible Then
                    ' An empty SortUrl gives a plain caption cell. Otherwise the caption becomes a
                    ' clickable wrapper that calls ew_Sort with that URL on mousedown. It shows an
                    ' up arrow for "ASC", a down arrow for "DESC" and no arrow for any other Sort
                    ' value.
                    If Client.SortUrl(Client.CompanyID) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(Client.CompanyID.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(Client.SortUrl(Client.CompanyID))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(Client.CompanyID.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If Client.CompanyID.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf Client.CompanyID.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' Same header pattern as CompanyID; RegisteredFromApplicationID's own SortUrl and
                ' Sort decide whether it is clickable and which arrow it shows.
                If Client.RegisteredFromApplicationID.Visible Then
                    If Client.SortUrl(Client.RegisteredFromApplicationID) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(Client.RegisteredFromApplicationID.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(Client.SortUrl(Client.RegisteredFromApplicationID))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(Client.RegisteredFromApplicationID.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If Client.RegisteredFromApplicationID.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf Client.RegisteredFromApplicationID.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' ClientName header, built the same way; its sort state is independent of the
                ' other columns' state.
                If Client.ClientName.Visible Then
                    If Client.SortUrl(Client.ClientName) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(Client.ClientName.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(Client.SortUrl(Client.ClientName))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(Client.ClientName.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If Client.ClientName.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf Client.ClientName.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' ClientCityID header with the same plain-or-sortable choice.
                If Client.ClientCityID.Visible Then
                    If Client.SortUrl(Client.ClientCityID) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(Client.ClientCityID.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(Client.SortUrl(Client.ClientCityID))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(Client.ClientCityID.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If Client.ClientCityID.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf Client.ClientCityID.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' The ClientMail header uses the ordinary pattern. Only its body cell differs, by
                ' adding an optional link.
                If Client.ClientMail.Visible Then
                    If Client.SortUrl(Client.ClientMail) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(Client.ClientMail.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(Client.SortUrl(Client.ClientMail))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(Client.ClientMail.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If Client.ClientMail.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf Client.ClientMail.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' RegisterDate header with the same sortable pattern.
                If Client.RegisterDate.Visible Then
                    If Client.SortUrl(Client.RegisterDate) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(Client.RegisterDate.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(Client.SortUrl(Client.RegisterDate))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(Client.RegisterDate.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If Client.RegisterDate.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf Client.RegisterDate.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' UserID header, the last field column before the right-hand option cells.
                If Client.UserID.Visible Then
                    If Client.SortUrl(Client.UserID) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(Client.UserID.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(Client.SortUrl(Client.UserID))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(Client.UserID.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If Client.UserID.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf Client.UserID.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' The right-hand option cells close the header row, mirroring the left-hand call
                ' above.
                Client_list.ListOptions.Render("header", "right")
                __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</thead>" & vbCrLf & "<tbody><!-- Table body -->" & vbCrLf)
                ' StopRec is the 1-based number of the last record to write. Export-all writes
                ' every record. Otherwise it is the smaller of StartRec+DisplayRecs-1 and
                ' TotalRecs: StartRec 21, DisplayRecs 20 and TotalRecs 55 give 40, while StartRec
                ' 41 would give 60, which is capped at 55.
                If Client.ExportAll AndAlso ew_NotEmpty(Client.Export) Then
                    Client_list.StopRec = Client_list.TotalRecs
                Else
                    If Client_list.TotalRecs > Client_list.StartRec + Client_list.DisplayRecs - 1 Then
                        Client_list.StopRec = Client_list.StartRec + Client_list.DisplayRecs - 1
                    Else
                        Client_list.StopRec = Client_list.TotalRecs
                    End If
                End If
                Dim bEof As Boolean
                ' Reads and discards StartRec-1 rows, counting them in RecCnt, so the main loop
                ' begins at the first row of the requested page; StartRec 21 discards 20 rows. A
                ' Read returning False stops the counting, leaving RecCnt short.
                If Client_list.Recordset IsNot Nothing AndAlso Client_list.Recordset.HasRows Then
                    For i As Integer = 1 To Client_list.StartRec - 1
                        If Client_list.Recordset.Read() Then
                            Client_list.RecCnt += 1
                        End If
                    Next
                ElseIf Not Client.AllowAddDeleteRow AndAlso Client_list.StopRec = 0 Then
                    Client_list.StopRec = Client.GridAddRowCount
                End If
                ' Attributes are reset, RowType is set to 6 and RenderRow runs once before any
                ' data row. Each data row then sets RowType to 1 before its own RenderRow.
                Client.RowType = 6
                Client.ResetAttrs()
                Client_list.RenderRow()
                ' RowCnt numbers the rows actually written, starting at 1, and feeds the row
                ' anchors.
                Client_list.RowCnt = 0
                bEof = False
                ' Each pass advances RecCnt by one until it reaches StopRec. Outside "gridadd" a
                ' row is read on each pass until the first failed Read. After that bEof stays True
                ' and no more reads happen, but the loop still runs on to StopRec.
                Do While Client_list.RecCnt < Client_list.StopRec
                    If Client.CurrentAction <> "gridadd" AndAlso Not bEof Then bEof = Not Client_list.Recordset.Read()
                    Client_list.RecCnt += 1
                    ' Passes whose RecCnt is still below StartRec write nothing. This matters only
                    ' when the skip loop ended early and left RecCnt short.
                    If Client_list.RecCnt >= Client_list.StartRec Then
                        Client_list.RowCnt += 1
                        ' KeyCount is refreshed from RowIndex, converted to an integer, on every
                        ' written row.
                        Client_list.KeyCount = ew_ConvertToInt(Client_list.RowIndex)
                        ' Attributes and the CSS class are cleared for each row, so a value set
                        ' while rendering one row does not carry into the next.
                        Client.ResetAttrs()
                        Client.CssClass = ""
                        If Client.CurrentAction = "gridadd" Then
                        Else
                            ' Copies the current reader row into the Client fields, so RenderRow
                            ' can format the values for this row.
                            Client_list.LoadRowValues(Client_list.Recordset)
                        End If
                        Client.RowType = 1
                        ' Mouse-over, mouse-out and click handlers are attached to every data row.
                        ' They are set after ResetAttrs and before RenderRow, and RowAttributes
                        ' writes them into the row tag.
                        ew_SetAttr(Client.RowAttrs, New String(,) {{"onmouseover", "ew_MouseOver(event, this);"}, {"onmouseout", "ew_MouseOut(event, this);"}, {"onclick", "ew_Click(event, this);"}})
                        ' Field values are rendered before the option cells, which are then placed
                        ' on the left and the right of the field cells.
                        Client_list.RenderRow()
                        Client_list.RenderListOptions()
                        __w.Write(vbCrLf & vbTab & "<tr")
                        __w.Write(Client.RowAttributes)
                        __w.Write(">" & vbCrLf)
                        Client_list.ListOptions.Render("body", "left")
                        ' Each visible field cell takes CellAttributes on the td, ViewAttributes
                        ' on the inner div, and ListViewValue as the content.
                        If Client.CompanyID.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(Client.CompanyID.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(Client.CompanyID.ViewAttributes)
                            __w.Write(">")
                            __w.Write(Client.CompanyID.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "<a name=""")
                            ' Anchor name and id are PageObjName plus "_row_" plus RowCnt; on the
                            ' third written row the suffix is "_row_3". The anchor lives only in
                            ' the CompanyID cell, so hiding CompanyID removes every row anchor.
                            __w.Write(Client_list.PageObjName & "_row_" & Client_list.RowCnt)
                            __w.Write(""" id=""")
                            __w.Write(Client_list.PageObjName & "_row_" & Client_list.RowCnt)
                            __w.Write("""></a></td>" & vbCrLf & vbTab)
                        End If
                        If Client.RegisteredFromApplicationID.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(Client.RegisteredFromApplicationID.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(Client.RegisteredFromApplicationID.ViewAttributes)
                            __w.Write(">")
                            __w.Write(Client.RegisteredFromApplicationID.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        If Client.ClientName.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(Client.ClientName.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(Client.ClientName.ViewAttributes)
                            __w.Write(">")
                            __w.Write(Client.ClientName.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        If Client.ClientCityID.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(Client.ClientCityID.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(Client.ClientCityID.ViewAttributes)
                            __w.Write(">")
                            __w.Write(Client.ClientCityID.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        If Client.ClientMail.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(Client.ClientMail.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(Client.ClientMail.ViewAttributes)
                            __w.Write(">" & vbCrLf)
                            ' ClientMail alone is wrapped in an anchor carrying LinkAttributes
                            ' when those are non-empty. Otherwise its value is written as plain
                            ' text.
                            If ew_NotEmpty(Client.ClientMail.LinkAttributes) Then
                                __w.Write(vbCrLf & "<a")
                                __w.Write(Client.ClientMail.LinkAttributes)
                                __w.Write(">")
                                __w.Write(Client.ClientMail.ListViewValue)
                                __w.Write("</a>" & vbCrLf)
                            Else
                                __w.Write(Client.ClientMail.ListViewValue)
                                __w.Write(vbCrLf)
                            End If
                            __w.Write(vbCrLf & "</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        If Client.RegisterDate.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(Client.RegisterDate.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(Client.RegisterDate.ViewAttributes)
                            __w.Write(">")
                            __w.Write(Client.RegisterDate.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        If Client.UserID.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(Client.UserID.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(Client.UserID.ViewAttributes)
                            __w.Write(">")
                            __w.Write(Client.UserID.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        Client_list.ListOptions.Render("body", "right")
                        __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf)
                    End If
                Loop
                ' Closes the body and the table opened in this TotalRecs branch, so both stay
                ' balanced.
                __w.Write(vbCrLf & "</tbody>" & vbCrLf & "</table>" & vbCrLf)
            End If
            __w.Write(vbCrLf & "</div>" & vbCrLf & "</form>" & vbCrLf)
            ' The reader is closed and disposed after the grid, whether or not the page is
            ' exporting. The lower panel only uses the pager and the counts.
            If Client_list.Recordset IsNot Nothing Then
                Client_list.Recordset.Close()
                Client_list.Recordset.Dispose()
            End If
            ' The lower panel needs records and no export, unlike the upper panel, which also
            ' appears when there are no records so it can show a message.
            If Client_list.TotalRecs > 0 Then
                If ew_Empty(Client.Export) Then
                    __w.Write(vbCrLf & "<div class=""ewGridLowerPanel"">" & vbCrLf)
                    If Client.CurrentAction <> "gridadd" AndAlso Client.CurrentAction <> "gridedit" Then
                        __w.Write(vbCrLf & "<form name=""ewpagerform"" id=""ewpagerform"" class=""ewForm"">" & vbCrLf & "<table border=""0"" cellspacing=""0"" cellpadding=""0"" class=""ewPager"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                        ' This point is reached only under the same export and action conditions
                        ' as the upper panel, which already assigned Pager, so the existing
                        ' instance is reused here.
                        If Client_list.Pager Is Nothing Then Client_list.Pager = New cPrevNextPager(Client_list.StartRec, Client_list.DisplayRecs, Client_list.TotalRecs)
                        ' Same button, page box and record-range layout as the upper panel, built
                        ' from the same pager values.
                        If Client_list.Pager.RecordCount > 0 Then
                            __w.Write(vbCrLf & vbTab & "<table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td><span class=""aspnetmaker"">")
                            __w.Write(Language.Phrase("Page"))
                            __w.Write("&nbsp;</span></td>" & vbCrLf & "<!--first page button-->" & vbCrLf & vbTab)
                            If Client_list.Pager.FirstButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(Client_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(Client_list.Pager.FirstButton.Start)
                                __w.Write("""><img src=""aspximages/first.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerFirst"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/firstdisab.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerFirst"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                            End If
                            __w.Write(vbCrLf & "<!--previous page button-->" & vbCrLf & vbTab)
                            If Client_list.Pager.PrevButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(Client_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(Client_list.Pager.PrevButton.Start)
                                __w.Write("""><img src=""aspximages/prev.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerPrevious"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/prevdisab.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerPrevious"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                            End If
                            __w.Write(vbCrLf & "<!--current page number-->" & vbCrLf & vbTab & "<td><input type=""text"" name=""")
                            __w.Write("pageno")
                            __w.Write(""" id=""")
                            __w.Write("pageno")
                            __w.Write(""" value=""")
                            __w.Write(Client_list.Pager.CurrentPage)
                            __w.Write(""" size=""4"" /></td>" & vbCrLf & "<!--next page button-->" & vbCrLf & vbTab)
                            If Client_list.Pager.NextButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(Client_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(Client_list.Pager.NextButton.Start)
                                __w.Write("""><img src=""aspximages/next.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerNext"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/nextdisab.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerNext"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                            End If
                            __w.Write(vbCrLf & "<!--last page button-->" & vbCrLf & vbTab)
                            If Client_list.Pager.LastButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(Client_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(Client_list.Pager.LastButton.Start)
                                __w.Write("""><img src=""aspximages/last.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerLast"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbTab & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/lastdisab.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerLast"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                            End If
                            __w.Write(vbCrLf & vbTab & "<td><span class=""aspnetmaker"">&nbsp;")
                            __w.Write(Language.Phrase("Of"))
                            __w.Write("&nbsp;")
                            __w.Write(Client_list.Pager.PageCount)
                            __w.Write("</span></td>" & vbCrLf & vbTab & "</tr></table>" & vbCrLf & vbTab & "</td>" & vbTab & vbCrLf & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & "<td>" & vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                            __w.Write(Language.Phrase("Record"))
                            __w.Write("&nbsp;")
                            __w.Write(Client_list.Pager.FromIndex)
                            __w.Write("&nbsp;")
                            __w.Write(Language.Phrase("To"))
                            __w.Write("&nbsp;")
                            __w.Write(Client_list.Pager.ToIndex)
                            __w.Write("&nbsp;")
                            __w.Write(Language.Phrase("Of"))
                            __w.Write("&nbsp;")
                            __w.Write(Client_list.Pager.RecordCount)
                            __w.Write("</span>" & vbCrLf)
                        Else
                            ' Same three-way message choice as the upper panel: no permission,
                            ' search criteria needed, or no record.
                            If Security.CanList Then
                                If Client_list.SearchWhere = "0=101" Then
                                    __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                                    __w.Write(Language.Phrase("EnterSearchCriteria"))
                                    __w.Write("</span>" & vbCrLf & vbTab)
                                Else
                                    __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                                    __w.Write(Language.Phrase("NoRecord"))
                                    __w.Write("</span>" & vbCrLf & vbTab)
                                End If
                            Else
                                __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                                __w.Write(Language.Phrase("NoPermission"))
                                __w.Write("</span>" & vbCrLf & vbTab)
                            End If
                        End If
                        __w.Write(vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                        If Client_list.TotalRecs > 0 Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td><table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td>")
                            __w.Write(Language.Phrase("RecordsPerPage"))
                            __w.Write("&nbsp;</td><td>" & vbCrLf & "<input type=""hidden"" id=""t"" name=""t"" value=""Client"" />" & vbCrLf & "<select name=""")
                            __w.Write("RecPerPage")
                            __w.Write(""" id=""")
                            __w.Write("RecPerPage")
                            ' The page-size selector repeats the upper one, with the same
                            ' 20/50/100 options and the same selected-option rule.
                            __w.Write(""" onchange=""this.form.submit();"" class=""aspnetmaker"">" & vbCrLf & "<option value=""20""")
                            If Client_list.DisplayRecs = 20 Then __w.Write(" selected=""selected""")
                            __w.Write(">20</option>" & vbCrLf & "<option value=""50""")
                            If Client_list.DisplayRecs = 50 Then __w.Write(" selected=""selected""")
                            __w.Write(">50</option>" & vbCrLf & "<option value=""100""")
                            If Client_list.DisplayRecs = 100 Then __w.Write(" selected=""selected""")
                            __w.Write(">100</option>" & vbCrLf & "</select></td></tr></table>" & vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                        End If
                        __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf & "</form>" & vbCrLf)
                    End If
                    __w.Write(vbCrLf & "<div class=""aspnetmaker"">" & vbCrLf)
                    ' A second add link, again shown only when Security.CanAdd is true.
                    If Security.CanAdd Then
                        __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""")
                        __w.Write(Client_list.AddUrl)
                        __w.Write(""">")
                        __w.Write(Language.Phrase("AddLink"))
                        __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                    End If
                    __w.Write(vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf)
                End If
            End If
            ' Closes the outer one-cell table opened before the upper panel.
            __w.Write(vbCrLf & "</td></tr></table>" & vbCrLf)
            If Client.Export = "" AndAlso Client.CurrentAction = "" Then
            End If
            ' The page footer is written after the grid and both panels, and before the startup
            ' script.
            Client_list.ShowPageFooter()
            ' The startup script block is written only outside export, so exported output carries
            ' no script tags.
            If ew_Empty(Client.Export) Then
                __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
            End If
        End Sub

        ''' <summary>
        ''' Sets the response code page to 65001 (UTF-8), names the master page and initializes
        ''' culture. It then registers the "Content" template, built by __BuildControlContent, which
        ''' the master page fills, and finally adds a trailing line-break literal.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As Clientlist)
            __ctrl.CodePage = 65001
            __ctrl.MasterPageFile = "masterpage.master"
            Me.InitializeCulture()
            Me.AddContentTemplate("Content", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControlContent)))
            CType(__ctrl, System.Web.UI.IParserAccessor).AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        ''' <summary>
        ''' The order matters: the base class initializes first, then the shared resource pointer is
        ''' set so the render calls can read it, then the tree is built, and the dependencies are
        ''' attached last.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        ''' <summary>
        ''' Returns a constant, so every instance of this page reports the same value.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1849682436
        End Function

        ''' <summary>
        ''' Passes the request unchanged to the base page's processing pipeline.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
