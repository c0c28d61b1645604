<%@ Page Language="VB" MasterPageFile="~/MasterPage.master" AutoEventWireup="false" CodeFile="WOSummary.aspx.vb" Inherits="WOSummary" title="ServicePoint WO Summary" %>

<asp:Content ID="Content3" ContentPlaceHolderID="head" runat="Server">
    
<script type="text/javascript">
function onCancelSig() {
}

function Validate(sender, args) {
    }
    
</script>

</asp:Content>

<asp:Content ID="Content2" ContentPlaceHolderID="ContentPlaceHolder1" runat="Server">
    <asp:Label ID="lblDetailsHdr" runat="server" Font-Names="Verdana" 
        Font-Size="XLarge" Text="ServicePoint WO Summary" Font-Bold="True" 
        ForeColor="#000099"></asp:Label>
<br />
    <table cellpadding="4" cellspacing="3" class="style1" 
        style="border-style: none;">
        <tr>
            <td class="style20">
                Customer</td>
            <td class="style3">
                &nbsp;<asp:Label ID="lblName" runat="server" Text="Label"></asp:Label>
            </td>
            <td class="style21">
                Task name</td>
            <td class="style5">
                <asp:Label ID="lblTaskName" runat="server" Text="Label"></asp:Label>
            </td>
        </tr>
        <tr>
            <td class="style20">
                Model / Serial</td>
            <td class="style3">
                <asp:Label ID="lblModel" runat="server" Text="Label"></asp:Label>
            &nbsp;/
                <asp:Label ID="lblSerial" runat="server" Text="Label"></asp:Label>
            </td>
            <td class="style21">
                Eqp desc</td>
            <td class="style5">
                <asp:Label ID="lblEqpDesc" runat="server" Text="Label"></asp:Label>
            </td>
        </tr>
        <tr>
            <td class="style20">
                Invoice code</td>
            <td class="style3">
                <asp:Label ID="lblInvcCode" runat="server" Text="Label"></asp:Label>
            </td>
            <td class="style21">
                Problem</td>
            <td class="style5">
                <asp:Label ID="lblProblem" runat="server" Text="Label"></asp:Label>
            </td>
        </tr>
        </table>
                <asp:Label ID="lblSig" runat="server"></asp:Label>
                <asp:Label ID="lblCustNo" runat="server" Visible="False"></asp:Label>
                <asp:Label ID="lblEmlServer" runat="server" Visible="False"></asp:Label>
                <asp:Label ID="lblEmlUser" runat="server" Visible="False"></asp:Label>
                <asp:Label ID="lblEmlPwd" runat="server" Visible="False"></asp:Label>
                <asp:Label ID="lblEmlPortNo" runat="server" Visible="False"></asp:Label>
                <asp:Label ID="lblEmlSSL" runat="server" Visible="False"></asp:Label>
                <asp:Label ID="lblEmlFrom" runat="server" Visible="False"></asp:Label>
                <asp:Label ID="lblEmlCC" runat="server" Visible="False"></asp:Label>
            
                <asp:Label ID="lblWOContact1Email" runat="server" Visible="False"></asp:Label>
            
                <asp:Label ID="lblWOEntryUser" runat="server" Visible="False"></asp:Label>
            
                <asp:Label ID="lblWOLastMaintUser" runat="server" Visible="False"></asp:Label>
            
                <asp:HiddenField ID="hfSigLeft" runat="server" />
                <br />
                <asp:HiddenField ID="hfForSigPopup" runat="server" />

    <asp:ModalPopupExtender ID="ModalPopupExtender1" runat="server" 
            TargetControlID="hfForSigPopup" PopupControlID="Panel1" 
            BackgroundCssClass="modalBackground"  OkControlID="ButtonDummy" 
            OnOkScript="onCancelSig()" CancelControlID="ButtonDummy" DropShadow="True" 
            PopupDragHandleControlID="Panel2"  ></asp:ModalPopupExtender>  
