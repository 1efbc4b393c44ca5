<%@ Page Language="VB" AutoEventWireup="false" ValidateRequest="false" CodeFile="Assessment.aspx.vb" Inherits="PAssessment_Assessment" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <title>Patient Assessment</title>
    <link href="css/style.css" rel="stylesheet" type="text/css" />
    <link rel="shortcut icon" href="../Img/favicon.ico" />
    <link href="../css/EMRStyle.css" rel="stylesheet" type="text/css" />
    <link href="../css/EMRPatientRecord.css" rel="Stylesheet" type="text/css" />
    <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css" rel="stylesheet" />

    <script src="../Scripts/jquery.min.js" type="text/javascript"></script>
    <script src="Assessment.js" type="text/javascript"></script>

    <script type="text/javascript">
        function OnBlurEvnt(id, evt, inp) {

            if (id == 'ddlAdmittedAsCase' || id == 'ddlDiagnosisFlag' || id == 'ddlComorbidFlag' || id == 'ddlComplicationFlag' || id == 'ddlAllergyRemarks') {
                inp.style.backgroundColor = "#FFC381";
            }

        }
        function EMRPatient() {
            debugger;

            //        
            //            if ('<%=HttpUtility.JavaScriptStringEncode(Request("PageFrom"))%>' == 'EMRTransaction' && '<%=HttpUtility.JavaScriptStringEncode(Request("Flag"))%>' == 'New') {
            //                $("#tab-2").hide();
            //            }
        }
        $(document).ready(function () {
            if ('<%=HttpUtility.JavaScriptStringEncode(Request("PageFrom"))%>' == 'EMRTransaction') {
                url = '../MailBox/EPrescriptionMain.aspx?IpNo=' + '<%=HttpUtility.JavaScriptStringEncode(Request("IPNO"))%>' + '&DoctorCode=' + '<%=HttpUtility.JavaScriptStringEncode(Request("DoCode"))%>' + '&Cmodule=' + '<%=HttpUtility.JavaScriptStringEncode(Request("Cmodule"))%>';
            }
            else if ('<%=HttpUtility.JavaScriptStringEncode(Request("Cmodule"))%>' == "WE") {
                url = 'PatientConformation.aspx?Pt_No=' + $("#txtPatientID").val() + '&Cmodule=' + '<%=HttpUtility.JavaScriptStringEncode(Request("Cmodule"))%>' + '&DoCode=' + '<%=HttpUtility.JavaScriptStringEncode(Request("DoCode"))%>';
            }
            else {
                url = 'PatientConformation.aspx?Pt_No=' + $("#txtPatientID").val() + '&Cmodule=' + '<%=HttpUtility.JavaScriptStringEncode(Request("Cmodule"))%>';

            }
            $("#BtnPatientConf").click(function (event) {
                event.preventDefault();
                showLoading();
                $('#form1').find("input[type=text],select").each(function () {
                    if ($(this).attr("id") != 'undefined' && $(this).attr("class") != "input_type_tble5 Mandatory" && $(this).val() == "") {
                        $(this).val('0');

                    }

                });

                if (document.getElementById('txtPatientID').value == "") {
                    showalertSummary("Please Enter the Patient No", "txtPatientID")
                    return;
                }
                if ($("#hidPtcType").val() == '') {
                    document.getElementById('txtPatientID').value = "";
                    return;
                }
                document.getElementById('hidLocationBase').value = "PatientConf";
                $("#btPatient").click();

            });
            $("#btnEmrPatient").click(function (event) {
                event.preventDefault();
                showLoading();
                $('#form1').find("input[type=text],select").each(function () {
                    if ($(this).attr("id") != 'undefined' && $(this).attr("class") != "input_type_tble5 Mandatory" && $(this).val() == "") {
                        $(this).val('0');

                    }
                });

                if (document.getElementById('txtPatientID').value == "") {
                    showalertSummary("Please Enter the Patient No", "txtPatientID")
                    return;
                }
                if ($("#hidPtcType").val() == '') {
                    document.getElementById('txtPatientID').value = "";
                    return;
                }
                document.getElementById('hidLocationBase').value = "EMR";
                $("#btPatient").click();

            });
            $("#BtnAssessment").click(function (event) {
                event.preventDefault();
                showLoading();
                $('#form1').find("input[type=text],select").each(function () {
                    if ($(this).attr("id") != 'undefined' && $(this).attr("class") != "input_type_tble5 Mandatory" && $(this).val() == "") {
                        $(this).val('0');

                    }
                });
                if ($("#hidBillNo").val() == '') {
                    return;
                }
                document.getElementById('hidLocationBase').value = "Assessment";
                $("#btPatient").click();

            });
            $("#btnRegister").click(function (event) {
                event.preventDefault();
                document.getElementById('txtPatientID').value = $("#txtPatientID").val();
                document.getElementById('hidLocationBase').value = "Register";
                $("#btPatient").click();
                event.preventDefault();
            });

        });
    </script>
