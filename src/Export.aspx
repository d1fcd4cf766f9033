<%@ Page AutoEventWireup="false" CodeBehind="Export.aspx.vb" Inherits="Export" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Export</title>
<script type="text/javascript">
function Confirm() {
    var input = document.createElement("input");
    input.type = "hidden";
    input.name = "confirm_value";
    input.value = confirm("Do you want to update this export entry?") ? "Yes" : "No";
    document.forms[0].appendChild(input);
}
</script>
</head>
<body>
<form id="form1" runat="server">
<%-- Under Mono, ScriptManager.RegisterStartupScript shows the alerts only with a ScriptManager on the page. --%>
<asp:ScriptManager runat="server" />
<h2>Export</h2>
<table>
<tr><td>Job Create Date</td><td><asp:TextBox ID="txtJobCreateDate" runat="server" /></td></tr>
<tr><td>Job No</td><td><asp:TextBox ID="txtJobNo" runat="server" /> <asp:Button ID="cmdDisplay" runat="server" Text="Display" /></td></tr>
<tr><td>Bill No</td><td><asp:TextBox ID="txtBillNo" runat="server" /></td></tr>
<tr><td>Invoice No</td><td><asp:TextBox ID="txtInvoiceNo" runat="server" /></td></tr>
<tr><td>Party Name</td><td><asp:TextBox ID="txtPartyName" runat="server" /></td></tr>
<tr><td>Gross Wt</td><td><asp:TextBox ID="txtGrossWt" runat="server" /></td></tr>
<tr><td>Port Of Lading</td><td><asp:TextBox ID="txtPortOfLading" runat="server" /></td></tr>
<tr><td>Port Of Discharge</td><td><asp:TextBox ID="txtPortOfDischarge" runat="server" /></td></tr>
<tr><td>Vessel Voyage</td><td><asp:TextBox ID="txtVesselVoyage" runat="server" /></td></tr>
<tr><td>Provider Name</td><td><asp:DropDownList ID="cboGALTETRAProviderName" runat="server"><asp:ListItem>GAL</asp:ListItem><asp:ListItem>TETRA</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>OBL Delivered On To</td><td><asp:TextBox ID="txtOBLDeliveredOnTo" runat="server" /></td></tr>
<tr><td>Through Doc Receive</td><td><asp:TextBox ID="txtThroughDocReceive" runat="server" /></td></tr>
<tr><td>No Of Pkgs</td><td><asp:TextBox ID="txtNoOfPkgs" runat="server" /></td></tr>
<tr><td>No Of Containers</td><td><asp:TextBox ID="txtNoOfContainers" runat="server" /></td></tr>
<tr><td>E-Seal / CFS Seal</td><td><asp:TextBox ID="txtESealCFSSeal" runat="server" /></td></tr>
<tr><td>Phyto</td><td><asp:DropDownList ID="cboPhyto" runat="server"><asp:ListItem>Yes</asp:ListItem><asp:ListItem>No</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>Fumigation</td><td><asp:DropDownList ID="cboFumigation" runat="server"><asp:ListItem>Yes</asp:ListItem><asp:ListItem>No</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>Name Of Fumigation Agent</td><td><asp:TextBox ID="txtNameOfFumgnAgent" runat="server" /></td></tr>
<tr><td>COO / GSP</td><td><asp:TextBox ID="txtCOO_OR_GSP" runat="server" /></td></tr>
<tr><td>Name Of Goods</td><td><asp:TextBox ID="txtNameOfGoods" runat="server" /></td></tr>
<tr><td>Carting Send</td><td><asp:TextBox ID="txtCartingSend" runat="server" /></td></tr>
<tr><td>Carting Received On</td><td><asp:TextBox ID="txtCartingReceivedOn" runat="server" /></td></tr>
<tr><td>BL Draft Made On</td><td><asp:TextBox ID="txtBLDraftMadeOn" runat="server" /></td></tr>
<tr><td>Vessel Sailed On</td><td><asp:TextBox ID="txtVesselSailedOn" runat="server" /></td></tr>
<tr><td>SB No</td><td><asp:TextBox ID="txtSBNo" runat="server" /></td></tr>
<tr><td>Document Send To Dock On</td><td><asp:TextBox ID="txtDocumentSendToDockOn" runat="server" /></td></tr>
<tr><td>Remarks</td><td><asp:TextBox ID="txtRemarks" runat="server" /></td></tr>
</table>
<p><asp:Button ID="cmdSave" runat="server" Text="Save" />
<asp:Button ID="cmdUpdate" runat="server" Text="Update" OnClick="OnConfirm" OnClientClick="Confirm()" /></p>
<h3>Container</h3>
<table>
<tr><td>Booking No</td><td><asp:TextBox ID="txtBookingNo" runat="server" /></td></tr>
<tr><td>Container / Seal No</td><td><asp:TextBox ID="txtContainerSealNo" runat="server" /></td></tr>
<tr><td>Tare Wt</td><td><asp:TextBox ID="txtTareWt" runat="server" /></td></tr>
<tr><td>Pay Load</td><td><asp:TextBox ID="txtPayLoad" runat="server" /></td></tr>
<tr><td>VGM Wt</td><td><asp:TextBox ID="txtVGMWt" runat="server" /></td></tr>
<tr><td>Lorry No</td><td><asp:TextBox ID="txtLorryNo" runat="server" /></td></tr>
<tr><td>Picked On</td><td><asp:TextBox ID="txtPickedOn" runat="server" /></td></tr>
<tr><td>Reach At Factory</td><td><asp:TextBox ID="txtReachAtFactory" runat="server" /></td></tr>
<tr><td>Release From Factory</td><td><asp:TextBox ID="txtReleaseFromFactory" runat="server" /></td></tr>
<tr><td>Entry At Dock</td><td><asp:TextBox ID="txtEntryAtDock" runat="server" /></td></tr>
<tr><td>Actual Unloading On</td><td><asp:TextBox ID="txtActualUnloadingOn" runat="server" /></td></tr>
<tr><td>Transport Name</td><td><asp:TextBox ID="txtTransportName" runat="server" /></td></tr>
<tr><td>Remark Of Container</td><td><asp:TextBox ID="txtRemarkOfContainer" runat="server" /></td></tr>
</table>
<p><asp:Button ID="cmdAddContainer" runat="server" Text="Add Container" />
<asp:Button ID="cmdUpdateContainer" runat="server" Text="Update Container" /></p>
<asp:GridView ID="dgv" runat="server" AutoGenerateSelectButton="true" />
</form>
</body>
</html>