<asp:ModalPopupExtender ID="ModalPopupExtender2" runat="server" 
            TargetControlID="hfForSigPopup" PopupControlID="Panel3" 
            BackgroundCssClass="modalBackground"  OkControlID="ButtonDummy" 
            OnOkScript="onCancelSig()" CancelControlID="ButtonDummy" DropShadow="True" 
            PopupDragHandleControlID="Panel3"  ></asp:ModalPopupExtender>
        <asp:Button ID="ButtonSignPopup" runat="server" BackColor="#D5F0F4" 
            Font-Names="Arial" Font-Size="Large" Height="44px" 
            Text="Customer signature" Width="200px" 
            OnClientClick="SetMobileSize(); return true;" />

        <ajaxToolkit:RoundedCornersExtender ID="ButtonSignPopup_RoundedCornersExtender" 
            runat="server" Enabled="True" TargetControlID="ButtonSignPopup">
        </ajaxToolkit:RoundedCornersExtender>
    <ajaxToolkit:DropShadowExtender ID="ButtonSignPopup_DropShadowExtender" 
            runat="server" Enabled="True" TargetControlID="ButtonSignPopup">
        </ajaxToolkit:DropShadowExtender>

        <asp:Button ID="ButtonEmailTicket" runat="server" BackColor="#D5F0F4" 
            Font-Names="Arial" Font-Size="Large" Height="44px" Text="Email ticket" 
            Width="200px" OnClientClick="SetMobileSize(); return true;" />
    <ajaxToolkit:RoundedCornersExtender ID="ButtonEmailTicket_RoundedCornersExtender" 
            runat="server" Enabled="True" TargetControlID="ButtonEmailTicket">
        </ajaxToolkit:RoundedCornersExtender>
    <ajaxToolkit:DropShadowExtender ID="ButtonEmailTicket_DropShadowExtender" 
            runat="server" Enabled="True" TargetControlID="ButtonEmailTicket">
        </ajaxToolkit:DropShadowExtender>

