' Declares the server-control fields and helper objects of an ASP.NET page class, with a
' constructor that does nothing itself. Each Protected WithEvents field is filled by ASP.NET with
' the markup control whose ID equals the field name, while it builds the control tree, so the
' fields are Nothing until then. WithEvents lets methods declared with Handles clauses subscribe
' to these controls' events. A new page instance is built for each request, so the helper objects
' below are created again each time and share nothing across requests.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

Partial Public Class PAssessment_Assessment
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each field's name must equal a control ID in the markup, and its type must match that
    ''' control's type; a field with no matching control stays Nothing at run time.
    ''' </summary>
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    ''' <summary>
    ''' Only one ScriptManager may sit on a page, and it must be there for any UpdatePanel or
    ''' UpdateProgress here to do asynchronous postbacks.
    ''' </summary>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    ''' <summary>
    ''' UpdateProgress shows its template while an asynchronous postback from an UpdatePanel is
    ''' pending, so the user sees that a server round trip is running.
    ''' </summary>
    Protected WithEvents updateProgress1 As Global.System.Web.UI.UpdateProgress
    ''' <summary>
    ''' Hidden inputs carry string values through each form post, so client script and server code
    ''' can pass values both ways; Value is an empty string when nothing was set, so server code
    ''' must check it before converting it to a number or date.
    ''' </summary>
    Protected WithEvents hdnCompanyName As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnCompanyCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidDecimal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidRoomRate As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' HtmlInputSubmit raises ServerClick, while WebControls.Button, used a line below, raises
    ''' Click; a handler must name the event of its own control type.
    ''' </summary>
    Protected WithEvents btPatient As Global.System.Web.UI.HtmlControls.HtmlInputSubmit
    Protected WithEvents btnBedStatus As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnPatientBillsHistory As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnViewSchedule As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents txtPatientID As Global.System.Web.UI.HtmlControls.HtmlInputText
    ''' <summary>
    ''' For HtmlGenericControl, InnerText HTML-encodes what is assigned and InnerHtml writes it as
    ''' it is, so the property chosen decides whether markup in the data is shown as text.
    ''' </summary>
    Protected WithEvents lblName As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblAgeGender As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblGuardian As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblPtTypel As Global.System.Web.UI.WebControls.Label
    Protected WithEvents hidPtcType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents lblAssessmentNo As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblAssessmentCode As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divAssessmentNo As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblIpNo As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' On an asynchronous postback only the content inside an UpdatePanel is sent back and redrawn,
    ''' so server changes to controls outside every panel involved do not reach the browser until a
    ''' full postback.
    ''' </summary>
    Protected WithEvents updPanel1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents txtRoomCategory As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents Hidden2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidRooCatCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btRoomDet As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnReClculate As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents txtDoctor As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidDoctorCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' A DropDownList keeps its items in view state between postbacks; binding it again on a
    ''' postback before SelectedValue is read replaces the user's choice with the first item.
    ''' </summary>
    Protected WithEvents dpAssessmentReason1 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents hidIpNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents updReason As Global.System.Web.UI.UpdatePanel
    Protected WithEvents txtAdmissionDate As Global.System.Web.UI.HtmlControls.HtmlInputText
    ''' <summary>
    ''' This is a WebControls.CheckBox, while most check boxes on this page are HtmlInputCheckBox;
    ''' both expose Checked, but only this kind supports AutoPostBack and CheckedChanged.
    ''' </summary>
    Protected WithEvents chkAdmnResQ As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents txtAdmDoctor As Global.System.Web.UI.HtmlControls.HtmlInputText
    ''' <summary>
    ''' WebControls.HiddenField raises ValueChanged, whereas HtmlInputHidden raises ServerChange, so
    ''' code that reacts to a hidden value changing depends on which kind the field is.
    ''' </summary>
    Protected WithEvents hidAdmDoctor As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hidAdmnSlno As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents DivprevRoomCat As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtAdissionReason As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidAdmissReasonCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidSurgeryCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents chkAllSur As Global.System.Web.UI.WebControls.CheckBox
    ''' <summary>
    ''' Controls inside a Repeater's templates get no fields of their own; code reaches them through
    ''' FindControl on each RepeaterItem, and the items are rebuilt from view state on postback only
    ''' if the Repeater was bound on an earlier request.
    ''' </summary>
    Protected WithEvents rptSurgery As Global.System.Web.UI.WebControls.Repeater
    Protected WithEvents btnRoomCalc As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents UpdatePanel3 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents txtSpecImplants As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtCostImplants As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtSpecDisposable As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtDisposableCost As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents chkVentilator As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents txtbloodtrans As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents chkInvestigation As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents rptInvestigation As Global.System.Web.UI.WebControls.Repeater
    Protected WithEvents UpdatePanel2 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents txtRoom As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtICU As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents chkMediCashless As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents txtTPA As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidTPA As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidTPAType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' HtmlTextArea returns its text through Value, not InnerText, when the form is posted.
    ''' </summary>
    Protected WithEvents txtDoctorsRemark As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents lblAssmentDate As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtPatientType As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidPatientType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtRelative As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtRelation As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtRelativeOccupation As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidOccupationCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtOrganisation As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtRelativeOrg As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidOrganizationCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents chkCorporate As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents txtCompanyName As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidCompanyCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtAppDays As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtAppAmount As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtLetterNo As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents chkInsurance As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents btnInsurence As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnLoadInsTemp As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnBindInsurance As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents hidInsCode As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents txtTPAINs As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidTPACode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtInsCompany As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidInsCompany As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidInsCompanyType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtpolicy As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtPolicyNo As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents chkSchem As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents txtScheme As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidSchemeCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidSchCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents updIns As Global.System.Web.UI.UpdatePanel
    Protected WithEvents chkCash As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    ''' <summary>
    ''' Each Repeater must be bound before its items can be read; reading Items before the first
    ''' DataBind returns an empty collection.
    ''' </summary>
    Protected WithEvents rptRoomDet As Global.System.Web.UI.WebControls.Repeater
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents lblImplant As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblDisposables As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents LblAnesthesiaAmount As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblThatreCharge As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblSurgeryCharge As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblSurgery As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblInvestigation As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblRoom As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtInvestigationCharges As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtMedicationAndOtherCharges As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents lblTotal As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtEstimatedAmt As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtPatientAdvance As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents lblPevEstimate As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblCollectedAdv As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtRemarks As Global.System.Web.UI.HtmlControls.HtmlTextArea
    ''' <summary>
    ''' HtmlInputCheckBox posts its Checked state only when it is ticked, and ASP.NET reads a
    ''' missing entry as unticked, so Checked is False on postback whenever the browser leaves it
    ''' off.
    ''' </summary>
    Protected WithEvents ChkFinalAssessment As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents chkAssesmentCompleted As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents UpdatePanel4 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents btTotal As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btRoomTotal As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents updPre As Global.System.Web.UI.UpdatePanel
    Protected WithEvents btnCalculateAll As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents chkPrintWithAllRate As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents Divprintall As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' btnSave, btnView and btnBedStatus are WebControls.Button, which run validation by default
    ''' before Click fires, unlike the HtmlInputSubmit and HtmlInputButton controls nearby.
    ''' </summary>
    Protected WithEvents btnSave As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnTempSave As Global.System.Web.UI.HtmlControls.HtmlInputSubmit
    Protected WithEvents btnView As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnPrint As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents UpdatePanel5 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents btnAddInsu As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDIsplay As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents UpdDiplay As Global.System.Web.UI.UpdatePanel
    Protected WithEvents CallingPageDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents CallingPageDiv2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hidMode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Every control that posts back must sit inside this one server-side form, because ASP.NET
    ''' allows only one HtmlForm with runat=server on a page.
    ''' </summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Created anew with each page instance, so nothing held in this object carries from one
    ''' request to the next.
    ''' </summary>
    Dim _genfun As New GenFunction
    ''' <summary>
    ''' Starts at 0 on every request; any value set while handling one postback is gone on the next
    ''' unless code stores it elsewhere, such as in a hidden field, view state or session.
    ''' </summary>
    Private decimalCount As Decimal

    ''' <summary>
    ''' The three helpers below are also created per page instance, so they exist before any page
    ''' event runs and need no setup in Load.
    ''' </summary>
    Dim _HospitalDto As New HospitalDto
    Dim _HospitalBll As New HospitalBLL
    Dim _criteria As New Criteria

    ''' <summary>
    ''' VB runs the field initializers above after the base Page constructor and before this body,
    ''' which is empty.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
