<%@ Page EnableViewState="true" Language="VB" MasterPageFile="~/Master/OPMaster.master" AutoEventWireup="false" CodeFile="ipinvestigation.aspx.vb" Inherits="EMR_IPInvestigation" %>

<asp:content id="Content1" contentplaceholderid="OPContent" runat="Server">

    <SCRIPT language="javascript" id="clientEventHandlersJS">
    <!--
    var terms = [];
    var Schemeid = 0;
    var BENTYPE = 0;
    var isApprove = 0
    var mnuload=0
    var Priority = 'N';
    var InvestigationCalls =  [];
    var initCount=0;
    var sers ='';
    var j = 0;
    var RadCount=0;
    var InvestigationSelected = '';
    var InvestigationSelectedcode = '';
    var Latest;
    var servises='';
    var PROCEDURECHK=1;
    var ProcedureT = [];

    var recAddEnd = 0
    function itemSelect8(sender, e)  
    {
    }
    function addClick()
    {
          
    }
       function ProcDocumentsInsert()
        {           
        }
    function downClick()
    {

    }
        function newClick() {

        }
        function UploadingDocument() {
        }
        
        
      
    
     function GetTxtIDs()
       {   
       }
       function UploadingDocumentBack(val) {
     }
      function setno(ctrl) {
     }
      function togglep1() {
      }

      
    // -->
        </SCRIPT>



    <asp:updatepanel id="UpdatePanel1" runat="server" updatemode="Conditional">
         <ContentTemplate>
        <div id="divtype">
            <table  width="100%" border="0" cellspacing="0" cellpadding="5">
                <tr id="trradiotype" runat="server">
        <td style="text-align:left;width:190px;Height:30px" valign="top" 
                        runat ="server"><b>
            <asp:RadioButton ID="RadioBtnInv" runat="server" Text="Investigation" 
                GroupName="Investigation" Checked = "true"/> &nbsp;
            </b>
        <asp:RadioButton ID="RadioBtnRad" runat="server" Text="Radiology" 
                GroupName="Investigation"/>&nbsp;
        <asp:RadioButton ID="RadioBtnScn" runat="server" Text="Scan"  GroupName="Investigation"/>
            &nbsp;
        <asp:RadioButton ID="Radioproc" runat="server" Text="Procedure" 
                GroupName="Investigation"/>
        </td>
                    <td style="text-align:right;Height:30px;width :20px" id="tdrate" runat =server  >Rate Inclusive</td>
                    <td style="text-align:left" id="tdrate1" runat =server >
                        <asp:CheckBox ID="chkrateApplicable" runat="server" Visible="true" ClientIDMode="Static"
                            BackColor="Transparent" Checked="True" Enabled="False" />&nbsp;&nbsp;
                    </td>                 
            </tr>
                <tr>
                      <td style="text-align:right;Height:30px" colspan="3">
                        <asp:ImageButton ID="btnclosedosage" runat="server"  ImageAlign ="right"  
                              ImageUrl="~/Images/LMSClose.png" OnClientClick="return closedosage();"
                                />
                <input type="checkbox" id="chkShowAll" runat="server" ClientIDMode="Static" />Show All Items
                     </td>
                </tr>
          
               </table>

        <div id="divTemplateItems" runat="server">
            </div>
            <input type="hidden" id="hdnChanged" runat="server" value="N" />
            <input type="hidden" id="hdnInSchemeCheck" runat="server" value="False" />
            
            <input type="hidden" id="hdnICDProMapBool" runat="server" />
                        <input type="hidden" id="hdnSetICDMapping" runat="server" />
                <input type="hidden" id="hdnShowDesc" runat="server" />
            <div id="pICDMapAlertMessage" runat="server">
                 <table  width="100%" border="0" cellspacing="0" cellpadding="5">
                <tr>
                    
                    <td style="text-align:left" colspan="7">
                    <div style="text-align:left"; "background-color: #ffffe0; border: 1px solid #c0c0c0;
                        color:Black;font-family: SegoeUIRegular;font-size: 16px;padding: 5px;">                   
                        <span id ="labelUnmappedICD" style="display:none;text-decoration:none;cursor:pointer;"></span>
                                
                        </div></td>                                                       
                    </tr>
    </table>
            </div>
                             <input id="btnAddUnmappedICDProc" type="button" runat="server" style="visibility:hidden" value="Add Unmapped ICD Procedure" Class="btn" onclick ="addUnmappedICDProc()"/>                      
            <div id="pTemplateUnmappedICDProMsg" runat="server">
            <table  width="100%" border="0" cellspacing="0" cellpadding="5">
                <tr class="TABLEBORDER">
                             <td style="text-align:left">
                                    <span id ="proceduremapped" style="display:none;text-align: left;"></span>
                                </td>
                </tr></table>
            </div>
              <table  width="100%" border="0" cellspacing="0" cellpadding="5">
            <tr>
                    <td style="text-align:left">
                                    <input type="button" id="btnAddTempMappedIcdPro" runat="server" style="visibility:hidden"  onclick="addTempMappedIcdPro()" class="btn btn-info btn-xs"
                            value="Add Template Mapped [ICD/ProcedureCode]" />
                                </td>
                    </tr>
            </table>
            
            <div id="divInvgst" style="height: 160px; overflow-y: hidden;">
                <asp:updatepanel id="UpdatePanel3" runat="server">
                <ContentTemplate>
                </ContentTemplate>
                </asp:updatepanel>
            </div>
            </div>
