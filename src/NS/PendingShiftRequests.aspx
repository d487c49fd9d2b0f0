<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="PendingShiftRequests.aspx.vb"
    Inherits="NS_PendingShiftRequests" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title></title>
    <link href="../css/EMRStyle.css" rel="stylesheet" type="text/css" />
    <link href="../css/EMRPatientRecord.css" rel="stylesheet" type="text/css" />
    <link href="../css/NSStyle.css" rel="stylesheet" type="text/css" />
    <style type="text/css">
        .Gridheader
        {
            cursor: pointer;
        }
        #UpdatePanel1
        {
            height: 100%;
        }
    </style>
    <link href="../CSS/jquery-DT-pagination.css" rel="stylesheet" type="text/css" />
    <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css" rel="stylesheet"
        type="text/css" />
    <script src="../node_modules/jquery/dist/jquery.min.js" type="text/javascript"></script>
    <script>
        function OnShiftRequestComplete(result) {

            $('#divResultDiv').empty();
            if (result.split("^")[0] == 0) {
                alert(result.split("^")[2]);
                var vFromDate = document.getElementById("txtFromDate").value;
                var vToDate = document.getElementById("txtToDate").value;
                Clear();
                document.getElementById("txtFromDate").value = vFromDate;
                document.getElementById("txtToDate").value = vToDate;
                component = "";
                modulecatg = "";
                Pagename = "";
                nursingStatus = "";
                wardname = "";
                actionId = "";
                completed = "";
                tableName = "SELECTION";
                searchText = "";
                gradeCode = "";
                specialtyCode = "";
                catgCode = "";
                frqCode = "";
                CheckSummary = "Summary";
                $("#divLoadMessage").css("display", "block");
                $.post("../CommonForms/Transfer_Alldal.aspx?PostType=NSComplete", { page: Pagename, dutyroaster: nursingStatus, Ward: wardname, tableName: tableName, action: actionId, search: searchText, frmDate: document.getElementById("txtFromDate").value, toDate: document.getElementById("txtToDate").value, Summary: CheckSummary, completed: completed }).success(function (data) {
                    $("#divResultDiv").html(data);
                }).error(function () {
                });
            }
            else {
                alert(result.split("^")[1] + ':' + result.split("^")[2]);
            }
        }


        function replaceChar(v) {
            return v = v.replace(/\^/g, '');
        }

        function OnShiftRequest(e) {

            ez = e.parentNode.parentNode.cells[10].childNodes[0].innerText;
            var r = confirm("Do You Want To Confirm For The Request(s)");
            if (r == true) {
                hospcode = $("#HospCode").val();
                $('#divResultDiv').empty();
                var DataToSave = DataToSave + "ShiftRequest";
                var SRNo = e.parentNode.parentNode.cells[10].childNodes[0].innerText;
                var SrDate = e.parentNode.parentNode.cells[10].childNodes[1].innerText;
                DataToSave = DataToSave + '^' + SRNo + '~' + SrDate;
                DataToSave = DataToSave + "|";

                DataToSave = DataToSave.replace('"', '');
                DataToSave = replaceChar(DataToSave);
                var vParam = 'Type=ShiftRequest&DataToSave=' + DataToSave + '&hosp_code=' + hospcode;
                var url = "../CommonForms/NSDataEntry.aspx";
                GetDataFromServer(url, vParam, OnShiftRequestComplete, OnFail);

            }

        }


        function onpopupload(url) {
            iframe = document.getElementById("LoadChild");
            if (url.indexOf("?") < 0) { iframe.src = url + "?nocache=" + Math.random(); }
            else { iframe.src = url + "&nocache=" + Math.random(); }

            return false;
        }

        function PopupDetails(e) {
            wardcode = document.getElementById('hidWardCode').value;
            var PtNo = $.trim(e.cells[1].innerText);
            var PtName = $.trim(e.cells[3].innerText);
            var IpNo = $.trim(e.cells[2].innerText);
            var ReqNo = $(e).find("[id*=_hidReqNo]")[0].value;
            var bdcode = $(e).find("[id*=_hidBedCode]")[0];
            var rtcode = $(e).find("[id*=_hidRTCode]")[0];
            var rccode = $(e).find("[id*=_hidRCCode]")[0];
            var reqrtcode = $(e).find("[id*=_hidReqRtCode]")[0];
            var reqrccode = $(e).find("[id*=_hidReqRcCode]")[0];
            var occup_type = $(e).find("[id*=_hidOccupType]")[0];
            var roomcatname = $(e).find("[id*=_hidRoomCatName]")[0];
            var roomtypename = $(e).find("[id*=_HidRoomTypeName]")[0];
            var reqbdcode = $(e).find("[id*=_hidRBedCode]")[0];
            var reqnscode = $(e).find("[id*=_hidRNSCode]")[0];
            var remarks = $(e).find("[id*=_hidRemarks]")[0];
            var reqdate = $(e).find("[id*=_hidReqDate]")[0];
            var rmslno = $(e).find("[id*=_hidRmSlno]")[0];
            url = '../NS/NS_BedTransferandShift.aspx?PatCode=' + PtNo + '&PatName=' + PtName + '&IpNo=' + IpNo + '&ReqNo=' + ReqNo +
                '&BdCode=' + bdcode.value + '&RtCode=' + rtcode.value + '&RcCode=' + rccode.value + '&ReqRtCode=' + reqrtcode.value +
                '&ReqRcCode=' + reqrccode.value + '&OccupType=' + occup_type.value + '&RoomCatName=' + roomcatname.value +
                '&RoomTypeName=' + roomtypename.value + '&ReqBdCode=' + reqbdcode.value + '&ReqNsCode= ' + reqnscode.value +
                '&Remarks=' + remarks.value + '&vWardCode=' + wardcode + '&ReqDate=' + reqdate.value + '&Rmallslno=' + rmslno.value;

            onpopupload(url);
            $('#Div_Table_Detl').show();
        }

    </script>