</head>
<body>
    <form id="form1" runat="server">
    <asp:ScriptManager ID="ScriptManager1" runat="server">
    </asp:ScriptManager>
    <asp:UpdateProgress ID="updateProgress1" runat="server">
        <ProgressTemplate>
                    <div class="divLoadStatus" style="background-color:transparent; border:none; margin-top:20%">
                    <img src="../img/ILoad.GIF" alt="" />
                    </div>
                </ProgressTemplate>
    </asp:UpdateProgress>
    <div class="title_one" style="width: 85%; float: left;">
        <table width="100%">
            <tr>
                <td>
                    <asp:UpdatePanel ID="updPanel1" runat="server" UpdateMode="Conditional">
                        <ContentTemplate>
                     <input type="hidden" id="hdnCompanyName" runat="server" />
                    
             <input type="hidden" id="hdnCompanyCode" runat="server" />
                     <input id="hidDecimal" type="hidden" runat="server" />
                     <input id="hidRoomRate" type="hidden" runat="server" />
                     <input type="submit" id="btPatient" runat="server" style="display: none;" />
                            <asp:Button ID="btnBedStatus" runat="server" CssClass="NewButton"
                                ToolTip="Bed Status" Text="Bed Status" TabIndex="-1" Font-Size="Small" />
                            <asp:Button ID="btnPatientBillsHistory" runat="server" CssClass="NewButton"
                                ToolTip="Patient Bills History" Text="Patient Bills" TabIndex="-1" Font-Size="Small" />
                            <input type="button" id="BtnPrevAproxCalculations" class="NewButton"   value="Approximate Calculations"
                                tabindex="-1" style="font-size: small; display: none;" />
                            <input type="button" id="btnViewSchedule" runat="server" class="NewButton" value="Assessment History"
                                tabindex="-1" style="font-size: small;display: none; " title="Assessment History" />
                            <input type="text" id="txtPatientID" name="txtPatientID" runat="server" maxlength="10" class="Mandatory"
                                autocomplete="off" style="width: 90px; font-weight: bold;" />
                    <div style="width: 100%; float: left; margin-left: 5%; font-weight: 100">
                        <table width="200%">
                            <tr style="line-height: 25px;">
                                <td>
                                    <label id="lblName" runat="server" style="font-weight: bold; white-space: nowrap;text-overflow:ellipsis;max-width:160px;    display: inline-block;overflow: hidden;
                                            color: rgb(8, 145, 223)">
                                        </label>
                                </td>
                                <td>
                                    <label id="lblAgeGender" runat="server" style="font-weight: bold; color: rgb(8, 145, 223)">
                                        </label>
                                </td>
                                <td>
                                    <b>
                                        <label id="lblGuardian" runat="server" style="font-weight: bold; color: rgb(8, 145, 223)">
                                        </label>
                                    </b>&nbsp;&nbsp;
                                </td>
                                <td>
                                    <div>
                                        <asp:Label ID="lblPtTypel" runat="server" Style="font-weight: bold; color: rgb(8, 145, 223)"></asp:Label>
                                        <input type="hidden" id="hidPtcType" runat="server" />
                                    </div>
                                </td>
                                <td>
                               <div id="divAssessmentNo" runat="server" style="width :80%;  margin-top: 0px;">
                <span>Assessment No</span>
              
                <label id="lblAssessmentNo" runat="server" style="display :none ;  font-weight: bold; color: rgb(8, 145, 223)">
                </label>
                                    <label id="lblAssessmentCode" runat="server" style=" font-weight: bold; color: rgb(8, 145, 223)">
                </label>
            </div>
                                </td>
                                <td>
                                    <div style="width: 100%; float: right;">
                                        <span>IP#</span>
                                        <asp:Label ID="lblIpNo" runat="server" Style="font-weight: bold; color: rgb(8, 145, 223)"></asp:Label>
                                    </div>
                                </td>
                            </tr>
                        </table>
                    </div>
                        </ContentTemplate>
                        <Triggers>
                            <asp:AsyncPostBackTrigger ControlID="btPatient" EventName="ServerClick" />
                            <asp:AsyncPostBackTrigger ControlID="btnTempSave" EventName="ServerClick" />
                        </Triggers>
                    </asp:UpdatePanel>
                </td>
            </tr>
        </table>
    </div>
    <input type="text" id="txtRoomCategory" runat="server" data-name="" autocomplete="off"
        style="width: 300px" class="input_type_tble5 Mandatory" />
    <input type="hidden" id="Hidden2" runat="server" />
    </form>
</body>
</html>