<!--    totals  -->
    <table cellpadding="1" cellspacing="1" class="style110" 
        style="border-style: none none solid none; border-color: #000000; page-break-after: always; page-break-before: always" 
        width="100%">
        <tr>
            <td class="style146">
            Total Amount</td>
            <td class="style147">
            Quantity</td>
            <td class="style148">
            Price</td>
            <td class="style149">
            Amount Due</td>
            <td class="style150">
            </td>
        </tr>
        <tr>
            <td class="style159">
                <asp:Label ID="lblPtsQty" runat="server" Text="Label" 
                    style="font-size: medium"></asp:Label>
            &nbsp;
            </td>
            <td class="style149">
                <asp:Label ID="lblPtsAmt" runat="server" Text="Label" 
                    style="font-size: medium"></asp:Label>
                </span>
            </td>
            <td class="style150">
            &nbsp;&nbsp;&nbsp; </td>
        </tr>
        <tr>
            <td class="style161">
                <span class="style24">
                <asp:Label ID="lblLbrDesc" runat="server" Text="Labor" style="font-size: medium"></asp:Label>
            </td>
            <td class="style158">
                <asp:Label ID="lblLbrQty" runat="server" Text="Label" 
                    style="font-size: medium"></asp:Label>
            &nbsp;
            </td>
            <td class="style159">
                <asp:Label ID="lblLbrAmt" runat="server" Text="Label" 
                    style="font-size: medium"></asp:Label>
            </td>
            <td class="style29">
                &nbsp;</td>
            <td class="style25">
                &nbsp;</td>
        </tr>
        <tr>
            <td class="style157">
                <asp:Label ID="lblAddlQty" runat="server" Text="Label" 
                    style="font-size: medium"></asp:Label>
            &nbsp;
            </td>
            <td class="style26">
                <asp:Label ID="lblAddlAmt" runat="server" Text="Label" 
                    style="font-size: medium"></asp:Label>
                </span>
            </td>
            <td class="style30">
            &nbsp;&nbsp;&nbsp; </td>
                    </tr>
        <tr>
            <td class="style132">
                Sales tax ( <asp:Label ID="lblTaxCode" runat="server" Text="Label" 
                    style="font-size: medium"></asp:Label>
                )</td>
            <td class="style29">
                &nbsp;</td>
            <td class="style26">
                <asp:Label ID="lblTaxAmt" runat="server" Text="Label" 
                    style="font-size: medium"></asp:Label>
            </td>
            <td class="style30">
                &nbsp;</td>
            <td class="style31">
                <span class="style114">Tax</span></td>
        </tr>
        <tr>
            <td style="text-decoration: line-through">
            </td>
            <td style="text-decoration: line-through">
            </td>
            <td class="style27">
                <asp:Label ID="lblTotalAmt" runat="server" Text="Label" 
                    style="font-size: medium"></asp:Label>
            </td>
            <td style="text-decoration: line-through">
                </td>
            <td style="text-decoration: line-through">
                </td>
        </tr>
        <tr>
            <td style="text-decoration: line-through">
            </td>
            <td style="text-decoration: line-through">
            </td>
            <td class="style27">
                <asp:Label ID="lblPmntsRcvd" runat="server" Text="Label" 
                    style="font-size: medium"></asp:Label>
            </td>
            <td style="text-decoration: line-through">
                </td>
            <td style="text-decoration: line-through">
                </td>
        </tr>
        <tr>
            <td style="text-decoration: line-through">
                &nbsp;</td>
            <td style="text-decoration: line-through">
            </td>
            <td class="style20" style="text-decoration: line-through">
                </td>
            <td style="text-decoration: line-through">
                </td>
            <td style="text-decoration: line-through">
                </td>
        </tr>
        <tr>
            <td style="text-decoration: line-through">
                &nbsp;</td>
            <td style="text-decoration: line-through">
            </td>
            <td class="style128" style="text-decoration: line-through">
                </td>
            <td style="text-decoration: line-through">
                </td>
            <td style="text-decoration: line-through">
                </td>
        </tr>
        <tr>
            <td style="text-decoration: line-through">
                &nbsp;</td>
            <td style="text-decoration: line-through">
            </td>
            <td class="style20" style="text-decoration: line-through">
                </td>
            <td style="text-decoration: line-through">
                </td>
            <td style="text-decoration: line-through">
                </td>
        </tr>
        <tr>
            <td style="text-decoration: line-through">
                &nbsp;</td>
            <td style="text-decoration: line-through">
            </td>
            <td class="style20" style="text-decoration: line-through">
                </td>
            <td style="text-decoration: line-through">
                </td>
            <td style="text-decoration: line-through">
                </td>
        </tr>
        <tr>
            <td class="style124">
                &nbsp;</td>
            <td class="style113">
            </td>
            <td class="style125">
                Balance due</td>
            <td class="style38">
                <asp:Label ID="lblBalDue" runat="server" Text="Label" 
                    style="font-size: x-large; font-weight: 700;"></asp:Label>
                </span>
            </td>
            <td class="style30">
            &nbsp;&nbsp;&nbsp; </td>
        </tr>
        </table>   
        
        <br style="font-size: xx-small" />

    <asp:SqlDataSource ID="SqlDataSource1" runat="server" 
        SelectCommand="SELECT [NOTE_ID], [Description] FROM [WO_NOTES]">
    </asp:SqlDataSource>
                <asp:Button ID="ButtonDetails" runat="server" BackColor="#D5F0F4" 
            Font-Names="Arial" Font-Size="XLarge" Height="45px" Text="WO Detail" 
                    Width="300px" Font-Bold="False" />
                <ajaxToolkit:RoundedCornersExtender ID="ButtonDetails_RoundedCornersExtender" 
            runat="server" Enabled="True" TargetControlID="ButtonDetails">
        </ajaxToolkit:RoundedCornersExtender>
    <ajaxToolkit:DropShadowExtender ID="ButtonDetails_DropShadowExtender" 
            runat="server" Enabled="True" TargetControlID="ButtonDetails">
        </ajaxToolkit:DropShadowExtender>
                <br />
                <asp:Button ID="ButtonLabor" runat="server" BackColor="#D5F0F4" 
            Font-Names="Arial" Font-Size="XLarge" Height="45px" Text="Labor" 
                    Width="300px" Font-Bold="False" />
                <ajaxToolkit:RoundedCornersExtender ID="ButtonLabor_RoundedCornersExtender" 
            runat="server" Enabled="True" TargetControlID="ButtonLabor">
        </ajaxToolkit:RoundedCornersExtender>
    <ajaxToolkit:DropShadowExtender ID="ButtonLabor_DropShadowExtender" 
            runat="server" Enabled="True" TargetControlID="ButtonLabor">
        </ajaxToolkit:DropShadowExtender>
                <br />
                <asp:Button ID="ButtonParts" runat="server" BackColor="#D5F0F4" 
            Font-Names="Arial" Font-Size="XLarge" Height="45px" Text="Parts" 
                    Width="300px" />
                <ajaxToolkit:RoundedCornersExtender ID="ButtonParts_RoundedCornersExtender" 
            runat="server" Enabled="True" TargetControlID="ButtonParts">
        </ajaxToolkit:RoundedCornersExtender>
    <ajaxToolkit:DropShadowExtender ID="ButtonParts_DropShadowExtender" 
            runat="server" Enabled="True" TargetControlID="ButtonParts">
        </ajaxToolkit:DropShadowExtender>
                <br />
                <asp:Button ID="ButtonNotes" runat="server" BackColor="#D5F0F4" 
            Font-Names="Arial" Font-Size="XLarge" Height="45px" Text="Notes" 
                    Width="300px" />
    <ajaxToolkit:RoundedCornersExtender ID="ButtonNotes_RoundedCornersExtender" 
            runat="server" Enabled="True" TargetControlID="ButtonNotes">
        </ajaxToolkit:RoundedCornersExtender>
    <ajaxToolkit:DropShadowExtender ID="ButtonNotes_DropShadowExtender" runat="server" 
            Enabled="True" TargetControlID="ButtonNotes">
        </ajaxToolkit:DropShadowExtender>
    <br />