</ContentTemplate>
        <Triggers>
            <asp:AsyncPostBackTrigger ControlID="btnSearch" EventName="ServerClick" />
            <asp:AsyncPostBackTrigger ControlID="chkDispAll" EventName="CheckedChanged" /> 
            <asp:AsyncPostBackTrigger ControlID="btSave" EventName="Click" />          
        </Triggers>
    </asp:updatepanel>
  
    <div id="divInvestigationLegend" runat="server">
        
         
        <div id="divLegendICDMap" class="InvLegend" runat="server">
                           
                   

                      <div style="float: left; height: 23px; width: 22px; background-color: #ffcccc;
                        border: 1px solid #ffcccc">
                    </div>
                      <div style="float: left; margin-left: -4px;  padding: 1px 0px 1px 3px;
                      border-left: 1px solid #cccccc; 
                        height: 21px; width: 120px">
                        Non-Cliniscreen</div>
                        <div style="float: left; height: 23px; width: 22px; background-color: #ccccff;
                        border: 1px solid #ccccff;margin-left: -55px;">
                    </div>
                      <div style="float: left; margin-left: -4px;  padding: 1px 0px 1px 3px;
                      border-left: 1px solid #cccccc; 
                        height: 21px; width: 120px">
                        Not Configured</div>
                        <div style="float: left; height: 23px; width: 22px; background-color: #ccffcc;
                        border: 1px solid #ccffcc;margin-left: -55px;">
                    </div>
                    <div style="float: left; margin-left: -4px;  padding: 1px 0px 1px 3px;
                      border-left: 1px solid #cccccc;
                        height: 21px; width: 120px">
                        Mapped</div>
                    <div style="float: left; height: 23px; width: 22px; background-color: #ffcccc;
                        border: 1px solid #ffcccc;margin-left: -55px">
                    </div>
                    <div style="float: left; margin-left: -4px; width: 90px; padding: 1px 0px 1px 3px;
                      border-left: 1px solid #cccccc; 
                        height: 21px;">
                        Unmapped
                    </div>
    </div>
        </div>
    <input type="hidden" id="hdnShowHideRateField" runat="server" />
        <input type="hidden" id="hdnApplyAll" runat="server" />

            <asp:gridview id="Gvstart" runat="server" autogeneratecolumns="False" enableviewstate="False"
                showheader="false" showfooter="false" borderstyle="None" tableclass="TABLEBORDER"
                rowstyle-borderstyle="None">
        <Columns>
            <asp:TemplateField HeaderText="Scheme" HeaderStyle-CssClass="TableHead" ItemStyle-CssClass="TableData FS11">
                <EditItemTemplate>
                    <asp:Label ID="LBLSchemeITEM"  runat="server" Text='<%# DataBinder.Eval(Container.DataItem, "Scheme") %>'></asp:Label>                     
                </EditItemTemplate>
                <ItemTemplate>
                    <img id="imgInsurance"  style="float: left" runat="server" />                   
                          
                    <input id="txtScheme" type="hidden" runat="server" value='<%# Container.DataItem("Scheme") %>' />
                    
                    <input id="txtApprovalRequired" type="hidden" runat="server" value='<%# Container.DataItem("ApprovalRequired") %>' />
                    <input id="txtOutletCode" type="hidden" runat="server"  value='<%# Container.DataItem("OutletCode") %>' />
                    <input id="txtApprovalStatus" type="hidden" runat="server" value='<%# Container.DataItem("ApprovalStatus") %>' />
                    <input id="txtBilledStatus" type="hidden" runat="server" value='<%# Container.DataItem("Billed") %>' />
                    <input id="hdnStatus" type="hidden" runat="server" value='<%# Container.DataItem("Status") %>' />
                    <input id="txtItemSlno" type="hidden" runat="server" value='<%# Container.DataItem("ItemSlno") %>' />
                    <input id="txtProcName" type="hidden" runat="server" value='<%# Container.DataItem("PROCNAME") %>' />
                    <input id="txtVisitDate" type="hidden" runat="server" value='<%# Container.DataItem("Reqdate") %>' />
                    <input id="txtLabStatus" type="hidden" runat="server" value='<%# Container.DataItem("LabStatus") %>' />
                    <input id="hdnFutureRequest" type="hidden" runat="server" value='<%# Container.DataItem("IsFutureRequest") %>' />
                    <input id="hdnReqestedDate" type="hidden" runat="server" value='<%# Container.DataItem("RequestedDate") %>' />
                    <input id="hdnPrSlno" type="hidden" runat="server" value='<%# Container.DataItem("PRSlno") %>' />
                    <input id="hdnPriority" type="hidden" runat="server" value='<%# Container.DataItem("PROCD_PRIORITY") %>' />
                    <input id="hdnUserCode" type="hidden" runat="server" value='<%# DataBinder.Eval(Container.DataItem, "PROCD_USERID")%>' />
                </ItemTemplate> 
                <HeaderStyle CssClass="TableHead"></HeaderStyle>
                <ItemStyle CssClass="TableData FS11"></ItemStyle>
            </asp:TemplateField>
             
        </Columns>
    </asp:gridview>              

</asp:content>
