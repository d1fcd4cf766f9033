' The page records an export job and its containers in a SQL Server database. Save inserts the
' job's header row from the form. Display Job reads that row back into the form and then calls
' Display, which fills the grid with the job's containers from the view vw_ExportDetls. Picking a
' grid row copies that container into the container inputs, where Add Container inserts a new one
' and Update Container replaces the picked one. OnConfirm replaces the header row when the posted
' answer is "Yes". Every handler keys its work on the Job No text box and builds a fresh
' connection and command in the shared cn and cmd fields.
Imports System.Web.UI

Public Class Export
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shared by every handler, but each one first replaces it with a new connection from the same
    ''' "Con" connection string and closes it at the end, so no connection outlives one postback.
    ''' </summary>
    Dim cn As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("Con").ConnectionString)
    ''' <summary>
    ''' Each SQL statement gets a newly created command, so parameters added for one statement never
    ''' carry into the next.
    ''' </summary>
    Dim cmd As SqlClient.SqlCommand

    ''' <summary>
    ''' Writes the job's header as one new Export row. The Values list has no column names, so its
    ''' 27 parameters must stand in the table's column order. This is the same order that
    ''' cmdDisplay_Click reads back by index 0 to 26.
    ''' </summary>
    Protected Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click

        Dim str As String = ""

        'For Online Server
        '------------------------
        str = System.Configuration.ConfigurationManager.ConnectionStrings("Con").ConnectionString

        cn = New SqlClient.SqlConnection(str)
        cn.Open()
        cmd = New SqlClient.SqlCommand
        cmd.CommandText = "Insert into Export Values(@JobCreateDate,@JobNo,@BillNo,@InvoiceNo,@PartyName,@GrossWt,@PortOfLading,@PortOfDischarge,@VesselVoyage,@ProviderName,@OBLDeliveredOnTo,@ThroughDocReceive,@NoOfPkgs,@NoOfContainers,@ESealCFSSeal,@Phyto,@Fumigation,@NameOfFumgnAgent,@COO_OR_GSP,@NameOfGoods,@CartingSend,@CartingReceivedOn,@BLDraftMadeOn,@VesselSailedOn,@SBNo,@DocumentSendToDockOn,@Remarks)"
        ' CDate parses the text with the server's current culture and then reformats it as
        ' yyyy-MM-dd. Empty or unreadable text throws here, and the insert is never executed.
        cmd.Parameters.AddWithValue("@JobCreateDate", CDate(txtJobCreateDate.Text).ToString("yyyy-MM-dd"))
        ' Every other value is passed as the text typed, so any conversion to the column's type is
        ' done by the database when the row is written.
        cmd.Parameters.AddWithValue("@JobNo", txtJobNo.Text)
        cmd.Parameters.AddWithValue("@BillNo", txtBillNo.Text)
        cmd.Parameters.AddWithValue("@InvoiceNo", txtInvoiceNo.Text)
        cmd.Parameters.AddWithValue("@PartyName", txtPartyName.Text)
        cmd.Parameters.AddWithValue("@GrossWt", txtGrossWt.Text)
        cmd.Parameters.AddWithValue("@PortOfLading", txtPortOfLading.Text)
        cmd.Parameters.AddWithValue("@PortOfDischarge", txtPortOfDischarge.Text)
        cmd.Parameters.AddWithValue("@VesselVoyage", txtVesselVoyage.Text)
        cmd.Parameters.AddWithValue("@ProviderName", cboGALTETRAProviderName.Text)
        cmd.Parameters.AddWithValue("@OBLDeliveredOnTo", txtOBLDeliveredOnTo.Text)
        cmd.Parameters.AddWithValue("@ThroughDocReceive", txtThroughDocReceive.Text)
        cmd.Parameters.AddWithValue("@NoOfPkgs", txtNoOfPkgs.Text)
        cmd.Parameters.AddWithValue("@NoOfContainers", txtNoOfContainers.Text)
        cmd.Parameters.AddWithValue("@ESealCFSSeal", txtESealCFSSeal.Text)
        cmd.Parameters.AddWithValue("@Phyto", cboPhyto.Text)
        cmd.Parameters.AddWithValue("@Fumigation", cboFumigation.Text)
        cmd.Parameters.AddWithValue("@NameOfFumgnAgent", txtNameOfFumgnAgent.Text)
        cmd.Parameters.AddWithValue("@COO_OR_GSP", txtCOO_OR_GSP.Text)
        cmd.Parameters.AddWithValue("@NameOfGoods", txtNameOfGoods.Text)
        cmd.Parameters.AddWithValue("@CartingSend", txtCartingSend.Text)
        cmd.Parameters.AddWithValue("@CartingReceivedOn", txtCartingReceivedOn.Text)
        cmd.Parameters.AddWithValue("@BLDraftMadeOn", txtBLDraftMadeOn.Text)
        cmd.Parameters.AddWithValue("@VesselSailedOn", txtVesselSailedOn.Text)
        cmd.Parameters.AddWithValue("@SBNo", txtSBNo.Text)
        cmd.Parameters.AddWithValue("@DocumentSendToDockOn", txtDocumentSendToDockOn.Text)
        cmd.Parameters.AddWithValue("@Remarks", txtRemarks.Text)
        cmd.Connection = cn
        ' If the insert fails, for example on a key the table rejects, it throws, and neither the
        ' success alert nor the disabling of Save below takes place.
        cmd.ExecuteNonQuery()

        ' Registered through ScriptManager so the alert runs in the browser once the response has
        ' loaded, partial postbacks included.
        ScriptManager.RegisterStartupScript(Page, Page.GetType, "err_msg", "alert('Export Entry Saved Successfully.');", True)

        ' Keeps a second click from inserting the same header again from this page. OnConfirm is
        ' then the way to change it.
        cmdSave.Enabled = False

        cn.Close()

    End Sub

    ''' <summary>
    ''' Adds one container to the job named in Job No, as a row of 14 values in ExportContainer's
    ''' column order, and then reloads the grid.
    ''' </summary>
    Protected Sub cmdAddContainer_Click(sender As Object, e As EventArgs) Handles cmdAddContainer.Click

        Dim str As String = ""

        'For Online Server
        '------------------------
        str = System.Configuration.ConfigurationManager.ConnectionStrings("Con").ConnectionString

        cn = New SqlClient.SqlConnection(str)
        cn.Open()
        cmd = New SqlClient.SqlCommand
        cmd.CommandText = "Insert into ExportContainer Values(@JobNo,@BookingNo,@ContainerSealNo,@TareWt,@PayLoad,@VGMWt,@LorryNo,@PickedOn,@ReachAtFactory,@ReleaseFromFactory,@EntryAtDock,@ActualUnloadingOn,@TransportName,@RemarkOfContainer)"
        cmd.Parameters.AddWithValue("@JobNo", txtJobNo.Text)
        cmd.Parameters.AddWithValue("@BookingNo", txtBookingNo.Text)
        cmd.Parameters.AddWithValue("@ContainerSealNo", txtContainerSealNo.Text)
        cmd.Parameters.AddWithValue("@TareWt", txtTareWt.Text)
        cmd.Parameters.AddWithValue("@PayLoad", txtPayLoad.Text)
        cmd.Parameters.AddWithValue("@VGMWt", txtVGMWt.Text)
        cmd.Parameters.AddWithValue("@LorryNo", txtLorryNo.Text)
        cmd.Parameters.AddWithValue("@PickedOn", txtPickedOn.Text)
        cmd.Parameters.AddWithValue("@ReachAtFactory", txtReachAtFactory.Text)
        cmd.Parameters.AddWithValue("@ReleaseFromFactory", txtReleaseFromFactory.Text)
        cmd.Parameters.AddWithValue("@EntryAtDock", txtEntryAtDock.Text)
        cmd.Parameters.AddWithValue("@ActualUnloadingOn", txtActualUnloadingOn.Text)
        cmd.Parameters.AddWithValue("@TransportName", txtTransportName.Text)
        cmd.Parameters.AddWithValue("@RemarkOfContainer", txtRemarkOfContainer.Text)
        cmd.Connection = cn
        cmd.ExecuteNonQuery()

        ScriptManager.RegisterStartupScript(Page, Page.GetType, "err_msg", "alert('Container Added Successfully.');", True)

        ' Save is disabled here too, so after containers are added the header can only be changed
        ' through OnConfirm.
        cmdSave.Enabled = False

        cn.Close()

        ' Runs after cn.Close, because Display assigns a new connection to the same field and
        ' opens it itself.
        Me.Display()

    End Sub

    ''' <summary>
    ''' Fills the grid with every row of vw_ExportDetls for the current Job No. It is called by
    ''' Display Job, Add Container and Update Container, so the grid always follows the job typed in
    ''' the form.
    ''' </summary>
    Sub Display()

        Dim str As String = ""

        'For Online Server
        '------------------------
        str = System.Configuration.ConfigurationManager.ConnectionStrings("Con").ConnectionString

        cn = New SqlClient.SqlConnection(str)
        cn.Open()
        cmd = New SqlClient.SqlCommand
        cmd.CommandText = "Select * from vw_ExportDetls where JobNo=@JobNo"
        cmd.Parameters.AddWithValue("@JobNo", txtJobNo.Text)
        cmd.Connection = cn
        ' Fill runs the select on the connection that is already open and loads every returned row
        ' into dt.
        Dim da As New SqlClient.SqlDataAdapter
        da.SelectCommand = cmd
        Dim dt As New DataTable
        da.Fill(dt)
        ' With no rows the grid is emptied, so it never keeps showing another job's containers.
        If dt.Rows.Count > 0 Then
            dgv.DataSource = dt
            dgv.DataBind()
        Else
            dgv.DataSource = Nothing
            dgv.DataBind()
        End If
        ' The reloaded rows may stand in another order, so no row stays picked for Update Container.
        dgv.SelectedIndex = -1
        cn.Close()

    End Sub

    ''' <summary>
    ''' Acts on the hidden form field confirm_value posted with the request. Only the exact text
    ''' "Yes" replaces the header; any other value, empty included, just shows a message.
    ''' </summary>
    Protected Sub OnConfirm(sender As Object, e As EventArgs)
        Dim confirmValue As String = Request.Form("confirm_value")
        If confirmValue = "Yes" Then
            Dim str As String = ""

            'For Online Server
            '-------------------------
            str = System.Configuration.ConfigurationManager.ConnectionStrings("Con").ConnectionString

            ' The date is read before the delete below, so that an empty or unreadable one writes nothing.
            Dim jobCreateDate As String = CDate(txtJobCreateDate.Text).ToString("yyyy-MM-dd")

            cn = New SqlClient.SqlConnection(str)
            cn.Open()
            cmd = New SqlClient.SqlCommand
            ' The header is replaced by deleting every Export row with this Job No and inserting
            ' the form's values afresh. If Job No was changed in the form, the row under the new
            ' number is the one replaced.
            cmd.CommandText = "Delete from Export where JobNo =@JobNo"
            cmd.Parameters.AddWithValue("@JobNo", txtJobNo.Text)
            cmd.Connection = cn
            cmd.ExecuteNonQuery()

            cmd = New SqlClient.SqlCommand
            ' Same 27 values in the same column order as cmdSave_Click, so both handlers must
            ' change together if the table does.
            cmd.CommandText = "Insert into Export Values(@JobCreateDate,@JobNo,@BillNo,@InvoiceNo,@PartyName,@GrossWt,@PortOfLading,@PortOfDischarge,@VesselVoyage,@ProviderName,@OBLDeliveredOnTo,@ThroughDocReceive,@NoOfPkgs,@NoOfContainers,@ESealCFSSeal,@Phyto,@Fumigation,@NameOfFumgnAgent,@COO_OR_GSP,@NameOfGoods,@CartingSend,@CartingReceivedOn,@BLDraftMadeOn,@VesselSailedOn,@SBNo,@DocumentSendToDockOn,@Remarks)"
            cmd.Parameters.AddWithValue("@JobCreateDate", jobCreateDate)
            cmd.Parameters.AddWithValue("@JobNo", txtJobNo.Text)
            cmd.Parameters.AddWithValue("@BillNo", txtBillNo.Text)
            cmd.Parameters.AddWithValue("@InvoiceNo", txtInvoiceNo.Text)
            cmd.Parameters.AddWithValue("@PartyName", txtPartyName.Text)
            cmd.Parameters.AddWithValue("@GrossWt", txtGrossWt.Text)
            cmd.Parameters.AddWithValue("@PortOfLading", txtPortOfLading.Text)
            cmd.Parameters.AddWithValue("@PortOfDischarge", txtPortOfDischarge.Text)
            cmd.Parameters.AddWithValue("@VesselVoyage", txtVesselVoyage.Text)
            cmd.Parameters.AddWithValue("@ProviderName", cboGALTETRAProviderName.Text)
            cmd.Parameters.AddWithValue("@OBLDeliveredOnTo", txtOBLDeliveredOnTo.Text)
            cmd.Parameters.AddWithValue("@ThroughDocReceive", txtThroughDocReceive.Text)
            cmd.Parameters.AddWithValue("@NoOfPkgs", txtNoOfPkgs.Text)
            cmd.Parameters.AddWithValue("@NoOfContainers", txtNoOfContainers.Text)
            cmd.Parameters.AddWithValue("@ESealCFSSeal", txtESealCFSSeal.Text)
            cmd.Parameters.AddWithValue("@Phyto", cboPhyto.Text)
            cmd.Parameters.AddWithValue("@Fumigation", cboFumigation.Text)
            cmd.Parameters.AddWithValue("@NameOfFumgnAgent", txtNameOfFumgnAgent.Text)
            cmd.Parameters.AddWithValue("@COO_OR_GSP", txtCOO_OR_GSP.Text)
            cmd.Parameters.AddWithValue("@NameOfGoods", txtNameOfGoods.Text)
            cmd.Parameters.AddWithValue("@CartingSend", txtCartingSend.Text)
            cmd.Parameters.AddWithValue("@CartingReceivedOn", txtCartingReceivedOn.Text)
            cmd.Parameters.AddWithValue("@BLDraftMadeOn", txtBLDraftMadeOn.Text)
            cmd.Parameters.AddWithValue("@VesselSailedOn", txtVesselSailedOn.Text)
            cmd.Parameters.AddWithValue("@SBNo", txtSBNo.Text)
            cmd.Parameters.AddWithValue("@DocumentSendToDockOn", txtDocumentSendToDockOn.Text)
            cmd.Parameters.AddWithValue("@Remarks", txtRemarks.Text)
            cmd.Connection = cn
            cmd.ExecuteNonQuery()

            ScriptManager.RegisterStartupScript(Page, Page.GetType, "err_msg", "alert('Export Entry Modified Successfully.');", True)

            cn.Close()

        Else
            ' Uses the page's ClientScript, unlike the other handlers, to register the alert for a
            ' plain page load.
            ClientScript.RegisterStartupScript(Me.GetType(), "alert", "alert('You clicked NO!');", True)
        End If
    End Sub

    ''' <summary>
    ''' Loads the Export row whose JobNo matches the text box into the header inputs, then shows its
    ''' containers through Display.
    ''' </summary>
    Protected Sub cmdDisplay_Click(sender As Object, e As EventArgs) Handles cmdDisplay.Click

        Dim str As String = ""

        'For Online Server
        '-------------------------
        str = System.Configuration.ConfigurationManager.ConnectionStrings("Con").ConnectionString

        cn = New SqlClient.SqlConnection(str)
        cn.Open()
        cmd = New SqlClient.SqlCommand
        cmd.CommandText = "Select * from Export where JobNo=@JobNo"
        cmd.Parameters.AddWithValue("@JobNo", txtJobNo.Text)
        cmd.Connection = cn
        Dim dr As SqlClient.SqlDataReader
        dr = cmd.ExecuteReader
        ' With no matching row the inputs keep whatever they already held; the form is not
        ' cleared.
        If dr.HasRows Then
            ' If more than one row has the JobNo, each one overwrites the inputs in turn, so the
            ' last row read is what the form shows.
            While dr.Read
                ' The column values are read by position, following the insert order, with index 1
                ' (JobNo) skipped because it is the key already typed. Each Object is converted to
                ' text on assignment, and a database NULL in any of these columns throws here.
                txtJobCreateDate.Text = dr.GetValue(0)
                txtBillNo.Text = dr.GetValue(2)
                txtInvoiceNo.Text = dr.GetValue(3)
                txtPartyName.Text = dr.GetValue(4)
                txtGrossWt.Text = dr.GetValue(5)
                txtPortOfLading.Text = dr.GetValue(6)
                txtPortOfDischarge.Text = dr.GetValue(7)
                txtVesselVoyage.Text = dr.GetValue(8)
                cboGALTETRAProviderName.Text = dr.GetValue(9)
                txtOBLDeliveredOnTo.Text = dr.GetValue(10)
                txtThroughDocReceive.Text = dr.GetValue(11)
                txtNoOfPkgs.Text = dr.GetValue(12)
                txtNoOfContainers.Text = dr.GetValue(13)
                txtESealCFSSeal.Text = dr.GetValue(14)
                cboPhyto.Text = dr.GetValue(15)
                cboFumigation.Text = dr.GetValue(16)
                txtNameOfFumgnAgent.Text = dr.GetValue(17)
                txtCOO_OR_GSP.Text = dr.GetValue(18)
                txtNameOfGoods.Text = dr.GetValue(19)
                txtCartingSend.Text = dr.GetValue(20)
                txtCartingReceivedOn.Text = dr.GetValue(21)
                txtBLDraftMadeOn.Text = dr.GetValue(22)
                txtVesselSailedOn.Text = dr.GetValue(23)
                txtSBNo.Text = dr.GetValue(24)
                txtDocumentSendToDockOn.Text = dr.GetValue(25)
                txtRemarks.Text = dr.GetValue(26)
            End While
        End If
        dr.Close()
        cn.Close()

        ' Display runs once the reader and connection are closed and binds the grid for the same
        ' Job No.
        Me.Display()

    End Sub

    ''' <summary>
    ''' Copies the container picked in the grid into the container inputs, ready to be edited and
    ''' sent back through Update Container. The header inputs are left as they are.
    ''' </summary>
    Protected Sub dgv_SelectedIndexChanged(sender As Object, e As EventArgs) Handles dgv.SelectedIndexChanged

        ' The cell indexes follow the column layout of vw_ExportDetls as bound to dgv, with
        ' container fields from cell 26 on. Reordering the view or the grid columns shifts every
        ' field. A blank cell reads back as "&nbsp;" and other text comes HTML-encoded, so each
        ' cell is decoded, with "&nbsp;" read as empty.
        txtBookingNo.Text = Server.HtmlDecode(dgv.SelectedRow.Cells(26).Text.Replace("&nbsp;", ""))
        txtContainerSealNo.Text = Server.HtmlDecode(dgv.SelectedRow.Cells(27).Text.Replace("&nbsp;", ""))
        txtTareWt.Text = Server.HtmlDecode(dgv.SelectedRow.Cells(28).Text.Replace("&nbsp;", ""))
        txtPayLoad.Text = Server.HtmlDecode(dgv.SelectedRow.Cells(29).Text.Replace("&nbsp;", ""))
        txtVGMWt.Text = Server.HtmlDecode(dgv.SelectedRow.Cells(30).Text.Replace("&nbsp;", ""))
        txtLorryNo.Text = Server.HtmlDecode(dgv.SelectedRow.Cells(31).Text.Replace("&nbsp;", ""))
        txtPickedOn.Text = Server.HtmlDecode(dgv.SelectedRow.Cells(32).Text.Replace("&nbsp;", ""))
        txtReachAtFactory.Text = Server.HtmlDecode(dgv.SelectedRow.Cells(33).Text.Replace("&nbsp;", ""))
        txtReleaseFromFactory.Text = Server.HtmlDecode(dgv.SelectedRow.Cells(34).Text.Replace("&nbsp;", ""))
        txtEntryAtDock.Text = Server.HtmlDecode(dgv.SelectedRow.Cells(35).Text.Replace("&nbsp;", ""))
        txtActualUnloadingOn.Text = Server.HtmlDecode(dgv.SelectedRow.Cells(36).Text.Replace("&nbsp;", ""))
        txtTransportName.Text = Server.HtmlDecode(dgv.SelectedRow.Cells(37).Text.Replace("&nbsp;", ""))
        txtRemarkOfContainer.Text = Server.HtmlDecode(dgv.SelectedRow.Cells(38).Text.Replace("&nbsp;", ""))
    End Sub

    ''' <summary>
    ''' Replaces one container of the job. It needs a row picked in the grid, because Display resets
    ''' the selection after each reload. With no row picked, SelectedRow is Nothing and the read
    ''' below throws before any row is deleted.
    ''' </summary>
    Protected Sub cmdUpdateContainer_Click(sender As Object, e As EventArgs) Handles cmdUpdateContainer.Click

        Dim str As String = ""

        'For Online Server
        '-------------------------
        str = System.Configuration.ConfigurationManager.ConnectionStrings("Con").ConnectionString

        cn = New SqlClient.SqlConnection(str)
        cn.Open()
        cmd = New SqlClient.SqlCommand
        ' Only the container picked in the grid is deleted, found by its Booking No and Container
        ' Seal No as the grid shows them; the insert below puts it back as it now is in the form.
        cmd.CommandText = "Delete from ExportContainer where JobNo =@JobNo and BookingNo =@OldBookingNo and ContainerSealNo =@OldContainerSealNo"
        cmd.Parameters.AddWithValue("@JobNo", txtJobNo.Text)
        ' The old key is taken from the grid row, not the text boxes, so edited keys still find
        ' the stored row. For example, if the grid shows Booking No B1 and Seal No S1 and the user
        ' types B2, the delete matches B1/S1 and the insert writes B2.
        cmd.Parameters.AddWithValue("@OldBookingNo", Server.HtmlDecode(dgv.SelectedRow.Cells(26).Text.Replace("&nbsp;", "")))
        cmd.Parameters.AddWithValue("@OldContainerSealNo", Server.HtmlDecode(dgv.SelectedRow.Cells(27).Text.Replace("&nbsp;", "")))
        cmd.Connection = cn
        cmd.ExecuteNonQuery()

        ' Same 14 values in the same column order as cmdAddContainer_Click, now taken from the
        ' edited inputs.
        cmd = New SqlClient.SqlCommand
        cmd.CommandText = "Insert into ExportContainer Values(@JobNo,@BookingNo,@ContainerSealNo,@TareWt,@PayLoad,@VGMWt,@LorryNo,@PickedOn,@ReachAtFactory,@ReleaseFromFactory,@EntryAtDock,@ActualUnloadingOn,@TransportName,@RemarkOfContainer)"
        cmd.Parameters.AddWithValue("@JobNo", txtJobNo.Text)
        cmd.Parameters.AddWithValue("@BookingNo", txtBookingNo.Text)
        cmd.Parameters.AddWithValue("@ContainerSealNo", txtContainerSealNo.Text)
        cmd.Parameters.AddWithValue("@TareWt", txtTareWt.Text)
        cmd.Parameters.AddWithValue("@PayLoad", txtPayLoad.Text)
        cmd.Parameters.AddWithValue("@VGMWt", txtVGMWt.Text)
        cmd.Parameters.AddWithValue("@LorryNo", txtLorryNo.Text)
        cmd.Parameters.AddWithValue("@PickedOn", txtPickedOn.Text)
        cmd.Parameters.AddWithValue("@ReachAtFactory", txtReachAtFactory.Text)
        cmd.Parameters.AddWithValue("@ReleaseFromFactory", txtReleaseFromFactory.Text)
        cmd.Parameters.AddWithValue("@EntryAtDock", txtEntryAtDock.Text)
        cmd.Parameters.AddWithValue("@ActualUnloadingOn", txtActualUnloadingOn.Text)
        cmd.Parameters.AddWithValue("@TransportName", txtTransportName.Text)
        cmd.Parameters.AddWithValue("@RemarkOfContainer", txtRemarkOfContainer.Text)
        cmd.Connection = cn
        cmd.ExecuteNonQuery()

        ScriptManager.RegisterStartupScript(Page, Page.GetType, "err_msg", "alert('Container Added Successfully.');", True)

        ' Disables Save, as Add Container does.
        cmdSave.Enabled = False

        cn.Close()

        ' Reloading the grid also clears the selection, so a further update needs a fresh pick of
        ' the changed row.
        Me.Display()

    End Sub

End Class
