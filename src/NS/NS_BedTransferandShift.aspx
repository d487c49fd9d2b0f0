<%@ Page Language="VB" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head>
    <title>Bed Transfer and Shift</title>
</head>
<body>
    <table>
        <tr><td>Patient Code</td><td><%: Request.QueryString("PatCode") %></td></tr>
        <tr><td>Patient Name</td><td><%: Request.QueryString("PatName") %></td></tr>
        <tr><td>IP No</td><td><%: Request.QueryString("IpNo") %></td></tr>
        <tr><td>Request No</td><td><%: Request.QueryString("ReqNo") %></td></tr>
        <tr><td>Request Date</td><td><%: Request.QueryString("ReqDate") %></td></tr>
        <tr><td>Current Bed</td><td><%: Request.QueryString("BdCode") %></td></tr>
        <tr><td>Room Type</td><td><%: Request.QueryString("RtCode") %></td></tr>
        <tr><td>Room Category</td><td><%: Request.QueryString("RcCode") %></td></tr>
        <tr><td>Requested Bed</td><td><%: Request.QueryString("ReqBdCode") %></td></tr>
        <tr><td>Nursing Station</td><td><%: Request.QueryString("ReqNsCode") %></td></tr>
        <tr><td>Requested Room Type</td><td><%: Request.QueryString("ReqRtCode") %> <%: Request.QueryString("RoomTypeName") %></td></tr>
        <tr><td>Requested Room Category</td><td><%: Request.QueryString("ReqRcCode") %> <%: Request.QueryString("RoomCatName") %></td></tr>
        <tr><td>Occupancy Type</td><td><%: Request.QueryString("OccupType") %></td></tr>
        <tr><td>Remarks</td><td><%: Request.QueryString("Remarks") %></td></tr>
        <tr><td>Ward</td><td><%: Request.QueryString("vWardCode") %></td></tr>
        <tr><td>Allotment Serial No</td><td><%: Request.QueryString("Rmallslno") %></td></tr>
    </table>
</body>
</html>