<br />
    &nbsp; &nbsp; <asp:Button ID="btnBack" runat="server" Height="40px" 
            style="margin-left: 0px" Text="Back to WO List" Width="140px" />
    <ajaxToolkit:RoundedCornersExtender ID="btnBack_RoundedCornersExtender" 
        runat="server" Enabled="True" TargetControlID="btnBack">
    </ajaxToolkit:RoundedCornersExtender>
    <ajaxToolkit:DropShadowExtender ID="btnBack_DropShadowExtender" runat="server" 
        Enabled="True" TargetControlID="btnBack">
    </ajaxToolkit:DropShadowExtender>
&nbsp;&nbsp;&nbsp;
<asp:Button ID="btnLogout" runat="server" Height="40px" 
        style="margin-left: 0px" Text="Log out" Width="145px" />
    <ajaxToolkit:RoundedCornersExtender ID="btnLogout_RoundedCornersExtender" 
        runat="server" Enabled="True" TargetControlID="btnLogout">
    </ajaxToolkit:RoundedCornersExtender>
    <ajaxToolkit:DropShadowExtender ID="btnLogout_DropShadowExtender" 
        runat="server" Enabled="True" TargetControlID="btnLogout">
    </ajaxToolkit:DropShadowExtender>
    <br />
        
        
        <asp:Panel ID="Panel1" runat="server" 
        style="display:inherit;" 
           CssClass="modalPopup"  Width="90%" 
            HorizontalAlign="Center" VerticalAlign="Center">  
            
             &nbsp;<div id="content">
	<div id="signatureparent">
		<div class="style119">
		<asp:Panel ID="Panel2" runat="server">
            <table class="style120">
                <tr>
                    <td class="style121" colspan="2">
                            <asp:Label ID="lblTitle" runat="server" 
                                Font-Names="Verdana" Text="Work Order 12345 - Acme Company" 
                                style="color: #000000; font-weight: 700"></asp:Label>
                            <br />
                    </td>
                </tr>
                <tr>
                    <td id="tdSigMsg" class="style122" runat="server">
                               I accept the work as performed
                    </td>
                            <td>
                                <asp:TextBox ID="lblSigReq" runat="server" ForeColor="Red" 
                                    Text="Signature required" BackColor="DarkGray" BorderStyle="None" 
                                    Font-Bold="True" Font-Names="Verdana" Font-Size="Large" 
                                    Enabled="False" Height="24px"></asp:TextBox>
                            </td>
                        </tr>
                    </table>
                         </asp:Panel>
        <asp:TextBox ID="txtSigData" runat="server" Height="22px" Width="116px" 
                    EnableTheming="True" EnableViewState="False" 
                    ValidateRequest="Disabled" ValidationGroup="sig"></asp:TextBox>
        <asp:TextBox ID="txtSigImgData" runat="server" Height="22px" Width="116px" 
                    EnableTheming="True" EnableViewState="False" 
                    ValidateRequest="Disabled" ValidationGroup="sig"></asp:TextBox>
    
        <asp:TextBox ID="txtDeviceType" runat="server" Height="22px" Width="116px" 
                    EnableTheming="True" EnableViewState="False" 
                    ValidateRequest="Disabled" ValidationGroup="sig"></asp:TextBox>
        <asp:TextBox ID="txtTypedName" runat="server" Width="247px" Height="30px" 
                    CausesValidation="True" ValidationGroup="Sig" Font-Size="XLarge"></asp:TextBox>
                        </td>
            <td class="style115">
                <asp:TextBox ID="lblNameReq" runat="server" ForeColor="Red" 
                Text="Name required" BorderStyle="None" Font-Bold="True" 
                Font-Names="Verdana" Font-Size="Large" Width="117px" 
                BackColor="White" Enabled="False" TextMode="MultiLine"></asp:TextBox>
                        </td>
        </tr>
        </table>
    <table cellpadding=".5" cellspacing=".5" class="style101" 
        style="" align="center">
        <tr>
            <td class="style116">
         <asp:Button ID="ButtonSign" runat="server" BackColor="#D5F0F4" 
            Font-Names="Arial" Font-Size="Large" Height="44px" 
            Text="Accept signature" Width="235px" 
            OnClientClick="ExtractSignature(); return ValidateSig();" />
             
                <ajaxToolkit:RoundedCornersExtender ID="ButtonSign_RoundedCornersExtender" 
            runat="server" Enabled="True" TargetControlID="ButtonSign">
        </ajaxToolkit:RoundedCornersExtender>
                <ajaxToolkit:DropShadowExtender ID="ButtonSign_DropShadowExtender" runat="server" 
            Enabled="True" TargetControlID="ButtonSign">
        </ajaxToolkit:DropShadowExtender>
             
                &nbsp;&nbsp;
                <asp:Button ID="ButtonClear" runat="server" BackColor="#D5F0F4" 
                CausesValidation="False" Font-Names="Arial" Font-Size="Large" Height="44px" 
                OnClientClick="ClearSignature(); return false;" Text="Clear" 
            Width="125px" />
                <ajaxToolkit:RoundedCornersExtender ID="ButtonClear_RoundedCornersExtender" 
            runat="server" Enabled="True" TargetControlID="ButtonClear">
        </ajaxToolkit:RoundedCornersExtender>
                <ajaxToolkit:DropShadowExtender ID="ButtonClear_DropShadowExtender" runat="server" 
            Enabled="True" TargetControlID="ButtonClear">
        </ajaxToolkit:DropShadowExtender>
                <asp:Button ID="ButtonCancel" runat="server" BackColor="#D5F0F4" 
                CausesValidation="False" Font-Names="Arial" Font-Size="Large" Height="44px" 
                OnClientClick="ClearSigTextFld(); return true;" Text="Cancel" 
            Width="126px" />
             
                <ajaxToolkit:RoundedCornersExtender ID="ButtonCancel_RoundedCornersExtender" 
            runat="server" Enabled="True" TargetControlID="ButtonCancel">
        </ajaxToolkit:RoundedCornersExtender>
                <ajaxToolkit:DropShadowExtender ID="ButtonCancel_DropShadowExtender" runat="server" 
            Enabled="True" TargetControlID="ButtonCancel">
        </ajaxToolkit:DropShadowExtender>
             
            </td>
        </tr>
        </table>
    </div>
    <div id="scrollgrabber">
        <asp:Button ID="ButtonDummy" runat="server" BackColor="#D5F0F4" 
        Font-Names="Times New Roman" Font-Size="Large" Height="44px" 
        Text="Cancel" Width="126px" style="display:none;visible:false;" 
                        CausesValidation="False" />
    </div>
