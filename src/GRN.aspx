<%@ Page Title="Item wise Search" Language="VB" AutoEventWireup="false" CodeFile="GRN.aspx.vb"
    Inherits="PharmacyStore_GRN" EnableEventValidation="false" %>

<!DOCTYPE html>
<html>
<head runat="server">
    <title>Item wise Search</title>
    <link href="../CSS/EMRStyle.css" rel="stylesheet" type="text/css" />
    <link href="../CSS/EMRPatientRecord.css" rel="stylesheet" type="text/css" />
    <script src="../jqueryui/js/jquery-1.9.0.js" type="text/javascript"></script>
    <script src="../jqueryui/js/commonScript.js" type="text/javascript"></script>
    <script src="../jqueryui/js/Consultation.js" type="text/javascript"></script>
    <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css" rel="stylesheet" type="text/css" />
    <style type="text/css">
        .inputamt {
            text-align: right;
        }
        .HoldPendGRN{
          background-color:Black;  
            color:White;
        }
    </style>
    <link rel="Stylesheet" type="text/css" href="css/CommonStyles.css" />
    <script type="text/javascript">
        var pageFrom = '<%= Request("Pagefrom") %>';

        function SetItemHospital(paramData) {
            if ('<%= ViewState("CentralHospital") %>' == "True") {
                paramData.mhcode = $("#ddlHospital").val();
            }
            else {
                paramData.mhcode = '<%= Session("HoCode") %>';
            }
        }

        function SetBatchHospital(paramData) {
            if ('<%= ViewState("CentralHospital") %>' == "True") {
                paramData.mhcode = $("#ddlHospital").val();
            }
            else {
                paramData.mhcode = '<%= Session("HoCode") %>';
            }
        }

        var editMode = '<%= Request("editmode") %>';
        var editModeOnLoad = '<%= Request("editmode") %>';
        var blockAdd = '<%= Request("BlockAdd") %>';
        var storeCounter = '<%= Session("StoreCounter") %>';
    </script>
