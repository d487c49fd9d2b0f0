<%-- Stand-in for the larger program's sign-in: puts HoCode and OutletCode from the query string into the session. --%>
<%@ Page Language="VB" %>
<%
    Session("HoCode") = Request.QueryString("HoCode")
    Session("OutletCode") = Request.QueryString("OutletCode")
    Response.Redirect("NS/PendingShiftRequests.aspx")
%>