</div>
</div>


<script  type="text/javascript">
    function ValidateSig() {

        var curr_date = setCurrentDateTime();

        if (document.getElementById('<%=txtSigData.ClientID%>').value == '') {
            document.getElementById('<%=txtSigData.ClientID%>').value = ''
        };

        document.getElementById('<%=lblSigReq.ClientID %>').value = ''
        document.getElementById('<%=lblNameReq.ClientID %>').value = ''

        if (document.getElementById('<%=txtSigData.ClientID%>').value == '') {
            document.getElementById('<%=lblSigReq.ClientID %>').value = 'Signature required'
        };
        if (document.getElementById('<%=txtTypedName.ClientID%>').value == '') {
            document.getElementById('<%=lblNameReq.ClientID %>').value = 'Name required'
        };

        if (document.getElementById('<%=txtSigData.ClientID%>').value == '') {
            return false
        }else {
            if (document.getElementById('<%=txtTypedName.ClientID%>').value > '') {
                document.getElementById('<%=txtDeviceType.ClientID%>').value = 'tablet'
            }

            if (screen.height < 500) {
                document.getElementById('<%=txtDeviceType.ClientID%>').value = 'phone';
            }
            if (screen.width < 500) {
                document.getElementById('<%=txtDeviceType.ClientID%>').value = 'phone';
            }
          
    }
}
</script>


        </asp:Panel>
        
    <br />
    
