<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="IncidentReport.aspx.vb" Inherits="NS_IncidentReport" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">
    <title>Unusual Incident Report</title>
    <link href="../css/EMRStyle.css" rel="stylesheet" type="text/css" />
    <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css" rel="stylesheet" />
    <script type="text/javascript" src="../jqueryui/js/jquery-1.9.0.js"></script>
    <script type="text/javascript" src="../jqueryui/js/jquery-ui-1.10.0.custom.js"></script>
    <link href="../css/EMRPatientRecord.css" rel="stylesheet" type="text/css" />
    <link href="../CSS/jquery.datetimepicker.css" rel="stylesheet" type="text/css" />
    <script src="../DatePicker/jquery.datetimepicker.js" type="text/javascript"></script>
    <script src="../JS/IncidentReport.js?v=<%=DateTime.Today.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) %>" type="text/javascript"></script>

</head>
<body>
    <form id="formnew" runat="server">
        <asp:ScriptManager ID="ScriptManager1" runat="server"></asp:ScriptManager>

        <div>

            <div class="tab_container">
                <ul class="tabs">
                    <li id="INCIDENT" runat="server"
                        class="active">
                        <a href="#" rel="#tab_1_contents" id="tab1"
                            class="tab">Incident</a></li>
                    <li id="REMARK" runat="server">
                        <a href="#" rel="#tab_2_contents" id="tab2" class="tab">Remarks</a>
                    </li>
                </ul>

                <div id="tab_contents_container" class="tab_contents_container" style="width: 100%; box-sizing: border-box">
                    <div id="tab_1_contents" runat="server" class="tab_contents tab_contents_active" style="width: 100%;padding-left:45px;margin-top:25px; box-sizing: border-box;"
                        data-menuid="INCIDENT">
                        <asp:UpdatePanel ID="updatepanel2" runat="server">
                            <ContentTemplate>

                                <input type="hidden" id="hdnValidDates" runat="server" />

                                <table border="0" cellpadding="2" cellspacing="1"><tbody><tr><td>
                                            <b>Date of Incident</b>
                                        </td>
                                        <td>
                                            <input type="text" id="txt_Dateofincdent" runat="server" readonly="readonly" class="Mandatory JumpFocus" placeholder="DD/MM/YYYY" />
                                        </td>
                                        <td>
                                            <input type="text" id="txt_Timeofincenct" runat="server" readonly="readonly" class="Mandatory JumpFocus" placeholder="HH/MM" />
                                        </td>
                                        <td>
                                            <b>Date of Report</b>
                                        </td>
                                        <td>
                                            <input type="text" id="txt_datereport" runat="server" readonly="readonly" class="Mandatory JumpFocus" placeholder="DD/MM/YYYY" />
                                        </td>
                                        <td>
                                            <input type="text" id="txt_timereport" runat="server" readonly="readonly" class="Mandatory JumpFocus" placeholder="HH/MM" />
                                        </td>
                                    </tr>
                                    </tbody> </table>
                            <table border="0" style="width: 100%">
                                <tr>
                                    <td>
                                        <div class="horizontal_scroll">
                                            <div>
                                                <b>1.Description of Incident</b>
                                            </div>

                                            <div style="margin-top: 2px">
                                                <textarea id="txtar_Description" runat="server" class="JumpFocus" maxlength="3900" style="width: 550px; height: 45px;"></textarea>
                                            </div>
                                        </div>

                                    </td>
                                    <td style="vertical-align: bottom">
                                        <div class="horizontal_scroll">
                                            <div>
                                                <b>2.Action Taken</b>
                                            </div>
                                            <div style="margin-top: 2px">
                                                <textarea id="txtar_Action" runat="server" class="JumpFocus" maxlength="3900" style="width: 550px; height: 45px;"></textarea>
                                            </div>
                                        </div>
                                    </td>

                                </tr>
                            </table>
                            <table border="0" cellpadding="2" cellspacing="1" width="100%">
                                <tr>
                                    <td>
                                        <input id="txtDoctor" runat="server" type="text" class=" JumpFocus " placeholder="Doctor" />
                                        <input id="txtRegDoctor" runat="server" type="text" class=" JumpFocus " placeholder="Registrar" />
                                        <input id="txtAtteDoctor" runat="server" type="text" class=" " placeholder="Physician" />
                                        <script>
                                            $('#divPhysician').css('display', 'none');
                                        </script>
                                    </td>
                                </tr>
                            </table>
                            </ContentTemplate> </asp:UpdatePanel> </div>
  <div id="tab_2_contents" runat="server" class="tab_contents" style="width: 100%; box-sizing: border-box"
      data-menuid="REMARK">
      <asp:UpdatePanel ID="updatepanel3" runat="server">
          <ContentTemplate>
                                    <table border="0" cellpadding="5" cellspacing="1" width="100%">
                                        <tr>
                                            <td colspan="2">
                                                <b>3.Immediate Reporting of Incident</b>
                                            </td>

                                        </tr>
                                        <tr>
                                            <td>Side effects
                                            </td>
                                            <td>
                                                <textarea id="txtar_immediate" runat="server" maxlength="3900" class="JumpFocus" style="width: 410px; height: 33px;"></textarea>
                                        </tr>
                                        <tr>
                                            <td>Suspected cause
                                            </td>
                                            <td>
                                                <textarea id="txtar_causes" runat="server" maxlength="3900" class="JumpFocus" style="width: 410px; height: 33px;"></textarea>
                                        </tr>
                                        <tr>
                                            <td>Steps taken to prevent recurrence
                                            </td>
                                            <td>
                                                <textarea id="txtar_prevent" runat="server" maxlength="3900" class="JumpFocus" style="width: 410px; height: 33px;"></textarea>
                                        </tr>
                                        <tr>
                                            <td>Degree of seriousness
                                            </td>
                                            <td>
                                                <textarea id="txtar_serousness" runat="server" maxlength="3900" class="JumpFocus" style="width: 410px; height: 33px;"></textarea>
                                        </tr>
                                        <tr>
                                            <td>Further Information Reported/Requested
                                            </td>
                                            <td>
                                                <textarea id="txtar_futher" runat="server" maxlength="3900" class="JumpFocus" style="width: 410px; height: 33px;"></textarea>
                                        </tr>
                                        <tr>
                                            <td>Comment
                                            </td>
                                            <td>
                                                <textarea id="txtar_comment" runat="server" maxlength="3900" class="JumpFocus" style="width: 410px; height: 33px;"></textarea>
                                            </td>
                                        </tr>
                                    </table>
                            
                        </ContentTemplate>
                    </asp:UpdatePanel>

                </div>
                </div>
            </div>
            <div id="divBillSearh" runat="server" style="display: none; z-index: 1000; padding: 4px; border-radius: 6px; position: absolute; top: 18px; left: 1%; width: 97%;" class="LGBorder ">
                <div>
                <table border="0" cellpadding="0" cellspacing="0" style="width: 100%">
                    <tr>
                        <td class="LGLabel">Incident No
                        </td>
                        <td>
                            <input type="text" id="txtSincdent" runat="server" name="txtRefundNo" class="Mandatory" />
                        </td>

                        <td class="LGLabel">Date
                        </td>
                        <td>
                            <input type="text" id="txtSreport" runat="server" name="txtDate" class="Mandatory" />
                        </td>
                    </tr>
                </table>
                </div>
            <asp:UpdatePanel ID="Updatepanel1" runat="server">
                <ContentTemplate>
                    <table border="0" cellpadding="2" cellspacing="0" width="100%">
                        <tr>
                            <td style="text-align: right; width: 100%">
                                <asp:Button ID="btnShow" runat="server" CssClass="NewButton button" Text=" Show" Style="width: 100px"
                                    ToolTip="Show" />
                            </td>
                        </tr>

                    </table>
                    <input type="hidden" id="hidRPNO" runat="server" value="" />
                    <input type="hidden" id="hidRPSLNO" runat="server" value="" />
                    <div id="divRepeater" class="LGBorder LGShadow" style="margin-top: 4px; box-sizing: border-box; overflow: auto; padding: 0px; width: 100%;">
                        <asp:Repeater ID="rptReports" runat="server">
                            <HeaderTemplate>
                                <table border="0" id="tblResult" cellpadding="4" cellspacing="1" width="100%">
                                    <tr>
                                        <td class="LGLabel" style="width: 20%">SL.NO</td>
                                        <td class="LGLabel" style="width: 20%">Date of Incident</td>
                                        <td class="LGLabel" style="width: 20%">Reported by
                                        </td>
                                        <td class="LGLabel" style="width: 35%; white-space: initial;">Description of Incident </td>
                                        <td class="LGLabel" style="width: 5%">Physician </td>
                                    </tr>
                            </HeaderTemplate>
                            <ItemTemplate>
                                <tr>
                                    <td>
                                        <%#Container.ItemIndex + 1%>
                                    </td>
                                    <td>
                                        <asp:Label ID="lblincdate" runat="server"><%#Format(Eval("UID_DATEOFINCI"), "dd/MM/yyyy")%> </asp:Label>
                                        <input id="hidslno" type="hidden" runat="server" value='<%#Container.DataItem("UIN_SLNO")%>' class="RefundSlno" />
                                    </td>
                                    <td>
                                        <asp:Label ID="txtPriority" runat="server"><%#Format(Eval("UID_DATEOFREPORT"), "dd/MM/yyyy")%> </asp:Label>

                                    </td>
                                    <td style="white-space: initial;">
                                        <asp:Label ID="lblRFdate" runat="server"><%#Container.DataItem("UIC_INCIDESC")%> </asp:Label>

                                    </td>
                                    <td>
                                        <asp:Label ID="Label1" runat="server"><%#Container.DataItem("doc_name")%> </asp:Label>

                                    </td>
                                </tr>
                            </ItemTemplate>
                            <FooterTemplate>
                                </tbody> </table>
                            </FooterTemplate>
                        </asp:Repeater>
                    </div>
                </ContentTemplate>
            </asp:UpdatePanel>
        </div>
        <div style="text-align: center">
            <asp:UpdatePanel ID="UpdatePanel4" runat="server">
                <ContentTemplate>
                    <input id="hdnadmitdate" type="hidden" runat="server" />
                    <input id="hdnuinslno" type="hidden" runat="server" />
                    <input id="hidAtteDoctor" type="hidden" runat="server" />
                    <input id="hidRegDoctor" type="hidden" runat="server" />
                    <input id="hidDoctor" type="hidden" runat="server" />
                    <asp:Button ID="btnNew" runat="server" class="NewButton" Text="New"
                        Style="margin-left: 5px; width: 100px; margin-bottom: 2px;" UseSubmitBehavior="false" />
                    <asp:Button ID="btnPrint" runat="server" class="NewButton" Text="Print" OnClientClick="window.print(); return false;"
                        Style="margin-left: 5px; width: 100px; margin-bottom: 2px;" UseSubmitBehavior="false" />
                    <input id="btnSearch" type="button" accesskey="R" value="Search[Alt + R]" class="NewButton"
                        title="Search" style="margin-left: 5px; width: 100px; margin-bottom: 2px;" />
                    <asp:Button ID="btnsave" runat="server" class="NewButton" AccessKey="S" Text="Save[Alt + S]" UseSubmitBehavior="false"
                        Style="margin-left: 5px; margin-right: 40px; width: 100px; margin-bottom: 2px;" />
                    <asp:Button ID="btnclose" runat="server" class="NewButton" AccessKey="O" Text="Close[Alt + O]" UseSubmitBehavior="false"
                        Style="margin-left: 5px; width: 100px; margin-bottom: 2px;" Visible="false" />
                    <asp:Button ID="btnhide" runat="server" class="NewButton" Style="margin-left: 5px; width: 100px; margin-bottom: 2px; display: none;" UseSubmitBehavior="false" />
                    <asp:Button ID="btnLoad" runat="server" CssClass="NewButton" Text="Load" Style="display: none" />
                    
                </ContentTemplate>
                <Triggers>
                    <asp:AsyncPostBackTrigger ControlID="btnsave" EventName="Click" />
                </Triggers>
            </asp:UpdatePanel>
        </div>
        </div>
    </form>
</body>
</html>
