Option Strict On
Option Explicit On


Partial Public Class PAssessment_PatientTypeRCateogryMapping
	
	'''<summary>
	'''Head1 control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
	
	'''<summary>
	'''scripmanager1 control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents scripmanager1 As Global.System.Web.UI.ScriptManager
	
	'''<summary>
	'''DRPhospital control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents DRPhospital As Global.System.Web.UI.WebControls.DropDownList
	
	'''<summary>
	'''txtpatcategory control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents txtpatcategory As Global.System.Web.UI.WebControls.TextBox
	
	'''<summary>
	'''hidpatCode control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents hidpatCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
	
	'''<summary>
	'''divPatlist control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents divPatlist As Global.System.Web.UI.HtmlControls.HtmlGenericControl
	
	'''<summary>
	'''hdnMode control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents hdnMode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
	
	'''<summary>
	'''RptRoomCategory control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents RptRoomCategory As Global.System.Web.UI.WebControls.Repeater
	
	'''<summary>
	'''UpdParameter control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents UpdParameter As Global.System.Web.UI.UpdatePanel
	
	'''<summary>
	'''HidBilCounter control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents HidBilCounter As Global.System.Web.UI.HtmlControls.HtmlInputHidden
	
	'''<summary>
	'''btSave control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents btSave As Global.System.Web.UI.WebControls.Button
	
	'''<summary>
	'''btnSave control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents btnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
	
	'''<summary>
	'''BTNleft control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents BTNleft As Global.System.Web.UI.HtmlControls.HtmlInputButton
	
	'''<summary>
	'''BTNright control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents BTNright As Global.System.Web.UI.HtmlControls.HtmlInputButton
	
	'''<summary>
	'''btnclear control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents btnclear As Global.System.Web.UI.WebControls.Button
	
	'''<summary>
	'''btndisp control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents btndisp As Global.System.Web.UI.HtmlControls.HtmlInputButton
	
	'''<summary>
	'''hidNSkey control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents hidNSkey As Global.System.Web.UI.HtmlControls.HtmlInputHidden
	
	'''<summary>
	'''hidIEmode control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents hidIEmode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
	
	'''<summary>
	'''UpdatePanel1 control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
	
	'''<summary>
	'''form1 control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
