<%@ Page Language="VB" MasterPageFile="~/Site.Master" AutoEventWireup="false" Inherits="EMR_IPInvestigation"
    CodeFile="IPInvestigation.aspx.vb" %>

<%@ Register Src="~/UserControl/PageHeader.ascx" TagPrefix="UC1" TagName="PageHeader" %>
<%@ Register Src="~/UserControl/CustomInvestigationPanel.ascx" TagPrefix="UC1" TagName="CustomInvestigationPanel" %>
<%@ Register Src="~/UserControl/EMR_PatientHeader.ascx" TagPrefix="UC1" TagName="EMR_PatientHeader" %>
<%@ Register Src="~/UserControl/EMR_Panel_Gesture.ascx" TagPrefix="UC1" TagName="Panel_Gesture" %>
<%@ Register Src="~/UserControl/RadioWorklist.ascx" TagPrefix="UC1" TagName="RadioWorklist" %>



<asp:Content ID="Content1" ContentPlaceHolderID="head" runat="server">

    <link href="<%= ResolveUrl("~/Styles/bootstrap/css/bootstrap.min.css")%>" rel="stylesheet" type="text/css" />
    <link href="<%= ResolveUrl("~/Styles/kendo/kendo.common.min.css")%>" rel="stylesheet" />
    <link href="<%=  ResolveUrl("~/Styles/kendo/kendo.default.min.css")%>" rel="stylesheet" />
    <link href="<%= ResolveUrl("~/Styles/Globalization.min.css")%>" rel="stylesheet" type="text/css" />
    <link href="<%= ResolveUrl("~/Styles/ExternalServices.min.css")%>" rel="stylesheet" type="text/css" />
    <link href="<%= ResolveUrl("~/Styles/jquery/jquery.mCustomScrollbar.min.css")%>" rel="stylesheet" type="text/css" />
    <link href="<%= ResolveUrl("~/Styles/jquery/toastr.min.css")%>" rel="stylesheet" type="text/css" />
    <link href="<%= ResolveUrl("~/Styles/User.Extension.min.css")%>" rel="stylesheet" type="text/css" />
     <link href="<%= ResolveUrl("~/Styles/jquery/jquery-ui.css")%>" rel="stylesheet" type="text/css" />

</asp:Content>


<asp:Content ID="Content2" ContentPlaceHolderID="MainContent" runat="Server">
    <div id="dialog-confirmation"></div>
    <asp:ScriptManagerProxy runat="server">
        <Services>
            <asp:ServiceReference Path="~/WebServices/ServiceLIS.asmx" />
        </Services>
        <Scripts>
          <asp:ScriptReference Path="../Scripts/Globalization.min.js" />
            <asp:ScriptReference Path="~/Scripts/Controls/ServicesLIS.min.js" />
             <asp:ScriptReference Path="~/Scripts/Controls/PatientHeader_Control.js" />
        </Scripts>
    </asp:ScriptManagerProxy>
    <UC1:PageHeader runat="server" PageTitle="Electronic Medical Record" />


    <uc1:emr_patientheader ID="EMR_PatientHeader" runat="server" />

    <div class="left " style="width: 50%">
        <uc1:RadioWorklist ID="WorklistResult" ShowNumber="200" runat="server" ShowDetailsOnRowClicked="true"
            width ="100%" height="300" />
    </div>
    <uc1:CustomInvestigationPanel ID="InvestigationPanel_Ordering" runat="server" />
    <uc1:EMR_Panel_Gesture ID="EMR_Panel_Gesture" runat="server" />
    <div id="win-OrderStatus-Popup">
        <div id="OrderStatusSummary" class="k-content"></div>
    </div>
    <div id="win-HistoricalResult-Popup">
        <div id="div1Summary" class="k-content"></div>
    </div>

    <script type="text/javascript">
	if (!window['$jscomp']) {
          document.write('<script src="<%=  ResolveUrl("~/Scripts/jquery/polyfills.js")%>"><\/script>');
          document.write('<script src="<%=  ResolveUrl("~/Scripts/web-animations.min.js")%>"><\/script>');
      }
    </script>
    <script type="text/javascript">
	window.castModules = {};
    </script>

    <link rel="stylesheet" type="text/css" href="<%=  ResolveUrl("~/Styles/fontawesome/css/all.min.css")%>" />
    <link rel="stylesheet" href="<%= ResolveUrl("~/Styles/fontawesome/css/v4-shims.min.css")%>" />



    <script src="<%=  ResolveUrl("~/Scripts/jquery/moment.js")%>" type="text/javascript"></script>
    <script src="<%=  ResolveUrl("~/Scripts/jquery/jquery-3.3.1.min.js")%>" type="text/javascript"></script>
    <script src="<%= ResolveUrl("~/Scripts/jquery/jquery-migrate-1.4.1.min.js")%>" type="text/javascript"></script>
    <script src="<%=  ResolveUrl("~/Scripts/bootstrap/bootstrap.min.js")%>" type="text/javascript"></script>

    <script src="<%= ResolveUrl("~/Scripts/jquery/jquery.mCustomScrollbar.concat.min.js")%>" type="text/javascript"></script>


    <script src="<%=  ResolveUrl("~/Scripts/jquery/jquery-ui.js")%>"></script>
    <script src="<%=ResolveUrl("~/Scripts/kendo/2014.3.1118/kendo.all.min.js")%>" type="text/javascript"></script>

    <script src="<%= ResolveUrl("~/Scripts/jquery/toastr.min.js")%>" type="text/javascript"></script>

    <script src="<%=  ResolveUrl("~/Scripts/Common/Common.min.js")%>" type="text/javascript"></script>

    <script src="<%= ResolveUrl("~/Scripts/Controls/Linq.min.js")%>" type="text/javascript"></script>
    <script src="<%= ResolveUrl("~/Scripts/forms/Form.min.js")%>" type="text/javascript"></script>

    <script src="<%= ResolveUrl("~/Scripts/knockout/knockout-3.4.2.js")%>" type="text/javascript"></script>

    <script src="<%= ResolveUrl("~/Scripts/Controls/AWBMonitoring/Clinical_ActivitySchedulerController.min.js")%>" type="text/javascript"></script>

    <script src="<%= ResolveUrl("~/Scripts/Module/Domain/PatientERDetailsDomain.min.js")%>" type="text/javascript"></script>
    <script src="<%= ResolveUrl("~/Scripts/Module/Domain/PatientDemographicDomain.min.js")%>" type="text/javascript"></script>

    <script src="<%= ResolveUrl("~/Scripts/Module/Domain/Common.js")%>" type="text/javascript"></script>
    <script src="<%= ResolveUrl("~/Scripts/forms/FormsLibrary/FormsUserManagement.js")%>" type="text/javascript"></script>

    <script src="<%= ResolveUrl("~/Scripts/Module/CylazaServices.min.js")%>" type="text/javascript"></script>
    <script src="<%= ResolveUrl("~/Scripts/Controls/PatientVisitDetailControl.min.js")%>" type="text/javascript"></script>

    <script src="../Scripts/EMR/eWorklistController.js"></script>

    <script src="<%= ResolveUrl("~/Scripts/popup.master.js")%>" type="text/javascript"></script>

    <style>
        body {
            background-color: #eaebec;
        }
    </style>

</asp:Content>
