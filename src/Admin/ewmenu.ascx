<%@ Control Language="VB" %>
<ul class="ewMenu">
<li><a href="Clientlist.aspx">Client</a></li>
<li><a href="CompanyVideosadd.aspx">Add Company Video</a></li>
</ul>
