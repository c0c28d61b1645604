<%@ Page Language="VB" MasterPageFile="~/MasterPage.master" AutoEventWireup="false"
    CodeFile="WOParts.aspx.vb" Inherits="WOParts" Title="ServicePoint WO Parts" EnableSessionState="True" ValidateRequest="true" %>

<asp:Content ID="MasterHead" ContentPlaceHolderID="head" runat="server">
 
    <script type='text/javascript'>
        function SetMobileSize() {
            if (window.innerWidth < 440) {
                document.getElementById('<%=txtDeviceType.ClientID %>').value = 'phone';
            }
            if (window.innerWidth < 440) {
                document.getElementById('<%=txtDeviceType.ClientID %>').value = 'phone';
            }
            if (window.innerWidth < 440) {
                document.getElementById('<%=txtDeviceType.ClientID %>').value = 'phone';
            }
        }
  
    </script>

</asp:Content>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">

    <asp:ModalPopupExtender ID="ModalPopupExtender1" runat="server" TargetControlID="hfForItemLookup"
        PopupControlID="Panel1" BackgroundCssClass="modalBackground" OkControlID="CancelButton"
        OnOkScript="onItemLookupOk()" CancelControlID="CancelButton" DropShadow="True"
        PopupDragHandleControlID="Panel3"></asp:ModalPopupExtender>  

    <asp:ModalPopupExtender ID="ModalPopupExtender2" runat="server" TargetControlID="hfForLocLookup"
        PopupControlID="Panel4" BackgroundCssClass="modalBackground" OkControlID="CancelLocButton"
        OnOkScript="onItemLookupOk()" CancelControlID="CancelLocButton" DropShadow="True"
        PopupDragHandleControlID="Panel5"></asp:ModalPopupExtender>  

    <asp:Label ID="lblDetailsHdr" runat="server" 
        Font-Names="Verdana" Font-Size="XLarge" 
        Text="Work Order Parts" Font-Bold="True" ForeColor="#000099"></asp:Label>
    <br />
    <table cellpadding="4" cellspacing="3" class="style1" 
        style="border-style: none;">
        <tr>
            <td class="style20">
                Customer</td>
            <td class="style3">
                <asp:Label ID="lblName" runat="server" Text="Label"></asp:Label>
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
    <br style="font-size: x-small" />
    <asp:GridView ID="GridView1" runat="server" AutoGenerateColumns="False" 
        BackColor="White" BorderColor="#999999" BorderStyle="None" BorderWidth="1px" 
        CellPadding="6" DataSourceID="SqlDataSource1" style="margin: 0 auto 0 auto; text-align: center" 
        EmptyDataText="No parts assigned to this task" Font-Names="Verdana" 
        Font-Size="Small">
        <RowStyle BackColor="#EEEEEE" ForeColor="Black" />
        <Columns>
            <asp:TemplateField HeaderText="">
                <HeaderTemplate>
                <asp:Button ID="cmdAddNew" runat="server" CommandName="cmdAddNew" Text="Add new" 
            OnClientClick="SetMobileSize();" UseSubmitBehavior="False" onclick="AddNewPart" />
                  
            </HeaderTemplate>
                <ItemTemplate>
                <asp:LinkButton ID="LKBConfirme" runat="server" CommandName="Select">Select</asp:LinkButton>
            </ItemTemplate>
            </asp:TemplateField>
            <asp:BoundField DataField="Pts_Seq_No" HeaderText="Seq" 
                SortExpression="Pts_Seq_No" />
            <asp:BoundField DataField="Item_No" HeaderText="Item No" 
                SortExpression="Item_No" />
            <asp:BoundField DataField="Description" HeaderText="Description" 
                SortExpression="Description" />
            <asp:BoundField DataField="Qty_Used" HeaderText="Qty" SortExpression="Qty_Used" />
            <asp:BoundField DataField="Unit_Price" HeaderText="Unit Price" 
                SortExpression="Unit_Price" />
        
        <asp:TemplateField HeaderText="">
                <ItemTemplate>
                <asp:Button ID="deleteButton" runat="server" BorderColor="Red" 
                        BorderStyle="Solid" BorderWidth="1px" CommandName="DeleteThisPart" 
                        CommandArgument='<%# Container.DataItemIndex %>' 
                        onclientclick="return confirm('Are you sure you want to delete this part?');" 
                        Text="Delete" />
                </ItemTemplate>
            </asp:TemplateField>
        
        </Columns>
        <FooterStyle BackColor="#CCCCCC" ForeColor="Black" />
        <PagerStyle BackColor="#999999" ForeColor="Black" HorizontalAlign="Center" />
        <SelectedRowStyle BackColor="#0099CC" Font-Bold="True" ForeColor="White" />
        <HeaderStyle BackColor="#000084" Font-Bold="True" ForeColor="White" />
        <AlternatingRowStyle BackColor="#EEEEEE" />
    </asp:GridView>
    <asp:SqlDataSource ID="SqlDataSource1" runat="server" 
        SelectCommand="SELECT [Pts_Seq_No], [Item_No], [Inv_Loc], [Description], [Qty_Used], [Unit_Price] FROM [WO_PARTS]">
               
            </asp:SqlDataSource>
    
    <asp:Button ID="cmdAddNew" runat="server" CommandName="cmdAddNew" Height="36px" 
        style="margin-left: 0px" Text="Add new part" Width="131px" Visible="False" 
        OnClientClick="SetMobileSize();" UseSubmitBehavior="False" 
        onclick="AddNewPart" />


                <ajaxToolkit:RoundedCornersExtender ID="cmdAddNew_RoundedCornersExtender" 
            runat="server"  Enabled="True" TargetControlID="cmdAddNew">
            </ajaxToolkit:RoundedCornersExtender>
    <ajaxToolkit:DropShadowExtender ID="cmdAddNew_DropShadowExtender" runat="server" 
            Enabled="True" TargetControlID="cmdAddNew"></ajaxToolkit:DropShadowExtender>
           
            <asp:HiddenField ID="hfForItemLookup" runat="server" />
                <asp:CustomValidator ID="CustomValidator1" runat="server" 
                ControlToValidate="txtItem" ErrorMessage="Item # not found" Font-Size="Large" 
                ValidateEmptyText="True"></asp:CustomValidator>
            </td>
            <td class="style18">
                Item #</td>
            <td class="style17">
                <asp:TextBox ID="txtItem" runat="server" Width="138px" CausesValidation="True" 
                    onKeyDown="if(event.keyCode==13) event.keyCode=9;" AutoPostBack="True" 
                    ></asp:TextBox>

                &nbsp;&nbsp;
                <asp:Button ID="btnLookupItem" runat="server" Font-Bold="True" Height="23px" 
                    Text="..." Width="29px" onClientClick="SetMobileSize(); return true;" />
             <div style="display: none">
    
    <asp:TextBox ID="txtDeviceType" runat="server" ValidateRequest="Disabled" 
                    Height="22px" Width="116px" EnableTheming="True" EnableViewState="False"></asp:TextBox>
                <asp:HiddenField ID="hfForLocLookup" runat="server" />
            </td>
            <td class="style18">
                Description</td>
            <td class="style17">
                <asp:TextBox ID="txtDesc" runat="server" Height="36px" TextMode="MultiLine" 
                    Width="209px"></asp:TextBox>
            </td>
            <td class="style5">
            &nbsp;<asp:TextBox ID="txtUnitCost" runat="server" Width="26px" Visible="false"></asp:TextBox>
                &nbsp;&nbsp;&nbsp;&nbsp;
                </td>
        </tr>
        <tr>
            <td class="style11">
                <asp:CustomValidator ID="CustomValidator2" runat="server" 
                    ControlToValidate="txtLocation" ErrorMessage="Location not found" Font-Size="Large" 
                    ValidateEmptyText="True"></asp:CustomValidator>
            </td>
            <td class="style12">
                Location</td>
            <td class="style13">
                <asp:TextBox ID="txtLocation" runat="server" Width="138px" 
                    CausesValidation="True"></asp:TextBox>
            &nbsp;
                <asp:Button ID="btnLookupWhse" runat="server" Font-Bold="True" Height="23px" 
                    Text="..." Width="29px" onClientClick="SetMobileSize(); return true;" />
            </td>
            <td class="style15">
                &nbsp;</td>
        </tr>
        <tr>
            <td class="style11">
                <asp:Label ID="lblCustNo" runat="server" Text="Cust#" Visible="False"></asp:Label>
            </td>
            <td class="style12">
                Qty used</td>
            <td class="style13">
                <asp:TextBox ID="txtQtyUsed" runat="server" Width="82px"></asp:TextBox>
                <asp:CustomValidator ID="CustomValidator3" runat="server" 
                    ControlToValidate="txtQtyUsed" ErrorMessage="to dflt qty 1" Font-Size="Smaller" 
                    ValidateEmptyText="True"></asp:CustomValidator>
            </td>
            <td class="style15">
                &nbsp;</td>
        </tr>
        <tr>
            <td class="style11">
                <asp:Button ID="ButtonSavePart" runat="server" BackColor="#D5F0F4" 
                    Font-Names="Arial" Font-Size="Large" Height="33px" 
                    Text="Save" Width="107px" CausesValidation="false" />
                <ajaxToolkit:RoundedCornersExtender ID="ButtonSavePart_RoundedCornersExtender" 
            runat="server"  Enabled="True" TargetControlID="ButtonSavePart">
            </ajaxToolkit:RoundedCornersExtender>
                <ajaxToolkit:DropShadowExtender ID="ButtonSavePart_DropShadowExtender" runat="server" 
            Enabled="True" TargetControlID="ButtonSavePart"></ajaxToolkit:DropShadowExtender>
                </td>
            <td class="style12">
                Unit price</td>
            <td class="style13">
                <asp:TextBox ID="txtUnitPrice" runat="server" Width="82px"></asp:TextBox>
            </td>
            <td class="style15">
                &nbsp;</td>
        </tr>
        </table>
    &nbsp;&nbsp;&nbsp;
