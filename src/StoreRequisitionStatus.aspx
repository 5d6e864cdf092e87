<%@ Page EnableEventValidation="false" Language="VB" AutoEventWireup="false"
    CodeBehind="StoreRequisitionStatus.aspx.vb" Inherits="Indent_StoreRequisitionStatus" %>

<!DOCTYPE html>
<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">
    <title>Stock Consumption</title>
    <link href="../css/EMRPatientRecord.css" rel="stylesheet" type="text/css" />
    <link href="../css/NSStyle.css" rel="stylesheet" type="text/css" />
    <link href="../css/EMRStyle.css" rel="stylesheet" type="text/css" />
    <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css" rel="stylesheet"
        type="text/css" />
    <link href="../CSS/jquery-DT-pagination.css" rel="stylesheet" type="text/css" />

    <script type="text/javascript" language="javascript" src="../Jscript/json2.js"></script>

    <script type="text/javascript" language="javascript" src="../Jscript/Startercode/Starter.js"></script>

    <script type="text/javascript" language="javascript" src="../StockManagement/media/TableTools.js"></script>

    <script type="text/javascript" language="javascript" src="../Dtcss/jquery-DT-pagination.js"></script>

    <script type="text/javascript" language="javascript" src="../Jscript/Indent/StoreRequisitionStatus.js"></script>

</head>

    <script type="text/javascript" language="javascript">

       $(function () {
            $("#imgbtn_excel").click(function (event) {           
                    $("#txtdocno").val()
                    $("#Txt_Description").val()
                $("#<%=MsgButton.ClientID %>").click();
                event.preventDefault();
            });
        });
    </script>