<asp:Panel ID="Panel3" runat="server"  
        style="display:inherit;" 
           CssClass="modalPopup"  Width="90%" 
            HorizontalAlign="Center" VerticalAlign="Center">
    
            <asp:TextBox ID="txtEmailAddr" runat="server" Height="30px" 
                Width="439px" CausesValidation="True" 
                Font-Size="XLarge"></asp:TextBox>
        <asp:TextBox ID="lblEmailReq" runat="server" ForeColor="Red" Text="Valid email required" 
                BorderStyle="None" Font-Bold="True" Font-Names="Verdana" Font-Size="Large" 
                Width="258px" BackColor="White" Enabled="False"></asp:TextBox>
        <asp:TextBox ID="TextBox2" runat="server" Height="22px" Width="116px" 
                    EnableTheming="True" EnableViewState="False" 
                    ValidateRequest="Disabled" ValidationGroup="sig"></asp:TextBox>
    
        <asp:TextBox ID="TextBox3" runat="server" Height="22px" Width="116px" 
                    EnableTheming="True" EnableViewState="False" 
                    ValidateRequest="Disabled" ValidationGroup="sig"></asp:TextBox>
                    
             
                <asp:Button 
                    ID="ButtonEmail" runat="server" BackColor="#D5F0F4" 
                Font-Names="Arial" Font-Size="Large" Height="44px" Text="Send email" 
                Width="140px" OnClientClick="return ValidateEmail();" />
                    
             
                <ajaxToolkit:RoundedCornersExtender ID="ButtonEmail_RoundedCornersExtender" 
                runat="server" Enabled="True" TargetControlID="ButtonEmail">
            </ajaxToolkit:RoundedCornersExtender>
                <ajaxToolkit:DropShadowExtender ID="ButtonEmail_DropShadowExtender" runat="server" 
                Enabled="True" TargetControlID="ButtonEmail">
            </ajaxToolkit:DropShadowExtender>
                    
             
                &nbsp;<asp:Button ID="ButtonCancelEmail" runat="server" BackColor="#D5F0F4" 
                CausesValidation="False" Font-Names="Arial" Font-Size="Large" Height="44px" 
                OnClientClick="ClearSigTextFld(); return true;" Text="Cancel" 
            Width="140px" />
             
                <ajaxToolkit:RoundedCornersExtender ID="ButtonCancelEmail_RoundedCornersExtender" 
            runat="server" Enabled="True" TargetControlID="ButtonCancelEmail">
        </ajaxToolkit:RoundedCornersExtender>
                <ajaxToolkit:DropShadowExtender ID="ButtonCancelEmail_DropShadowExtender" 
            runat="server" Enabled="True" TargetControlID="ButtonCancelEmail">
        </ajaxToolkit:DropShadowExtender>
        <br>

<script  type="text/javascript">
    
     function ValidateEmail() {
         var regExp = /^((\"[\w-\s]+\")|([\w-]+(?:\.[\w-]+)*)|(\"[\w-\s]+\")([\w-]+(?:\.[\w-]+)*))(@((?:[\w-]+\.)*\w[\w-]{0,66})\.([a-z]{2,6}(?:\.[a-z]{2})?)$)|(@\[?((25[0-5]\.|2[0-4][0-9]\.|1[0-9]{2}\.|[0-9]{1,2}\.))((25[0-5]|2[0-4][0-9]|1[0-9]{2}|[0-9]{1,2})\.){2}(25[0-5]|2[0-4][0-9]|1[0-9]{2}|[0-9]{1,2})\]?$)/i;
        var strEmail = document.getElementById('<%=txtEmailAddr.ClientID%>').value
        strEmail = strEmail.trim()  // for possible leading/trailing spaces
               
        document.getElementById('<%=lblEmailReq.ClientID %>').value = ''

        if (regExp.test(strEmail)) {
            document.getElementById('<%=lblEmailReq.ClientID %>').value = ''
        } else {
            document.getElementById('<%=lblEmailReq.ClientID %>').value = 'Valid email required'
        };

        if (document.getElementById('<%=lblEmailReq.ClientID %>').value == '') {
            return true
        } else {
            return false
        };
    } 
</script>

     
    </asp:Panel>
 
    <br />    
    
    </asp:Content>
