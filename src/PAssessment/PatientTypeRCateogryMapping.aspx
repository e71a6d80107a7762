<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="PatientTypeRCateogryMapping.aspx.vb" Inherits="PAssessment_PatientTypeRCateogryMapping" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">
    <title>Ellíder Theatre :: Parameter Settings </title>
    <link rel="shortcut icon" href="../Img/favicon.ico" />
    <link href="../css/EMRStyle.css" rel="stylesheet" type="text/css" />
    <link href="../CSS/EMRPatientRecord.css" rel="stylesheet" type="text/css" />
    <link href="../css/NSStyle.css" rel="stylesheet" type="text/css" />
    <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css" rel="stylesheet" />
    <style type="text/css">
        textarea
        {
            width: 100%;
            box-sizing: border-box;
            resize: none;
        }

        select
        {
            width: 100%;
            padding: 0px;
            margin-left: 1px;
        }

        input[type="text"]
        {
            width: 100%;
            box-sizing: border-box;
            padding-left: 5px;
        }

        .disablegrid
        {
            width: 100%;
            display: block;
            pointer-events: none;
        }
    </style>
    <script src="../Script/jquery.1.6.4.js" type="text/javascript"></script>
    <script src="../Script/jquery.js" type="text/javascript"></script>
    <script src="../Script/jquery-ui.js" type="text/javascript"></script>
    <script language="javascript" src="../Script/Validgood.js" type="text/javascript"></script>

    <script language="javascript" src="../Script/pagevalid.js" type="text/javascript"></script>
    <script language="javascript" src="../AppScript/PatientTypeRCateogryMapping.js" type="text/javascript"></script>
    <script language="javascript" src="../AppScript/MsgBox.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <asp:ScriptManager ID="scripmanager1" runat="server">
    </asp:ScriptManager>

    <div id="divParameter" class="TabSectionsGap" style="width: 100%;">
        <div style="width: 80%; margin: 0 auto;">
            <asp:UpdatePanel ID="UpdParameter" runat="server">
                <ContentTemplate>

                    <div>
                        <table border="0" cellspacing="0" cellpadding="2" style="width: 100%; margin: 0 auto;">
                            <tr>
                                <td style="width: 20%;" class="LNOrder">
                                    <label>Cost Center : </label>

                                </td>
                                <td>
                                    <asp:DropDownList ID="DRPhospital" runat="server" AutoPostBack="True" OnSelectedIndexChanged="DRPhospital_SelectedIndexChanged"></asp:DropDownList>
                                </td>
                            </tr>
                            <tr>
                                <td class="LNOrder">
                                    <label>Patient Type* : </label>
                                </td>
                                <td>
                                    <asp:TextBox ID="txtpatcategory" runat="server" class="Mandatory" HeaderStyle-HorizontalAlign="left" TabIndex="5"
                                        spellcheck="false" placeholder="Patient Type" autocomplete="off"
                                        Style="text-align: left; margin-top:5px;
                                                    padding-right: 2px; margin-left:4px; width:90%;" size="60" onkeypress='return ValidAlphabet(event);'></asp:TextBox>
                                                    <input type="hidden" id="hidpatCode" runat="server" />
                                           <div id="divPatlist" runat="server" class="LGBorder" style="overflow-y: scroll; box-sizing:border-box;  display:none; float:left;">
            </div>

                                </td>

                            </tr>
                        </table>
                    </div>


                    <input type="hidden" id="hdnMode" runat="server" />
                               <asp:Repeater ID="RptRoomCategory" runat="server">
                        <HeaderTemplate>
                            <table width="95%" border="0" style="margin-left: 15px;">

                                <div style="border: none;">
                                    <tr class="TableHeader">
                                        <td align="center" style="width: 5%;">S.No</td>
                                        <td align="left" style="width: 75%;">
                                            <input type="hidden" id="hidSLno" />
                                            Room Category
                                                    <input type="hidden" id="hidroomCode" />
                                            <input type="hidden" id="hidroomcatname" />

                                        </td>
                                        <td align="center">Delete</td>
                                    </tr>

                        </HeaderTemplate>

                        <ItemTemplate>
                                        <tr class="TableData" style="height: 30px; ">
                                            <td align="center" style="width:5%;">
                                                <%# Convert.ToString(Container.DataItem("SLno"), System.Globalization.CultureInfo.CurrentCulture)%>
                                                <input type="hidden" id="hidSLno" runat="server" value='<%# Convert.ToString(Container.DataItem("SLno"), System.Globalization.CultureInfo.CurrentCulture)%>' />
                                            </td>
                                            <td align="left" style="width:75%;">
                                                <input type="hidden" id="hidroomCode" runat="server" value='<%# Convert.ToString(Container.DataItem("RC_CODE"), System.Globalization.CultureInfo.CurrentCulture)%>' />
                                                     <%# Convert.ToString(Container.DataItem("RCC_DESC"), System.Globalization.CultureInfo.CurrentCulture)%>
                                                <input type="hidden" id="hidroomcatname" runat="server" value='<%# Convert.ToString(Container.DataItem("RCC_DESC"), System.Globalization.CultureInfo.CurrentCulture)%>' />
                                            </td>
                                            <td align="left">

                                                <asp:ImageButton ID="imgDelete" runat="server" Style="padding: 0px" CssClass="NewButton" ImageUrl="../Img/boxclose.png" ToolTip="Delete Row" CommandName="DeleteRow" CommandArgument='<%# Convert.ToString(Container.DataItem("Slno"), System.Globalization.CultureInfo.CurrentCulture) %>' />
                                            </td>
                                        </tr>
                                    </ItemTemplate>
                        <FooterTemplate>
                            <tr style="height: 10px;">
                                <td colspan="3" style="height: 10px;"></td>
                            </tr>
                            <tr>
                                <td width="10%" colspan="2">
                                    <asp:TextBox ID="txtroomcatname" runat="server" class="Mandatory" HeaderStyle-HorizontalAlign="left"
                                        spellcheck="false" placeholder="Room Category" autocomplete="off" TabIndex="5"
                                        Style="text-align: left;
                                                    padding-right: 2px;" size="70" onkeypress='return ValidAlphabet(event);'></asp:TextBox>
                                                <input type="hidden" id="txtITEMactiveList" runat="server" />
                                                <input type="hidden" id="txtITEMhideList" runat="server" />
                                            </td>
   
                                            <td width="10%" align="right" nowrap>
                                                <asp:ImageButton ID="imgAdd" runat="server" ImageUrl="../Img/OK.png" Style="padding: 2px; margin-top:3px; margin-right:3px;" CommandName="AddRow" TabIndex="9" CssClass="NewButton" ToolTip="Add Item" />
                                            </td>
                                            <td width="10%" nowrap>
                                                <input type="hidden" id="hidFootItemSlno" runat="server" />
                                                <asp:ImageButton runat="server" ID="imgClear" src="../img/boxclose.png" alt="clear" TabIndex="10" title="Clear" CommandName="clearBaseRow" class="NewButton"
                                        Style="padding: 0px;margin-top:2px;
                                                    cursor: pointer;" />
                                            </td>
                                        </tr>
                                        </table>
                                    </FooterTemplate>
                    </asp:Repeater>

                </ContentTemplate>


            </asp:UpdatePanel>
        </div>
                  <asp:UpdatePanel ID="UpdatePanel1" runat="server" UpdateMode="Always">
            <ContentTemplate>
                <div class="Buttondiv" style="width: 98%; margin: 0 auto;">

                    <input type="hidden" id="HidBilCounter" runat="server" />
                        
                    <asp:Button ID="btSave" CssClass="NewButton" runat="server" AccessKey="s" Text="Save[Alt+S]"
                        Style="padding: 5px; height: 35px; display:none; width: 100px;" />
                     <input type="button" class="NewButton" id="btnSave" accesskey="s" runat="server" value="Save[Alt+S]" style="height:35px;width:100px;"/>      
                   
                  
                    <input type="button" id="BTNleft" class="NewButton" runat="server" value=" Close " style="display: none;" />
                    <input type="button" id="BTNright" class="NewButton" runat="server" value=" Close " style="display: none;" />
                            <asp:Button ID="btnclear" CssClass="NewButton" runat="server" AccessKey="c" Text="Clear[Alt+C]"
                       Style="padding: 5px; height: 35px;  width: 100px;" />
                           <input name="CloseButton"  accesskey ="o"  type="button" class="NewButton" id="CloseButton" value="Close[Alt+O] "
                        style="padding: 5px; height: 35px; width: 100px;" />
                         <input type="button" id="btndisp" class="NewButton" runat="server" value=" Close " style="display: none;" />
                    <input type="hidden" id="hidNSkey" runat="server" />
                    <input type="hidden" id="hidIEmode" runat="server" />
                </div>
            </ContentTemplate>
            <Triggers>
                <asp:AsyncPostBackTrigger ControlID="btndisp" EventName="ServerClick" />

                <asp:AsyncPostBackTrigger ControlID="btSave" EventName="Click" />
                <asp:AsyncPostBackTrigger ControlID="btnclear" EventName="Click" />
            </Triggers>

        </asp:UpdatePanel>

    </form>
</body>
</html>