<body>
    <form id="StoreRequisition" runat="server">
    <input type="hidden" id="hdn_itcode" runat="server" />
    <script language="javascript" src="../Jscript/GetDateTime.js">             
    </script>
    <script language="javascript" src="../Jscript/Indent/StoreRequisitionView.js"></script>
        <asp:ScriptManager ID="ScriptManager1" runat="server">
        </asp:ScriptManager>
        <asp:UpdateProgress ID="updateProgress1" runat="server">
            <ProgressTemplate>
                <div class="divLoadStatus" style="top: 4px">
                    Working...Please Wait...
                </div>
            </ProgressTemplate>
        </asp:UpdateProgress>
        <asp:UpdatePanel ID="UpdatePanel1" runat="server">
            <ContentTemplate>
            <div style="width: 75%" align="center" class="PageTitle">
                <div style="width: 12%">
                        <input id="hdnPageState" type="hidden" runat="server" value="I" />
                        <input type="hidden" id="hdnEdtDbSerialNo" runat="server" value="" />
                        <input type="hidden" id="hdnRequsetFrom" runat="server" value="" />
                        <input type="hidden" id="hdnOutletCode" runat="server" value="" />
                        <input type="hidden" id="hdnReqDocId" runat="server" value="" />
                        <input type="hidden" id="hdnReqType" runat="server" value="P" />
                        <input type="hidden" id="hdnReqtBy" runat="server" value="" />
                        <input type="hidden" id="hdnPriority" runat="server" value="H" />
                        <input type="hidden" id="hdnReqTo" runat="server" value="S" />
                        <input type="hidden" id="hdnReqFrom" runat="server" value="" />
                        <input type="hidden" id="hdnPharCode" runat="server" value="" />
                        <input type="hidden" id="hdnStoreCode" runat="server" value="" />
                        <input type="hidden" id="hdnActionState" runat="server" />
                </div>
                <tr>
                    <td>
                        <input type="text" id="txtdocno" runat="server" name="txtFDate" style="width: 70px;"
                            tabindex="1" class="clsDictList" maxlength="6" onkeypress="return NumOnly(event)" />
                    </td>
                    <td>
                                    <input type="text" id="txtFDate" runat="server" name="txtFDate" style="width: 100px;"
                                        tabindex="1" class="Mandatory" readonly="readOnly" />                    
                                </td>
                                <td>
                                    To
                                </td>
                                <td>
                                    <input type="text" id="txtTDate" runat="server" name="txtTDate" style="width: 100px;"
                                        tabindex="2" class="Mandatory" readonly="readOnly" />                                       
                                </td>
                                <td>
                                    <span id="Span3" runat="server" style="cursor: default; margin-left: 1%; padding-right: 2%;">Clinic</span>&nbsp;&nbsp;&nbsp;
                                </td>
                                <td>
                                    <asp:DropDownList ID="ddlClinic" runat="server" EnableTheming="True" AutoPostBack="true"
                                        Style="width:150px;" CssClass="Mandatory" OnSelectedIndexChanged="ddlClinic_SelectedIndexChanged">
                                    </asp:DropDownList>
                                </td>
                                <td>
                                    <span id="Span1" runat="server" style="cursor: default; margin-left: 1%; padding-right: 2%;">Outlet</span>&nbsp;&nbsp;&nbsp;
                                </td>
                                <td> 
                                    <asp:DropDownList ID="ddlOutlet" runat="server" EnableTheming="True" Style="width:150px;"
                                        CssClass="Mandatory">
                                    </asp:DropDownList>
                                </td>
                                <td>
                                    <asp:Button ID="imgsearch" runat="server" EnableTheming="True" Style="margin-top:0px;"
                                        CssClass="NewButton" Text="Search" TabIndex="9" />
                    </td>
                </tr>
                <div style="width: 100%; overflow-y: scroll; overflow-x: hidden; height: 350px" align="left">
                    <fieldset>
                        <asp:Repeater ID="RptrStoreRequestTable" runat="server">
                            <HeaderTemplate>
                                <table id="tblStoreRequest" class="tblPendingOrder1" border="1" width="100%">
                                    <thead>
                                        <tr>
                                            <th class='tblhead' style="text-align: left; width: 3%;">
                                                #
                                            </th>
                                            <th class='tblhead' style="text-align: left; width: 7%;">
                                                Date
                                            </th>
                                            <th class='tblhead' style="text-align: left; width: 15%;">
                                                From Clinic
                                            </th>
                                            <th class='tblhead' style="text-align: left; width: 13%;">
                                                From Outlet
                                            </th>
                                            <th class='tblhead' style="text-align: left; width: 15%;">
                                                To Clinic
                                            </th>
                                            <th class='tblhead' style="text-align: left; width: 10%;">
                                                To Outlet
                                            </th>
                                            <th class='tblhead' style="text-align: left; width: 15%;">
                                                STPH
                                            </th>
                                            <th class='tblhead' style="text-align: left; width: 7%;">
                                                Status
                                            </th>
                                            <th class='tblhead' style="text-align: left; width: 7%;">
                                                Remarks
                                            </th>
                                            <th class='tblhead' style="text-align: left; width: 8%;">
                                                Src Req
                                            </th>
                                        </tr>
                                    </thead>
                            </HeaderTemplate>
                            <ItemTemplate>
                                    <tr onclick="PopupDetails(this);" title="Click to view details">
                                        <td class='' style="text-align: left; width: 3%;">
                                            <%# Container.ItemIndex + 1 %>
                                        </td>
                                        <td class='' style="text-align: Left; width: 7%;">
                                            <%# Container.DataItem("sr_no") %>
                                            <input type="hidden" id="hidReqNo" runat="server" value='<%# Container.DataItem("sr_no") %>' />
                                        </td>
                                        <td class='' style="text-align: Left; width: 15%;">
                                            <%# Container.DataItem("srd_date") %>
                                        </td>
                                        <td class='' style="text-align: Left; width: 13%;"
                                            title='<%# Container.DataItem("FromClinic") %>'>
                                            <%# Container.DataItem("FromClinic") %>
                                        </td>
                                        <td class='' style="text-align: Left; width: 15%">
                                            <%# Container.DataItem("outlet") %>
                                        </td>
                                        <td class='' style="text-align: Left; width: 10%"
                                            title='<%# Container.DataItem("ToClinic") %>'>
                                            <%# Container.DataItem("ToClinic") %>
                                        </td>
                                        <td class='' style="text-align: left; width: 15%">
                                            <%# Container.DataItem("STPH") %>
                                        </td>
                                        <td class='' style="text-align: left; width: 7%">
                                            <%# Container.DataItem("status") %>
                                        </td>
                                         <td class='' style="text-align: left; width: 7%">
                                            <%# Container.DataItem("Remarks") %>
                                        </td>
                                        <td class='' style="text-align: Left; width: 8%">
                                            <%# Container.DataItem("Src_Request") %>
                                        </td>
                                    </tr>
                                </ItemTemplate>
                            <FooterTemplate>
                                    </tbody>
                                    </table>
                                </FooterTemplate>
                        </asp:Repeater>
                    </fieldset>
                </div>
                <br />
                    <input type="button" id="btnPrint" value="Print" runat="server" class="NewButton"
                        style="height: 30px; width: 100px; display: none;" />
                    <input type="button" id="viewList" runat="server" class="NewButton" value="View Previous"
                        style="height: 30px; width: 100px; display: none;" onclick="ChagePageView()" />
                    <asp:Button ID="imgbtn_excel" runat="server" Text="XLS" EnableTheming="True" class="NewButton"
                        Style="height: 30px; width: 100px;" />
                    <asp:Button ID="btnWord" runat="server" EnableTheming="True" Text="Word" class="NewButton"
                        Style="height: 30px; width: 100px;" />
                    <asp:Button ID="btnCancel" runat="server" EnableTheming="True" Visible="false" Text="Cancel"
                        class="NewButton" Style="height: 30px; width: 100px; top: 0px; left: 1px;" />
                    <input name="CloseButton" type="button" class="NewButton" id="CloseButton" value="Close[Alt+O]" accesskey="O"
                        style="height: 30px; width: 100px;" />
                    <asp:Button ID="MsgButton" runat="server" EnableTheming="True"
                        Text="" class="NewButton" Style="height: 30px; width: 100px; top: 0px; left: 0px; display: none" />
                    <asp:Button ID="hidden_button" runat="server" EnableTheming="True" Text="" ClientIDMode="Static"
                        Style="display: none" />
                    <asp:Button ID="btnFill" runat="server" EnableTheming="True" Text="" class="NewButton"
                        Style="height: 30px; width: 100px; top: 0px; left: 0px; display: none" />
                    <input type="hidden" id="hdnSerial" runat="server" value="" />
                    <input type="hidden" id="hdntype" runat="server" value="" />
                    <input type="hidden" id="hdn_value" runat="server" value="" />
                </div>

                <div id="divDisplayHead" style="display: none;">
                    <div id="divDisplay" runat="server" style="display: none;">
                    </div>
                </div>
                <div id="Div_Table_Detl" runat="server" style="display: none; width: 100%; height: 100%; overflow: hidden;">
                    <iframe id="LoadChild" style="width: 100%; height: 100%; overflow: hidden; border: none;"></iframe>
                </div>
            </ContentTemplate>
            <Triggers>
                <asp:PostBackTrigger ControlID="hidden_button" />
                <asp:PostBackTrigger ControlID="btnWord" />
                <asp:PostBackTrigger ControlID="MsgButton" />
                <asp:PostBackTrigger ControlID="imgbtn_excel" />
            </Triggers>
        </asp:UpdatePanel>

    </form>
</body>
</html>