</head>
<body>
    <form id="form1" runat="server">
    <asp:ScriptManager ID="ScriptManager1" runat="server" EnablePageMethods="true">
    </asp:ScriptManager>

    <asp:UpdateProgress ID="UpdateProgress1" runat="server" AssociatedUpdatePanelID="UpdHome">
        <ProgressTemplate>
                <div style="position:absolute; width: 61%; top: 3%;z-index:1;" class="divNormalMessage" >
                        Processing.. Please Wait...
                    </div>
            </ProgressTemplate>
    </asp:UpdateProgress>

        <input style="width:5em;" id="txtDocNo" runat="server" placeholder="Doc#" type="text" />
            <input style="width:5.5em;" id="txtDate" runat="server" disabled="disabled"
                                    readonly="readonly" onclick="GrnDateNewCal('txtDate','');" placeholder="Date" type="text" />
            <asp:DropDownList ID="DRPtype" runat="server" Style="width: 100%;">
                <asp:ListItem Selected="True" Value="C">Cash</asp:ListItem>
                <asp:ListItem Value="R">Credit</asp:ListItem>
            </asp:DropDownList>
         <input style="" id="txtReceivedOn" runat="server" onclick="NewCal(this);"
                                    placeholder="Received on" type="text" />
                                <input id="txtSupplierName" runat="server" autocomplete="Off" class="Mandatory divDicEnable" style="width: 96%;"
                                        placeholder="Supplier" type="text" autofocus />
                                <input type="hidden" id="hidSupplierName" runat="server" />
                                <input type="hidden" id="hidSupplierCode" runat="server" />
                                <input type="hidden" id="hidIGSTsupplier" runat="server" />
                                <input type="hidden" id="hidSupplierGSTtin" runat="server" />
                                <input type="hidden" id="hdnPendPO" runat="server" />
                                <input type="hidden" id="hdnPendTempGRN" runat="server" />
                                <input class="divDicEnable" id="txtManufacturerName" runat="server" autocomplete="Off"
                                            style="width: 86%;" placeholder="Manufacturer" type="text" />
                                        <input type="hidden" id="hidManufacturerName" runat="server" />
                                        <input type="hidden" id="hidManufacturerCode" runat="server" />
                                        <textarea id="txtDescription" runat="server" name="txtDescription" rows="2" cols="20"
                                            placeholder="Description" autocomplete="Off" style="width: 98%; text-align: left; padding-right: 2px; margin-top: 2px;resize:none;" maxlength="80"></textarea>
                            <input style="" id="txtBillDate" runat="server" onclick="NewCal(this);"
                                placeholder="Bill Date" type="text" />
                            <input style="" class="Mandatory" id="txtInvoiceNo" runat="server" placeholder="Invoice No."
                                type="text" maxlength="25" />
                            <input type="hidden" id="hidInvoiceNo" runat="server" value="" />

                             <asp:Button ID="BTNfrmPO" runat="server" Style="display: none;" Text="FrmPO" UseSubmitBehavior="false" />
    <asp:Button ID="BTNfrmTmpGRN" runat="server" Style="display: none;" Text="FrmTmpGRN"
        UseSubmitBehavior="false" />
    <asp:Button ID="BTNfrmHeldGRN" runat="server" Style="display: none;" Text="BTNfrmHeldGRN"
        UseSubmitBehavior="false" />

                            <input style="vertical-align: middle; float: left; margin-top: 0px; margin-left: 5px;" id="chkCess" runat="server" type="checkbox" />
                            <input style="vertical-align: middle; float: left; margin-top: 0px; margin-left: 3px;" id="chkGstInterState" runat="server" type="checkbox" />
                            <input onkeypress="return numOnly(event);" style="text-align: right;"
                                class="Mandatory" id="txtBillAmount" runat="server" placeholder="Bill Amount"
                                type="text" />
                            <input onkeypress="return NumbersOnly(event);" onkeyup="processCommonDiscount(this);"
                                style="text-align: right; float: right; width: 30%;" id="txtCashDicountPer" runat="server"
                                type="text" />
                            <input onkeypress="return NumbersOnly(event);" onkeyup="processAmount();"
                                style="text-align: right; float: right; width: 60%;" id="txtCashDicountAmount"
                                runat="server" type="text" />
                            <asp:Label ID="LBLtotal" runat="server" Style="text-align: right; float: right;"
                                CssClass="AmtValue"> </asp:Label>
            
    <script type="text/javascript">

        /////////////////////GRN complete code starts///////////////////////////////////////
        function PendPOAutoComplete() {
            $(function () {
                $("#txtPONo").autocomplete({
                    source: function (request, response) {
                        var param = { MHCode: ($('#<%=hidSessionValue.ClientID %>').val()).split('|')[0], ID: $('#<%=Request.QueryString("Type") %>').val(), prefixText: $('#txtPONo').val() };
                        $.ajax({
                            url: "GRN.aspx/PendPOList",
                            data: JSON.stringify(param),
                            dataType: "json",
                            type: "POST",
                            contentType: "application/json; charset=utf-8",
                            dataFilter: function (data) { return data; },
                            success: function (data) {
                                response(data.d);
                            },
                            error: function (XMLHttpRequest, textStatus, errorThrown) {
                                alert(textStatus);
                            }
                        });
                    },
                    delay: 500,
                    minLength: 1,
                    select: function (event, ui) {
                    }
                });
            });
            $('#<%=txtPONo.ClientID %>').focus();
        }

        function OrderAutoComplete() {
            $(function () {
                $("#txtPONo").autocomplete({
                    source: function (request, response) {
                        var param = { MHCode: ($('#<%=hidSessionValue.ClientID %>').val()).split('|')[0], ID: $('#<%=hidID.ClientID %>').val(), prefixText: $('#txtPONo').val() };
                        $.ajax({
                            url: "GRN.aspx/OrderList",
                            data: JSON.stringify(param),
                            dataType: "json",
                            type: "POST",
                            contentType: "application/json; charset=utf-8",
                            dataFilter: function (data) { return data; },
                            success: function (data) {
                                response(data.d);
                            },
                            error: function (XMLHttpRequest, textStatus, errorThrown) {
                                alert(textStatus);
                            }
                        });
                    },
                    delay: 500,
                    minLength: 1,
                    select: function (event, ui) {
                    }
                });
            });
            $('#<%=txtPONo.ClientID %>').focus();
        }

        /////////////////////////////////////////////////////////ADHOCDRUGADD CODE STARTS//////////////////////////////////////////
       
        function ManufacturerAutoComplete() {
            $(function () {
                $("#<%=txtManufacturerName.ClientID %>").autocomplete({
                    source: function (request, response) {
                        var paramData = { MHCode: ($('#<%=hidSessionValue.ClientID %>').val()).split('|')[0], prefixText: $("#<%=txtManufacturerName.ClientID %>").val() };
                        $.ajax({
                            url: "../Services/StoreItemService.asmx/GetManufacturer",
                            data: JSON.stringify(paramData),
                            dataType: "json",
                            type: "POST",
                            contentType: "application/json; charset=utf-8",
                            dataFilter: function (data) { return data; },
                            success: function (data) {
                                response(data.d);
                            },
                            error: function (XMLHttpRequest, textStatus, errorThrown) {
                                ShowMsgBox("msgNormal", "e", "Oops! something went wrong, Refresh the page and try again.");
                            }
                        });

                    },
                    delay: 500,
                    minLength: 3,
                    select: function (event, ui) {

                    },
                    close: function (event, ui) {
                        if ($("#<%=txtManufacturerName.ClientID %>").val() == "") {
                            $("#<%=hidManufacturerName.ClientID %>").val('');
                            $("#<%=hidManufacturerCode.ClientID %>").val('');
                        }
                    }
                });
            });
            $("#<%=txtManufacturerName.ClientID %>").focus();
        }

        /////////////////////////////////////////////////////////ADHOCDRUGADD CODE ENDS//////////////////////////////////////////

        function GetBatchValue() {
            var ItemCode;
        }

        /////////////////////////////////////////////////////////CheckBox//////////////////////////////////////////
        function clickCess() {
            if (document.getElementById('<%=chkCess.ClientID %>').checked == 1) {
                document.getElementById("txtCessPer").disabled = false;

            }
            else {
                document.getElementById('lblCessPercentage').innerText = 0;
                document.getElementById("txtCessPer").disabled = true;
            }
        }
        function checkAll(checkBoxRow) {
            if (checkBoxRow.checked) {
                $('#' + checkBoxRow.id).val(1);
            }
        }

        function fnValidate() {
            var num = parseInt(document.getElementById('hidGrnTableNo').value, 10);
            for (var x = 0; x < num; x++) {
                if (document.getElementById('CHKdel' + x) != null) {
                    var chkboxid = document.getElementById('CHKdel' + x);

                    if (document.getElementById('CHKdel' + x).value == 1) {
                        alert('Checked');
                        return confirm('Are you sure want to delete this row?');
                    }
                    else {

                        alert('Please check Delete Row!');
                        return false;

                    }
                }
            }
        }

        function SupplierAutoComplete() {
            $(function () {
                $("#<%=txtSupplierName.ClientID %>").autocomplete({
                    source: function (request, response) {
                        var paramData = { MHCode: ($('#<%=hidSessionValue.ClientID %>').val()).split('|')[0], prefixText: $("#<%=txtSupplierName.ClientID %>").val() };
                        $.ajax({
                            url: "../Services/StoreItemService.asmx/GetSuppliers",
                            data: JSON.stringify(paramData),
                            dataType: "json",
                            type: "POST",
                            contentType: "application/json; charset=utf-8",
                            dataFilter: function (data) { return data; },
                            success: function (data) {
                                response(data.d);
                            },
                            error: function (XMLHttpRequest, textStatus, errorThrown) {
                                ShowMsgBox("msgNormal", "e", "Oops! something went wrong, Refresh the page and try again.");
                            }
                        });

                    },
                    delay: 500,
                    minLength: 1,
                    select: function (event, ui) {
                    },
                    close: function (event, ui) {
                        if ($("#<%=txtSupplierName.ClientID %>").val() == "") {
                            $("#<%=hidSupplierName.ClientID %>").val('');
                            $("#<%=hidSupplierCode.ClientID %>").val('');
                            $("#<%=hidIGSTsupplier.ClientID %>").val('');
                        }
                    }
                });
            });
            $("#<%=txtSupplierName.ClientID %>").focus();
        }
    </script>
    </form>
</body>
</html>
