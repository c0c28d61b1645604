Partial Public Class WOEnter

    '''<summary>
    '''lblDetailsHdr control.
    '''</summary>
    Protected WithEvents lblDetailsHdr As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''SqlDataSource1 control.
    '''</summary>
    Protected WithEvents SqlDataSource1 As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''CustomValidator1 control.
    '''</summary>
    Protected WithEvents CustomValidator1 As Global.System.Web.UI.WebControls.CustomValidator

    '''<summary>
    '''txtDeviceType control.
    '''</summary>
    Protected WithEvents txtDeviceType As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtCust control.
    '''</summary>
    Protected WithEvents txtCust As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''btnLookupCust control.
    '''</summary>
    Protected WithEvents btnLookupCust As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''CustomValidator3 control.
    '''</summary>
    Protected WithEvents CustomValidator3 As Global.System.Web.UI.WebControls.CustomValidator

    '''<summary>
    '''txtName control.
    '''</summary>
    Protected WithEvents txtName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtContact control.
    '''</summary>
    Protected WithEvents txtContact As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtAddr1 control.
    '''</summary>
    Protected WithEvents txtAddr1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtPhone control.
    '''</summary>
    Protected WithEvents txtPhone As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtAddr2 control.
    '''</summary>
    Protected WithEvents txtAddr2 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtEmail control.
    '''</summary>
    Protected WithEvents txtEmail As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtCity control.
    '''</summary>
    Protected WithEvents txtCity As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtST control.
    '''</summary>
    Protected WithEvents txtST As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtZip control.
    '''</summary>
    Protected WithEvents txtZip As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtTaxCode control.
    '''</summary>
    Protected WithEvents txtTaxCode As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtTermsCode control.
    '''</summary>
    Protected WithEvents txtTermsCode As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtSalesRep control.
    '''</summary>
    Protected WithEvents txtSalesRep As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''CustomValidator2 control.
    '''</summary>
    Protected WithEvents CustomValidator2 As Global.System.Web.UI.WebControls.CustomValidator

    '''<summary>
    '''txtSvcCode control.
    '''</summary>
    Protected WithEvents txtSvcCode As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''btnLookupSvcCode control.
    '''</summary>
    Protected WithEvents btnLookupSvcCode As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''txtEqpSerial control.
    '''</summary>
    Protected WithEvents txtEqpSerial As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''CustomValidator4 control.
    '''</summary>
    Protected WithEvents CustomValidator4 As Global.System.Web.UI.WebControls.CustomValidator

    '''<summary>
    '''txtTaskName control.
    '''</summary>
    Protected WithEvents txtTaskName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtEqpDesc control.
    '''</summary>
    Protected WithEvents txtEqpDesc As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''hfForItemLookup control.
    '''</summary>
    Protected WithEvents hfForItemLookup As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hfForLocLookup control.
    '''</summary>
    Protected WithEvents hfForLocLookup As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''ModalPopupExtender2 control.
    '''</summary>
    Protected WithEvents ModalPopupExtender2 As Global.AjaxControlToolkit.ModalPopupExtender

    '''<summary>
    '''ModalPopupExtender1 control.
    '''</summary>
    Protected WithEvents ModalPopupExtender1 As Global.AjaxControlToolkit.ModalPopupExtender

    '''<summary>
    '''ModalPopupExtender3 control.
    '''</summary>
    Protected WithEvents ModalPopupExtender3 As Global.AjaxControlToolkit.ModalPopupExtender

    '''<summary>
    '''txtNoteText control.
    '''</summary>
    Protected WithEvents txtNoteText As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''ButtonSavePart control.
    '''</summary>
    Protected WithEvents ButtonSavePart As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''ButtonSavePart_RoundedCornersExtender control.
    '''</summary>
    Protected WithEvents ButtonSavePart_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender

    '''<summary>
    '''ButtonSavePart_DropShadowExtender control.
    '''</summary>
    Protected WithEvents ButtonSavePart_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender

    '''<summary>
    '''btnBack control.
    '''</summary>
    Protected WithEvents btnBack As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnBack_RoundedCornersExtender control.
    '''</summary>
    Protected WithEvents btnBack_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender

    '''<summary>
    '''btnBack_DropShadowExtender control.
    '''</summary>
    Protected WithEvents btnBack_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender

    '''<summary>
    '''btnLogout control.
    '''</summary>
    Protected WithEvents btnLogout As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnLogout_RoundedCornersExtender control.
    '''</summary>
    Protected WithEvents btnLogout_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender

    '''<summary>
    '''btnLogout_DropShadowExtender control.
    '''</summary>
    Protected WithEvents btnLogout_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender

    '''<summary>
    '''PanelA control.
    '''</summary>
    Protected WithEvents PanelA As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''txtItemLookupCustNo control.
    '''</summary>
    Protected WithEvents txtItemLookupCustNo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtCustookupName control.
    '''</summary>
    Protected WithEvents txtCustookupName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''BtnItemSearch control.
    '''</summary>
    Protected WithEvents BtnItemSearch As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Panel3 control.
    '''</summary>
    Protected WithEvents Panel3 As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''GridView2 control.
    '''</summary>
    Protected WithEvents GridView2 As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''OkButton control.
    '''</summary>
    Protected WithEvents OkButton As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''OkButton_RoundedCornersExtender control.
    '''</summary>
    Protected WithEvents OkButton_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender

    '''<summary>
    '''OkButton_DropShadowExtender control.
    '''</summary>
    Protected WithEvents OkButton_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender

    '''<summary>
    '''CancelButton control.
    '''</summary>
    Protected WithEvents CancelButton As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''CancelButton_RoundedCornersExtender control.
    '''</summary>
    Protected WithEvents CancelButton_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender

    '''<summary>
    '''CancelButton_DropShadowExtender control.
    '''</summary>
    Protected WithEvents CancelButton_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender

    '''<summary>
    '''SqlDataSource2 control.
    '''</summary>
    Protected WithEvents SqlDataSource2 As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''Panel1 control.
    '''</summary>
    Protected WithEvents Panel1 As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''txtLocLookupCode control.
    '''</summary>
    Protected WithEvents txtLocLookupCode As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtLocLookupDescr control.
    '''</summary>
    Protected WithEvents txtLocLookupDescr As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''BtnLocSearch control.
    '''</summary>
    Protected WithEvents BtnLocSearch As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Panel5 control.
    '''</summary>
    Protected WithEvents Panel5 As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''GridView3 control.
    '''</summary>
    Protected WithEvents GridView3 As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''OkLocButton control.
    '''</summary>
    Protected WithEvents OkLocButton As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''OkLocButton_RoundedCornersExtender control.
    '''</summary>
    Protected WithEvents OkLocButton_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender

    '''<summary>
    '''OkLocButton_DropShadowExtender control.
    '''</summary>
    Protected WithEvents OkLocButton_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender

    '''<summary>
    '''CancelLocButton control.
    '''</summary>
    Protected WithEvents CancelLocButton As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''CancelLocButton_RoundedCornersExtender control.
    '''</summary>
    Protected WithEvents CancelLocButton_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender

    '''<summary>
    '''CancelLocButton_DropShadowExtender control.
    '''</summary>
    Protected WithEvents CancelLocButton_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender

    '''<summary>
    '''SqlDataSource3 control.
    '''</summary>
    Protected WithEvents SqlDataSource3 As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''Panel4 control.
    '''</summary>
    Protected WithEvents Panel4 As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblWOCreatedMsg control.
    '''</summary>
    Protected WithEvents lblWOCreatedMsg As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''OkWOButton control.
    '''</summary>
    Protected WithEvents OkWOButton As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''OkWOButton_RoundedCornersExtender control.
    '''</summary>
    Protected WithEvents OkWOButton_RoundedCornersExtender As Global.AjaxControlToolkit.RoundedCornersExtender

    '''<summary>
    '''OkWOButton_DropShadowExtender control.
    '''</summary>
    Protected WithEvents OkWOButton_DropShadowExtender As Global.AjaxControlToolkit.DropShadowExtender

    '''<summary>
    '''Panel6 control.
    '''</summary>
    Protected WithEvents Panel6 As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Profile property.
    '''</summary>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance property.
    '''</summary>
    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property
End Class
