<%@ Page Language="VB" MasterPageFile="masterpage.master" AutoEventWireup="true" ValidateRequest="false" CodeFile="CompanyVideosadd.aspx.vb" Inherits="CompanyVideosadd" CodePage="65001" %>
<asp:Content ID="Content" ContentPlaceHolderID="Content" Runat="Server">
<% Response.Write(RES_835)%>
<script language="JavaScript" type="text/javascript">
<!--
function ew_ValidateForm(fobj) {
	if (fobj.a_confirm && !confirm(fobj.a_confirm.value)) {return false;}
		var infix = "";
		elm = fobj.elements["x" + infix + "_CompanyID"];
		if (elm && !ew_HasValue(elm))
			return ew_OnError(this, elm, ewLanguage.Phrase("EnterRequiredField") + " - <%=ew_JsEncode2(CompanyVideos.CompanyID.FldCaption)%>");
		elm = fobj.elements["x" + infix + "_TypeID"];
		if (elm && !ew_HasValue(elm))
			return ew_OnError(this, elm, ewLanguage.Phrase("EnterRequiredField") + " - <%=ew_JsEncode2(CompanyVideos.TypeID.FldCaption)%>");
		elm = fobj.elements["x" + infix + "_LanguageID"];
		if (elm && !ew_HasValue(elm))
			return ew_OnError(this, elm, ewLanguage.Phrase("EnterRequiredField") + " - <%=ew_JsEncode2(CompanyVideos.LanguageID.FldCaption)%>");
		elm = fobj.elements["x" + infix + "_VideoURL"];
		if (elm && !ew_HasValue(elm))
			return ew_OnError(this, elm, ewLanguage.Phrase("EnterRequiredField") + " - <%=ew_JsEncode2(CompanyVideos.VideoURL.FldCaption)%>");
		elm = fobj.elements["x" + infix + "_Sort"];
		if (elm && !ew_HasValue(elm))
			return ew_OnError(this, elm, ewLanguage.Phrase("EnterRequiredField") + " - <%=ew_JsEncode2(CompanyVideos.Sort.FldCaption)%>");
		elm = fobj.elements["x" + infix + "_Sort"];
		if (elm && elm.type != "hidden" && !ew_CheckInteger(elm.value)) // skip hidden field
			return ew_OnError(this, elm, "<%=ew_JsEncode2(CompanyVideos.Sort.FldErrMsg)%>");
	return true;
}
<% Response.Write(RES_4834)%>
CompanyVideos_add.ValidateRequired = true; // uses JavaScript validation
<% Response.Write(RES_5947)%>
<p class="aspnetmaker"><%= Language.Phrase("Add") %>&nbsp;<%= Language.Phrase("TblTypeTABLE") %><%= CompanyVideos.TableCaption %></p>
<p class="aspnetmaker"><a href="<%= CompanyVideos.ReturnUrl %>"><%= Language.Phrase("GoBack") %></a></p>
<% CompanyVideos_add.ShowPageHeader()%>
<% CompanyVideos_add.ShowMessage()%>
<% Response.Write(RES_6406)%>
<% If CompanyVideos.CompanyID.Visible Then ' CompanyID (Begin)%>
	<tr id="r_CompanyID"<%= CompanyVideos.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyVideos.CompanyID.FldCaption %><%= Language.Phrase("FieldRequiredIndicator") %></td>
		<td<%= CompanyVideos.CompanyID.CellAttributes %>><span id="el_CompanyID">
<select id="x_CompanyID" name="x_CompanyID"<%= CompanyVideos.CompanyID.EditAttributes %>>
<%
emptywrk = True
If ew_IsArrayList(CompanyVideos.CompanyID.EditValue) Then
	alwrk = CType(CompanyVideos.CompanyID.EditValue, ArrayList)
	For wrkcnt As Integer = 0 To alwrk.Count - 1
		odwrk = CType(alwrk(wrkcnt), OrderedDictionary)
		If ew_SameStr(odwrk(0), CompanyVideos.CompanyID.CurrentValue) Then
			selwrk = " selected=""selected"""
			emptywrk = False
		Else
			selwrk = ""
		End If
%>
<option value="<%= ew_HtmlEncode(odwrk(0)) %>"<%= selwrk %>>
<%= odwrk(1) %>
</option>
<%
	Next
End If
%>
</select>
</span><%= CompanyVideos.CompanyID.CustomMsg %></td>
	</tr>
<% End If ' CompanyID (End)%>
<% If CompanyVideos.TypeID.Visible Then ' TypeID (Begin)%>
	<tr id="r_TypeID"<%= CompanyVideos.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyVideos.TypeID.FldCaption %><%= Language.Phrase("FieldRequiredIndicator") %></td>
		<td<%= CompanyVideos.TypeID.CellAttributes %>><span id="el_TypeID">