<br />
                <asp:Button ID="ButtonDetails" runat="server" BackColor="#D5F0F4" 
                    Font-Names="Arial" Font-Size="X-Large" Height="45px" 
                    Text="WO Detail" Width="300px" Font-Bold="False" />
                <ajaxToolkit:RoundedCornersExtender ID="ButtonDetails_RoundedCornersExtender" 
            runat="server"  Enabled="True" TargetControlID="ButtonDetails">
            </ajaxToolkit:RoundedCornersExtender>
    <ajaxToolkit:DropShadowExtender ID="ButtonDetails_DropShadowExtender" runat="server" 
            Enabled="True" TargetControlID="ButtonDetails"></ajaxToolkit:DropShadowExtender>
                <br />
    <br style="font-size: xx-small" />
                <asp:Button ID="ButtonLabor" runat="server" BackColor="#D5F0F4" 
                    Font-Names="Arial" Font-Size="X-Large" Height="45px" 
                    Text="Labor" Width="300px" Font-Bold="False" />
                <ajaxToolkit:RoundedCornersExtender ID="ButtonLabor_RoundedCornersExtender" 
            runat="server"  Enabled="True" TargetControlID="ButtonLabor">
            </ajaxToolkit:RoundedCornersExtender>
    <ajaxToolkit:DropShadowExtender ID="ButtonLabor_DropShadowExtender" runat="server" 
            Enabled="True" TargetControlID="ButtonLabor"></ajaxToolkit:DropShadowExtender>
                <br />
    <br style="font-size: xx-small" />
                <asp:Button ID="ButtonNotes" runat="server" BackColor="#D5F0F4" 
                    Font-Names="Arial" Font-Size="X-Large" Height="45px" 
                    Text="Notes" Width="300px" />
    <ajaxToolkit:RoundedCornersExtender ID="ButtonNotes_RoundedCornersExtender" 
            runat="server"  Enabled="True" TargetControlID="ButtonNotes">
            </ajaxToolkit:RoundedCornersExtender>
    <ajaxToolkit:DropShadowExtender ID="ButtonNotes_DropShadowExtender" runat="server" 
            Enabled="True" TargetControlID="ButtonNotes"></ajaxToolkit:DropShadowExtender>
    <br />
    <br style="font-size: xx-small" />
                <asp:Button ID="ButtonSummary" runat="server" BackColor="#D5F0F4" 
                    Font-Names="Arial" Font-Size="X-Large" Height="45px" 
                    Text="Summary" Width="300px" />
    <ajaxToolkit:RoundedCornersExtender ID="ButtonSummary_RoundedCornersExtender" 
            runat="server"  Enabled="True" TargetControlID="ButtonSummary">
            </ajaxToolkit:RoundedCornersExtender>
    <ajaxToolkit:DropShadowExtender ID="ButtonSummary_DropShadowExtender" runat="server" 
            Enabled="True" TargetControlID="ButtonSummary"></ajaxToolkit:DropShadowExtender>
    <br />
    <br />
    <br />


    &nbsp;<asp:Button ID="btnBack" runat="server" Height="40px" 
        style="margin-left: 0px" Text="Back to WO List" Width="140px" />
    <ajaxToolkit:RoundedCornersExtender ID="btnBack_RoundedCornersExtender" 
            runat="server"  Enabled="True" TargetControlID="btnBack">
            </ajaxToolkit:RoundedCornersExtender>
    <ajaxToolkit:DropShadowExtender ID="btnBack_DropShadowExtender" runat="server" 
            Enabled="True" TargetControlID="btnBack"></ajaxToolkit:DropShadowExtender>
