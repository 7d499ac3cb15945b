' Declares the server controls and per-request fields of a web page whose class is split across
' partial declarations, and marks the page as needing read and write access to session state.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class EMR_IPInvestigation
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' ASP.NET needs a ScriptManager on the page before the UpdatePanel and UpdateProgress controls
    ''' below can do partial-page postbacks.
    ''' </summary>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents updateProgress1 As Global.System.Web.UI.UpdateProgress
    Protected WithEvents lblTitle As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' Hidden inputs post their value back with the form, so this one and the other hidden fields
    ''' keep their values across postbacks.
    ''' </summary>
    Protected WithEvents hdnCurrentDate As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents InvgstTemplate As Global.System.Web.UI.HtmlControls.HtmlButton
    Protected WithEvents btnSearch As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents lblForchkDispAll As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents trradiotype As Global.System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents btnclosedosage As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents chkShowAll As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents hdnChanged As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents pICDMapAlertMessage As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnAddUnmappedICDProc As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnAddTempMappedIcdPro As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents UpdatePanel3 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents divLegendICDMap As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divInvestigationLegend As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hdnShowHideRateField As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnApplyAll As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidProStatus As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    ''' <summary>
    ''' A new page instance is built for every request, so this starts at 0 each time and keeps
    ''' nothing between postbacks.
    ''' </summary>
    Dim _VonSlno As Long = 0
    ''' <summary>
    ''' A new GenFunction object is likewise built for each request.
    ''' </summary>
    Dim _genfun As New GenFunction

    ''' <summary>
    ''' The constructor adds nothing, so setup comes only from the base Page constructor and the
    ''' field initializers.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
