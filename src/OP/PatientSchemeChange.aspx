<%@ Page Language="VB" AutoEventWireup="false" CodeFile="PatientSchemeChange.aspx.vb" Inherits="PatientSchemeChange" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">
    <title></title>
    <meta http-equiv="X-UA-Compatible" content="IE=edge" />
    <meta content="" name="description" />
    <meta content="" name="author" />
    <script src="../js/jquery-1.10.2.js?v=1" type="text/javascript"></script>
    <link href="../css/DemographicStyles.css?v=1" rel="stylesheet" />
    <link href="../css/OPOrderSheet.css?v=1" rel="stylesheet" />
    <link href="../css/SysatroCSS.css?v=1" rel="stylesheet" />

    <script type="text/javascript">

        $(document).ready(function () {
            if ('<%=Session("HoCode")%>.toString()'.length > 0) {
                            HCode = '<%=Session("HoCode").ToString()%>';
            }
        });

        // Shows an Info, Warning or Error text in divMessage.
        function ShowError(kind, text) {
            $(function () {
                $('#divMessage').text(text).show();
            });
        }

        // Looks the entered patient up among today's visits and fills the screen with what comes back.
        function GetPatientDetails() {
            var now = new Date();
            var visitdate = now.getFullYear() + '-' + ('0' + (now.getMonth() + 1)).slice(-2) + '-' + ('0' + now.getDate()).slice(-2);
            $.ajax({
                type: 'POST',
                url: 'PatientSchemeChange.aspx/GetPatientDetails',
                contentType: 'application/json; charset=utf-8',
                dataType: 'json',
                data: JSON.stringify({ paramData: { patno: $.trim($('#txtPatient').val()), visitdate: visitdate, hocode: HCode } }),
                success: function (response) {
                    var d = response.d;
                    if (d.message) {
                        ShowError('Warning', d.message);
                        return;
                    }
                    $('#txtPatient').val(d.patientNo);
                    $('#lblPatName').text(d.PatientName);
                    $('#lblAddress').text(d.Address);
                    $('#lblMobile').text(d.Mobile);
                    $('#divScheme').text(d.Scheme);
                    $('#hidSchemeCode').val(d.SchemeCode);
                    $('#hdnVisitNo').val(d.VisitNo);
                    $('#txtvalidFrom').val(d.ValidFrom || '');
                    $('#txtValidTo').val(d.ValidTo || '');
                }
            });
        }

        $(document).on('change', '#txtPatient', GetPatientDetails);
        $(document).on('change', '#txtScheme', function () { $('#hdnschemecode').val($.trim($(this).val())); });
        $(document).on('click', '#btnClose', function () { window.close(); });

    </script>
</head>
<body>
    <form id="form1" runat="server">
        <asp:ScriptManager ID="ScriptManager1" runat="server">
        </asp:ScriptManager>
        <asp:UpdateProgress ID="divLoadMessage" runat="server" >
            <ProgressTemplate>
                <div class="divNormalMessage">
                    Processing.. Please Wait...
                </div>
            </ProgressTemplate>
        </asp:UpdateProgress>
        <div id="divMessage" class="divNormalMessage" style="display: none">
        </div>
     
                <input type="hidden" id="hidOpnKey" runat="server" />
                <input type="hidden" id="hidMode" runat="server" />
    
   <asp:UpdatePanel runat="server" ID="UpdatePanel1">
        <ContentTemplate>
            <div style="height:346px; overflow: auto;">
                <table style="width: 100%;">
                    <tr style="height: 40px;">
                        <td class="FieldLabel" style="width: 14%;">
                            Patient
                        </td>
                        <td style="width: 56%;">
                            <input type="text" id="txtPatient" runat="server" class="Mandatory" />
                        </td>

                    </tr>
                    <tr style="height: 40px;">
                        <td class="FieldLabel" style="width: 14%;">
                            Payment
                        </td>
                        <td style="width: 56%;">
                            <div id="divScheme" runat="server" tabindex="12" class="bedshift_popup_txt2 DivText" style="width:95%;">
                                                    </div>
                                                    <input type="hidden" id="hidSchemeCode" runat="server" />
                                                        <input type="hidden" id="hdnVisitNo" runat="server" />
                           </td>
                              <td class="FieldLabel">
                                               Scheme
                           </td>
                                            <td>
                                               <input type="text" id="txtScheme" runat="server" style="width:95%;" class="Mandatory" />
                                             <input type="hidden" id="hdnschemecode" runat="server" />
                           </td>

                            <td class="FieldLabel">
                                             <td id="tdLabelValidFrom" runat="server" visible="false" style="font-weight:bold;">
                                             Valid From 
                                             </td>
                                              <td id="tdValidFrom" runat="server" visible="false">
                                              <input type="text" id="txtvalidFrom" runat="server" style="width:80%;" class="Mandatory" /> 
                                             </td>
                                              <td id="tdLabelValidTo" runat="server" visible="false" style="font-weight:bold;">
                                             Valid To 
                                             </td>
                                              <td id="tdValidTo" runat="server" visible="false">
                                              <input type="text" id="txtValidTo" runat="server" style="width:60%;" class="Mandatory" /> 
                                             </td>
                           </td>

                    </tr>
                </table>
            </div>
            <div style="width: 100%; height: 280px; margin-top: 2%; overflow: auto;">
                 <fieldset>
                                <legend>Patient Details</legend>
                                <div>
                                    <span class="FieldLabel" style="width: 8%;">Patient Name:</span>
                                   <label runat="server" id="lblPatName" class="ValueText" style="margin-left: 4%;"></label>
                                    <span class="FieldLabel" style="width: 8%;">Address:</span>
                                    <label runat="server" id="lblAddress" class="ValueText" style="margin-left: 4%;"></label>
                                    <span class="FieldLabel" style="width: 8%;">Mobile:</span>
                                    <label runat="server" id="lblMobile" class="ValueText" style="margin-left: 4%; "></label>
                                </div>
                            </fieldset>
                </div>
        </ContentTemplate>
        <Triggers>
            <asp:AsyncPostBackTrigger ControlID="btnAddScheme" EventName="ServerClick" />
        </Triggers>
       </asp:UpdatePanel>
                <div style="width: 100%; text-align: center; margin-top: 1%; height:50px;">
                   <input type="button" id="btnAddScheme" runat="server" class="NewButton" value="Change Scheme" style="min-width:100px;height:30px;" />
                   <input type="button" id="btnRemove" runat="server" class="NewButton" style="min-width:100px;height:30px;" value="Remove Scheme"/> 
                      <input type="button" id="btnClose" runat="server" class="NewButton"  value="Close" style="min-width:100px;height:30px;"/> 
                </div>
               
          
        
          
          
    </form>
</body>
</html>