&nbsp;&nbsp;&nbsp;
    <asp:Button ID="btnLogout" runat="server" Height="40px" 
        style="margin-left: 0px" Text="Log out" Width="145px" />
    <ajaxToolkit:RoundedCornersExtender ID="btnLogout_RoundedCornersExtender" 
            runat="server"  Enabled="True" TargetControlID="btnLogout">
            </ajaxToolkit:RoundedCornersExtender>
    <ajaxToolkit:DropShadowExtender ID="btnLogout_DropShadowExtender" runat="server" 
            Enabled="True" TargetControlID="btnLogout"></ajaxToolkit:DropShadowExtender>
&nbsp;
    <br />
    &nbsp;<br />
        <asp:Panel ID="PanelA" runat="server" style="display: none;" class="modalPopup">
            <iframe id="frameeditexpanse" frameborder="0" src="ItemLookup.aspx"
                scrolling="no"></iframe>
        </asp:Panel>
        
        
        <asp:Panel ID="Panel1" runat="server" CssClass="modalPopup" 
            style="display:inherit;" Width="587px">  
            
            <asp:Panel ID="Panel3" runat="server" Height="44px" 
                  Style="cursor: move;background-color:#DDDDDD;border:solid 1px Gray;color:Black" 
                DefaultButton="btnItemSearch">  
                <div>  
                    <p style="height: 34px; margin-top: 8px; width: 574px;">Item No&nbsp;
                        <asp:TextBox ID="txtItemLookupItemNo" runat="server" Width="111px"></asp:TextBox>
                        &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; Description&nbsp;&nbsp;
                        <asp:TextBox ID="txtItemLookupDescr" runat="server"></asp:TextBox>
                        &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;
                        <asp:Button ID="BtnItemSearch" runat="server" Height="27px" Text="Search" />
                    </p>  
                </div>  
            </asp:Panel>
              <div>
                <br/>
                <asp:GridView ClientInstanceName="grid" 
            ID="GridView2" runat="server" AutoGenerateColumns="False" 
            DataSourceID="SqlDataSource2" CellPadding="4" AllowPaging="True" 
                    AllowSorting="True" EmptyDataText="No items to look up" 
                    ForeColor="#333333" GridLines="None" 
                    style="margin: 0 auto 0 auto; text-align: center" 
                    Font-Names="Verdana" Font-Size="Medium">
            <RowStyle BackColor="#E3EAEB" />
            <Columns>  
                            <asp:TemplateField>  
                                <ItemTemplate>
                                <asp:LinkButton ID="LKBConfirme0" runat="server" CommandName="Select">Select</asp:LinkButton>
                            </ItemTemplate>  
                            </asp:TemplateField> 
                <asp:BoundField DataField="Item_No" HeaderText="Item No" 
                    SortExpression="Item_No" />
                <asp:BoundField DataField="Descr" HeaderText="Description" 
                    SortExpression="Descr" />
                <asp:BoundField DataField="Prc_1" HeaderText="Price 1" 
                    SortExpression="Prc_1" />
            </Columns>
                    <FooterStyle BackColor="#1C5E55" ForeColor="White" Font-Bold="True" />
                    <PagerStyle BackColor="#666666" ForeColor="White" HorizontalAlign="Center" />
                    <SelectedRowStyle BackColor="#C5BBAF" ForeColor="#333333" Font-Bold="True" />
                    <HeaderStyle BackColor="#1C5E55" ForeColor="White" Font-Bold="True" />
                    <EditRowStyle BackColor="#7C6F57" />
                    <AlternatingRowStyle BackColor="White" />
            </asp:GridView>
                <p style="text-align: center; height: 39px;">  
                    <asp:Button ID="OkButton" runat="server" CausesValidation="False" 
                        Height="35px" Text="OK" Width="77px" Font-Names="Arial" />
                    <ajaxToolkit:RoundedCornersExtender ID="OkButton_RoundedCornersExtender" 
            runat="server" TargetControlID="OkButton" Enabled="True">
            </ajaxToolkit:RoundedCornersExtender>
                    <ajaxToolkit:DropShadowExtender ID="OkButton_DropShadowExtender" runat="server" 
            TargetControlID="OkButton" Enabled="True"></ajaxToolkit:DropShadowExtender>
                    &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; &nbsp;
                    <asp:Button ID="CancelButton" runat="server" Height="35px" Text="Cancel" 
                        Width="77px" Font-Names="Arial" />
                    <ajaxToolkit:RoundedCornersExtender ID="CancelButton_RoundedCornersExtender" 
            runat="server" TargetControlID="CancelButton" Enabled="True">
            </ajaxToolkit:RoundedCornersExtender>
                    <ajaxToolkit:DropShadowExtender ID="CancelButton_DropShadowExtender" runat="server" 
            TargetControlID="CancelButton" Enabled="True"></ajaxToolkit:DropShadowExtender>
                    </p>
             </div>
                    <asp:SqlDataSource ID="SqlDataSource2" runat="server" 
        SelectCommand="SELECT [ITEM_NO], [DESCR], [CATEG_COD], [PRC_1] FROM [IM_ITEM]">
               
            </asp:SqlDataSource>
        </asp:Panel>
        
    <br />
                
        <asp:Panel ID="Panel4" runat="server" CssClass="modalPopup" 
            style="display:inherit;" Width="492px">
            <asp:Panel ID="Panel5" runat="server" Height="44px" Width="483px" 
                Style="cursor: move;background-color:#DDDDDD;border:solid 1px Gray;color:Black" 
                DefaultButton="btnLocSearch">
                <div style="width: 489px">
                    <p style="height: 34px; margin-top: 8px; width: 472px;">
                            Loc ID&nbsp;
                        <asp:TextBox ID="txtLocLookupLocNo" runat="server" Width="70px"></asp:TextBox>
                            &nbsp;&nbsp;&nbsp;&nbsp;&nbsp; Name&nbsp;&nbsp;
                             <asp:TextBox ID="txtLocLookupDescr" runat="server"></asp:TextBox>
                             &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;
                             <asp:Button ID="BtnLocSearch" runat="server" Height="27px" Text="Search" />
                    </p>
                </div>
                </asp:Panel>
                <div style="width: 448px;">
                <br />
                    <asp:GridView ID="GridView3" runat="server" AllowPaging="True" 
                        AllowSorting="True" AutoGenerateColumns="False" CellPadding="4" 
                        DataSourceID="SqlDataSource3" EmptyDataText="No locations to look up" 
                        Font-Names="Verdana" Font-Size="Medium" ForeColor="#333333" 
                        GridLines="None" style="margin: 0 auto 0 auto; text-align: center">
                        <RowStyle BackColor="#E3EAEB" />
                        <Columns>
                            <asp:TemplateField>
                                <ItemTemplate>
                                    <asp:LinkButton ID="LKBConfirme1" runat="server" CommandName="Select">Select</asp:LinkButton>
                                </ItemTemplate>
                            </asp:TemplateField>
                            <asp:BoundField DataField="Loc_ID" HeaderText="Location ID" 
                                SortExpression="Loc_ID" />
                            <asp:BoundField DataField="Descr" HeaderText="Name" 
                                SortExpression="Descr" />
                        </Columns>
                        <FooterStyle BackColor="#1C5E55" ForeColor="White" Font-Bold="True" />
                        <PagerStyle BackColor="#666666" ForeColor="White" HorizontalAlign="Center" />
                        <SelectedRowStyle BackColor="#C5BBAF" ForeColor="#333333" Font-Bold="True" />
                        <HeaderStyle BackColor="#1C5E55" ForeColor="White" Font-Bold="True" />
                        <EditRowStyle BackColor="#7C6F57" />
                        <AlternatingRowStyle BackColor="White" />
                    </asp:GridView>
                    <p style="text-align: center; height: 41px;">
                    <asp:Button ID="OkLocButton" runat="server" CausesValidation="False" 
                        Height="35px" Text="OK" Width="77px" />
                                    <ajaxToolkit:RoundedCornersExtender ID="OkLocButton_RoundedCornersExtender" 
            runat="server" TargetControlID="OkLocButton" Enabled="True">
            </ajaxToolkit:RoundedCornersExtender>
                        <ajaxToolkit:DropShadowExtender ID="OkLocButton_DropShadowExtender" runat="server" 
            TargetControlID="OkLocButton" Enabled="True"></ajaxToolkit:DropShadowExtender>
                                    &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; &nbsp;
                    <asp:Button ID="CancelLocButton" runat="server" Height="35px" Text="Cancel" 
                        Width="77px" />
                        <ajaxToolkit:RoundedCornersExtender ID="CancelLocButton_RoundedCornersExtender" 
            runat="server" TargetControlID="CancelLocButton" Enabled="True">
            </ajaxToolkit:RoundedCornersExtender>
                        <ajaxToolkit:DropShadowExtender ID="CancelLocButton_DropShadowExtender" runat="server" 
            TargetControlID="CancelLocButton" Enabled="True"></ajaxToolkit:DropShadowExtender>
                    <asp:SqlDataSource ID="SqlDataSource3" runat="server" 
        SelectCommand="SELECT [Loc_ID], [DESCR] FROM [IM_LOC]">
               
            </asp:SqlDataSource>
                </p>
            </div>
        </asp:Panel>
                        

    <br />
    <br />
        
    </asp:Content>
