<%@ Control Language="C#" AutoEventWireup="true" Inherits="UserDetails" %>

<link rel="Stylesheet" href="../Style/BlueTable.css" />


<div style="padding-top:5px;overflow:auto;" align="center">
<asp:Label ID="lblNote" runat="server" EnableViewState="false" Text="Please update your Phone Number for voice massages and Mobile Number for text massages."></asp:Label>
<table>
    <tr id="SelectUserRow" runat="server">
        <td class="LeftBorder">
        <img src="../Images/General/spacer.gif" alt="" width="1px" />
     </td>
        <td align="left"><label id="Label1" class="Label">Select User</label></td>
        <td><img src ="../Images/General/spacer.gif" alt="" width="15px" /></td>
        <td align="left" style="padding-left:10px"><asp:DropDownList ID="ddlUsers" runat="server" SkinID="LargeDropDown" onchange="GetSelectedUserProfile();"></asp:DropDownList></td>
        <td class="RightBorder">
        <img src="../Images/General/spacer.gif" alt="" width="1px" /></td>
    </tr>
</table>
<table>
    <tr>
        <td>
        <asp:TextBox ID="txtUserName" runat="server" MaxLength="20"></asp:TextBox>
        </td>
    </tr>
    <tr>
        <td>
        <asp:TextBox ID="txtFirstName" runat="server" type="text" MaxLength="20"></asp:TextBox>
        </td>
    </tr>
    <tr>
        <td>
        <asp:TextBox ID="txtLastName" runat="server" type="text" MaxLength="20"></asp:TextBox>
        </td>
    </tr>
    <tr>
        <td>
        <asp:TextBox ID="txtEmployeeNumber" runat="server" type="text" MaxLength="20"></asp:TextBox>
        </td>
    </tr>
    <tr>
        <td>
        <asp:TextBox ID="txtSite" runat="server"></asp:TextBox>
        </td>
    </tr>
    <tr>
        <td>
        <asp:TextBox ID="txtDescription" runat="server"></asp:TextBox>
        </td>
    </tr>
    <tr>
        <td>
        <asp:TextBox ID="txtEmail" runat="server" Width="150px"></asp:TextBox>
        </td>
    </tr>
    <tr>
        <td>
        <asp:TextBox ID="txtPhoneNumber" runat="server" SkinID="MediumTextBox" MaxLength="25"></asp:TextBox>
        <asp:RegularExpressionValidator ID="RegExPhoneNumber" runat="server" ValidationExpression="([0-9],)?[0-9]{1,25}" ControlToValidate="txtPhoneNumber" Display="None" ErrorMessage="Please enter a valid voice phone number"></asp:RegularExpressionValidator>
        </td>
    </tr>
    <tr>
        <td>
        <asp:TextBox ID="txtMobileNumber" runat="server" SkinID="MediumTextBox" MaxLength="25"></asp:TextBox>       
        <span class="TinyNote">* SMS Number must contain country code prefix</span>
        <asp:RequiredFieldValidator ID="reqMobileNumber" runat="server" ControlToValidate="txtMobileNumber" Display="None" ErrorMessage="Please enter an SMS phone number"></asp:RequiredFieldValidator>              
        <asp:RegularExpressionValidator ID="regExMobileNumber" runat="server" ValidationExpression="[0-9]{1,25}" ControlToValidate="txtMobileNumber" Display="None" ErrorMessage="Please enter a valid SMS phone number"></asp:RegularExpressionValidator>
        </td>
    </tr>
    <tr>
        <td>
        <asp:TextBox ID="txtsmsLength" runat="server" Width="20px"></asp:TextBox>
        <asp:RangeValidator ID="smsRangeEx" runat="server" ErrorMessage="The SMS length is not in the allowed range" Display="None" ControlToValidate="txtsmsLength" MaximumValue="160" MinimumValue="0"></asp:RangeValidator>
        <asp:RegularExpressionValidator ID="smsRegEx" runat="server" ControlToValidate="txtsmsLength" Display="None" ErrorMessage="The" ValidationExpression="\d{3}"></asp:RegularExpressionValidator>
        </td>
    </tr>
    <tr>
        <td>
        <asp:TextBox ID="txtHomePhoneNumber" runat="server" SkinID="MediumTextBox" MaxLength="25"></asp:TextBox>
        <asp:RegularExpressionValidator ID="regExHomePhoneNumber" runat="server" ValidationExpression="[0-9]{1,25}" ControlToValidate="txtHomePhoneNumber" Display="None" ErrorMessage="Please enter a valid home phone number"></asp:RegularExpressionValidator>
        </td>
    </tr>
    <tr>
        <td>
        <asp:TextBox ID="txtWorkPhoneNumber" runat="server" SkinID="MediumTextBox" MaxLength="25"></asp:TextBox>
        </td>
    </tr>
    <tr>
        <td>
        <asp:TextBox ID="txtMobileNumber2" runat="server" SkinID="MediumTextBox" MaxLength="25"></asp:TextBox>
        </td>
    </tr>
    <tr>
        <td>
        <asp:TextBox ID="txtOfficeLocation" runat="server"></asp:TextBox>
        </td>
    </tr>
    <tr>
        <td>
        <asp:TextBox ID="txtSkypeName" runat="server" class="LargeTextBox"></asp:TextBox>
        </td>
    </tr>
    <tr>
        <td>
        <asp:DropDownList ID="ddlRole" runat="server" class="LargeDropDown">
            <asp:ListItem Text="Administrator" Value="1"></asp:ListItem>
            <asp:ListItem Text="Operator" Value="2"></asp:ListItem>
            <asp:ListItem Text="Advanced User" Value="3"></asp:ListItem>
            <asp:ListItem Text="User" Value="4"></asp:ListItem>
        </asp:DropDownList>
        </td>
    </tr>
    <tr>
        <td>
        <span id="spanUserColor" runat="server" style="width:150px;display:block">&nbsp;</span>
        </td>
    </tr>
    <tr>
        <td>
        <input id="btnCancel" runat="server" type="button" value="Cancel" class="BlueButton" causesvalidation="false" onserverclick="btnCancel_Click" />
        <img src ="../Images/General/spacer.gif" alt="" width="5px" />
        <asp:Button ID="btnOk" runat="server" SkinID="BlueButtonWithFixWidth" OnClientClick="return UpdateUserAccount();return false;" UseSubmitBehavior="false" ToolTip="Ok" Text="Ok" OnClick="btnOk_Click" />
        </td>
    </tr>
</table>
</div>