<select id="x_TypeID" name="x_TypeID"<%= CompanyVideos.TypeID.EditAttributes %>>
<%
emptywrk = True
If ew_IsArrayList(CompanyVideos.TypeID.EditValue) Then
	alwrk = CType(CompanyVideos.TypeID.EditValue, ArrayList)
	For wrkcnt As Integer = 0 To alwrk.Count - 1
		odwrk = CType(alwrk(wrkcnt), OrderedDictionary)
		If ew_SameStr(odwrk(0), CompanyVideos.TypeID.CurrentValue) Then
			selwrk = " selected=""selected"""
			emptywrk = False
		Else
			selwrk = ""
		End If
%>
<option value="<%= ew_HtmlEncode(odwrk(0)) %>"<%= selwrk %>>
<%= odwrk(1) %>
</option>
<%
	Next
End If
%>
</select>
</span><%= CompanyVideos.TypeID.CustomMsg %></td>
	</tr>
<% End If ' TypeID (End)%>
<% If CompanyVideos.LanguageID.Visible Then ' LanguageID (Begin)%>
	<tr id="r_LanguageID"<%= CompanyVideos.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyVideos.LanguageID.FldCaption %><%= Language.Phrase("FieldRequiredIndicator") %></td>
		<td<%= CompanyVideos.LanguageID.CellAttributes %>><span id="el_LanguageID">
<select id="x_LanguageID" name="x_LanguageID"<%= CompanyVideos.LanguageID.EditAttributes %>>
<%
emptywrk = True
If ew_IsArrayList(CompanyVideos.LanguageID.EditValue) Then
	alwrk = CType(CompanyVideos.LanguageID.EditValue, ArrayList)
	For wrkcnt As Integer = 0 To alwrk.Count - 1
		odwrk = CType(alwrk(wrkcnt), OrderedDictionary)
		If ew_SameStr(odwrk(0), CompanyVideos.LanguageID.CurrentValue) Then
			selwrk = " selected=""selected"""
			emptywrk = False
		Else
			selwrk = ""
		End If
%>
<option value="<%= ew_HtmlEncode(odwrk(0)) %>"<%= selwrk %>>
<%= odwrk(1) %>
</option>
<%
	Next
End If
%>
</select>
</span><%= CompanyVideos.LanguageID.CustomMsg %></td>
	</tr>
<% End If ' LanguageID (End)%>
<% If CompanyVideos.VideoURL.Visible Then ' VideoURL (Begin)%>
	<tr id="r_VideoURL"<%= CompanyVideos.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyVideos.VideoURL.FldCaption %><%= Language.Phrase("FieldRequiredIndicator") %></td>
		<td<%= CompanyVideos.VideoURL.CellAttributes %>><span id="el_VideoURL">
<input type="text" name="x_VideoURL" id="x_VideoURL" size="30" maxlength="500" value="<%= CompanyVideos.VideoURL.EditValue %>"<%= CompanyVideos.VideoURL.EditAttributes %> />
</span><%= CompanyVideos.VideoURL.CustomMsg %></td>
	</tr>
<% End If ' VideoURL (End)%>
<% If CompanyVideos.Sort.Visible Then ' Sort (Begin)%>
	<tr id="r_Sort"<%= CompanyVideos.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyVideos.Sort.FldCaption %><%= Language.Phrase("FieldRequiredIndicator") %></td>
		<td<%= CompanyVideos.Sort.CellAttributes %>><span id="el_Sort">
<input type="text" name="x_Sort" id="x_Sort" size="30" value="<%= CompanyVideos.Sort.EditValue %>"<%= CompanyVideos.Sort.EditAttributes %> />
</span><%= CompanyVideos.Sort.CustomMsg %></td>
	</tr>
<% End If ' Sort (End)%>
<% If CompanyVideos.Show.Visible Then ' Show (Begin)%>
	<tr id="r_Show"<%= CompanyVideos.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyVideos.Show.FldCaption %></td>
		<td<%= CompanyVideos.Show.CellAttributes %>><span id="el_Show">
<%
If ew_SameStr(CompanyVideos.Show.CurrentValue, "1") Then
	selwrk = " checked=""checked"""
Else
	selwrk = ""
End If
%>
<input type="checkbox" name="x_Show" id="x_Show" value="1"<%= selwrk %><%= CompanyVideos.Show.EditAttributes %> />
</span><%= CompanyVideos.Show.CustomMsg %></td>
	</tr>
<% End If ' Show (End)%>
</table>
</div>
</td></tr></table>
<p />
<input type="submit" name="btnAction" id="btnAction" value="<%= ew_BtnCaption(Language.Phrase("AddBtn")) %>" />
</form>
<% CompanyVideos_add.ShowPageFooter()%>
<script language="JavaScript" type="text/javascript">
<!--
// Write your table-specific startup script here
// document.write("page loaded");
//-->
</script>
</asp:Content>
