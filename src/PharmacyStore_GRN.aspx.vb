' Code-behind for a GRN page that declares the server controls the page's event code works with
' and opts the page into read/write session state. The controls form several pop-up panels: a PO
' list with load and refresh buttons, held GRNs, barcode printing, a direct store issue form and a
' cancel-reason box. Hidden inputs carry client-side flags and selections, such as marked POs and
' edit mode, between browser script and server. The page's single UpdatePanel needs the
' ScriptManager.
Imports System.Data.SqlClient
Imports System.Globalization.CultureInfo
Partial Class PharmacyStore_GRN
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' A new instance is created with each page object, and ASP.NET builds a new page object for
    ''' every request, so any state held here is lost between posts.
    ''' </summary>
    Dim _genFun As New GenFunction
    ''' <summary>
    ''' UpdatePanel controls such as UpdHome need a ScriptManager on the page to run partial
    ''' postbacks.
    ''' </summary>
    Protected WithEvents ScriptManager1 As System.Web.UI.ScriptManager
    Protected WithEvents btnClosePOList As System.Web.UI.WebControls.ImageButton
    Protected WithEvents rptPOList As System.Web.UI.WebControls.Repeater
    Protected WithEvents BTNloadPOList As System.Web.UI.WebControls.Button
    Protected WithEvents BTNRefreshPOList As System.Web.UI.WebControls.Button
    Protected WithEvents divPOList As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents BtnCloseBarcode As System.Web.UI.WebControls.ImageButton
    Protected WithEvents RptBarcode As System.Web.UI.WebControls.Repeater
    Protected WithEvents div2 As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnBarCodePrint As System.Web.UI.WebControls.Button
    Protected WithEvents DivBarcodePrint As System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' Hidden inputs keep their values across posts, so script can set a flag or list here and the
    ''' server reads it on the next postback.
    ''' </summary>
    Protected WithEvents hdnYesNo As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnMarkedPOs As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidFromPO As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents BTNactivateYesNo As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnprintbarcode As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents hdnEditMode As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidEditBatchCliked As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnCloseHeldGRN As System.Web.UI.WebControls.ImageButton
    Protected WithEvents BTNloadHeldGRN As System.Web.UI.WebControls.Button
    Protected WithEvents BTNRefreshHeldGRN As System.Web.UI.WebControls.Button
    Protected WithEvents hidPucSlno As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnCloseStoreIssue As System.Web.UI.WebControls.ImageButton
    ''' <summary>
    ''' Declared WithEvents so that handlers using Handles clauses can attach to these lists' change
    ''' events.
    ''' </summary>
    Protected WithEvents ddlHospital As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddltype As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtOutLet As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidOuCode As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidOucType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents troutlet As System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents txtStore As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidStore As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents trStore As System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents txtIssuedBy As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtReceivedBy As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents BtsSaveDirectStoreIssue As System.Web.UI.WebControls.Button
    Protected WithEvents BtnCloseConv As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents DivDIrectIssue As System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' Controls inside this panel can be refreshed without reloading the whole page.
    ''' </summary>
    Protected WithEvents UpdHome As System.Web.UI.UpdatePanel
    ''' <summary>
    ''' Each field must match a markup control ID, or it stays Nothing at run time.
    ''' </summary>
    Protected WithEvents txtCancelReason As System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents btnOkCancel As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents Hidden1 As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents batchvisibility As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents divCancelReason As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Does nothing: ASP.NET assigns the control fields after construction, so the constructor must
    ''' not use them.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