</head>
<body>
    <form id="form1" runat="server">
        <asp:ScriptManager ID="ScriptManager1" runat="server">
        </asp:ScriptManager>
        <input type="hidden" id="hidWardCode" value='<%: Session("OutletCode") %>' />
        <div id="SummaryDiv" style="height: 560px; padding: 2px; width: 100%; box-sizing: border-box">
            <asp:UpdateProgress ID="divLoadMessage" runat="server">
                <ProgressTemplate>
                    <div class="divNormalMessage">
                        Processing.. Please Wait...
                    </div>
                </ProgressTemplate>
            </asp:UpdateProgress>
            <div id="divMessage" class="divNormalMessage" style="display: none">
            </div>
            <asp:UpdatePanel ID="UpdatePanel1" runat="server">
                <ContentTemplate>
                    <div style="height: 97%; overflow: auto">
                        <asp:Repeater ID="RptItemDetails" runat="server">
                            <HeaderTemplate>
                                <table style="width: 100%">
                            </HeaderTemplate>
                            <ItemTemplate>
                                <tr onclick="PopupDetails(this);" style="width: 100%;height:20px">
                                    <td style="width: 5%">
                                        <%#Convert.ToString(Container.ItemIndex + 1)%>
                                    </td>
                                    <td style="width: 13%;">
                                        <%#Convert.ToString(Container.DataItem("PT_NO"))%>
                                    </td>
                                    <td style="width: 10%;">
                                        <%#Convert.ToString(Container.DataItem("IP_NO"))%>
                                    </td>
                                    <td style="width: 11%; word-wrap: break-word; white-space: normal;">
                                        <%#Convert.ToString(Container.DataItem("PATNAME"))%>
                                    </td>
                                    <td style="width: 14%;">
                                        <%#Convert.ToString(CDate(Container.DataItem("RequestDate")).ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture))%>
                                    </td>
                                    <td style="width: 14%;">
                                        <%#Convert.ToString(IIf(Container.DataItem("AssetStatus") = "P", "Pending", "Confirmed"))%>
                                    </td>
                                    <td style="width: 14%;">
                                        <%#Convert.ToString(IIf(Container.DataItem("IpStatus") = "P", "Pending", "Confirmed"))%> 
                                    </td>
                                    <td style="width: 14%;">
                                        <%#Convert.ToString(IIf(Container.DataItem("ShiftStatus") = "P", "Pending", "Confirmed"))%>
                                        <input id="hidReqNo" type="hidden" runat="server" value='<%#Convert.ToString(Container.DataItem("ReqNo"))%>' />
                                        <input type="hidden" id="hidReqDate" runat="server" value='<%#Convert.ToString(Container.DataItem("RequestDate"))%>' />
                                        <input type="hidden" id="hidAssetStatus" runat="server" value='<%#Convert.ToString(Container.DataItem("AssetStatus"))%>' />
                                        <input type="hidden" id="hidIPStatus" runat="server" value='<%#Convert.ToString(Container.DataItem("IpStatus"))%>' />
                                        <input type="hidden" id="hidBedCode" runat="server" value='<%#Convert.ToString(Container.DataItem("BD_CODE"))%>' />
                                        <input type="hidden" id="hidRTCode" runat="server" value='<%#Convert.ToString(Container.DataItem("RT_CODE"))%>' />
                                        <input type="hidden" id="hidRCCode" runat="server" value='<%#Convert.ToString(Container.DataItem("RC_CODE"))%>' />
                                        <input type="hidden" id="hidReqRtCode" runat="server" value='<%#Convert.ToString(Container.DataItem("BSC_REQRTCODE"))%>' />
                                        <input type="hidden" id="hidReqRcCode" runat="server" value='<%#Convert.ToString(Container.DataItem("BSC_REQRCCODE"))%>' />
                                        <input type="hidden" id="hidOccupType" runat="server" value='<%#Convert.ToString(Container.DataItem("BSC_OCCUPTYPE"))%>' />
                                        <input type="hidden" id="hidRoomCatName" runat="server" value='<%#Convert.ToString(Container.DataItem("ROOMCATNAME"))%>' />
                                        <input type="hidden" id="HidRoomTypeName" runat="server" value='<%#Convert.ToString(Container.DataItem("ROOMTYPENAME"))%>' />
                                        <input type="hidden" id="hidRBedCode" runat="server" value='<%#Convert.ToString(Container.DataItem("BSC_REQBDCODE"))%>' />
                                        <input type="hidden" id="hidRNSCode" runat="server" value='<%#Convert.ToString(Container.DataItem("BSC_REQNSCODE"))%>' />
                                        <input type="hidden" id="hidRemarks" runat="server" value='<%#Convert.ToString(Container.DataItem("BSC_REMARKS"))%>' />
                                        <input type="hidden" id="hidShiftStatus" runat="server" value='<%#Convert.ToString(Container.DataItem("ShiftStatus"))%>' />
                                        <input type="hidden" id="hidPaCode" runat="server" value='<%#Convert.ToString(Container.DataItem("PAN_CODE"))%>' />
                                        <input type="hidden" id="hidPtNo" runat="server" value='<%#Convert.ToString(Container.DataItem("PT_NO"))%>' />
                                        <input type="hidden" id="hidIpNo" runat="server" value='<%#Convert.ToString(Container.DataItem("IP_NO"))%>' />
                                        <input type="hidden" id="hidRmSlno" runat="server" value='<%#Convert.ToString(Container.DataItem("rmallslno"))%>' />
                                    </td>
                                </tr>
                            </ItemTemplate>
                            <FooterTemplate>
                                </table>
                            </FooterTemplate>
                        </asp:Repeater>
                        <div class="Clear">
                        </div>
                        
                    </div>

                    <div id="Div_Table_Detl" runat="server" style="display: none; overflow: hidden;">
                        <iframe id="LoadChild" style="width: 100%; height: 100%; border: 0px; overflow: hidden; border: none;"></iframe>
                    </div>
                </ContentTemplate>
            </asp:UpdatePanel>
        </div>
    </form>
</body>
</html>
