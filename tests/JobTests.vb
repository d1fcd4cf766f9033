''' <summary>
''' Exercises the log-in, dashboard and export pages end to end through Browser, which posts forms
''' to the running site as a browser would. The helpers build state in steps: SavedJob posts a new
''' job with fixed field values, AddContainer adds a container to the job that the same Browser has
''' open, and Displayed loads a job by number into a fresh Browser. Assertions therefore read what
''' was stored, not the page that did the write. Each test uses its own job numbers, so rows saved
''' by one test are not read by another.
''' </summary>
Public Class JobTests
    Shared Function SavedJob(jobNo As String) As Browser
        Dim export As New Browser("Export.aspx")
        ' The ampersand in the party name makes the later checks cover HTML encoding on the page
        ' and decoding in Browser.Form.
        export.Submit("txtJobCreateDate", "2026-12-01", "txtJobNo", jobNo, "txtPartyName", "Acme & Co",
                      "cboPhyto", "No", "txtRemarks", "first", "cmdSave", "Save")
        Return export
    End Function

    Shared Sub AddContainer(export As Browser, bookingNo As String)
        ' The remark is built from the booking number, so a later check can tie a remark to its
        ' container even after that container's booking number changes.
        export.Submit("txtBookingNo", bookingNo, "txtRemarkOfContainer", "T & S " & bookingNo,
                      "cmdAddContainer", "Add Container")
    End Sub

    ' Under a ScriptManager the startup scripts run together in one block, so each alert must end
    ' its statement for the browser to show it.
    Shared Sub AssertAlert(page As Browser, text As String)
        ' For the text "Saved." the pattern is alert\('Saved\.'\)[;\r\n], so an alert that runs
        ' straight into the next statement fails the check.
        Assert.Matches("alert\('" & Regex.Escape(text) & "'\)[;\r\n]", page.Html)
    End Sub

    Shared Function Displayed(jobNo As String) As Browser
        Dim export As New Browser("Export.aspx")
        ' Only the job number is set, so every other field shown comes from Display reading the
        ' database.
        export.Submit("txtJobNo", jobNo, "cmdDisplay", "Display")
        Return export
    End Function

    <Fact>
    Sub LogIn_GoesToDashboard()
        Dim logIn As New Browser("Default.aspx")
        ' Only the Location header is checked, because Browser does not follow redirects.
        logIn.Submit("txtUserName", "clerk", "txtPassword", "secret", "cboYear", "2026", "cmdLogIn", "Log In")
        Assert.Equal("/Dashboard.aspx", logIn.Location)
    End Sub

    <Theory>
    <InlineData("lnkExportForm")>
    <InlineData("lnkExportForm_1")>
    Sub ExportLink_GoesToExportForm(link As String)
        Dim dashboard As New Browser("Dashboard.aspx")
        dashboard.Submit("__EVENTTARGET", link)
        Assert.Equal("/Export.aspx", dashboard.Location)
    End Sub

    <Fact>
    Sub Save_ThenDisplay_GivesBackTheJob()
        Dim export = SavedJob("SAVE-1")
        AssertAlert(export, "Export Entry Saved Successfully.")
        ' After a successful save, the page renders Save disabled.
        Assert.Matches("name=""cmdSave""[^>]*disabled=""disabled""", export.Html)
        Dim shown = Displayed("SAVE-1")
        Assert.Equal("2026-12-01", shown.Field("txtJobCreateDate"))
        Assert.Equal("Acme & Co", shown.Field("txtPartyName"))
        Assert.Equal("No", shown.Field("cboPhyto"))
        Assert.Equal("first", shown.Field("txtRemarks"))
    End Sub

    <Fact>
    Sub Save_WithoutCreateDate_StoresNothing()
        Dim export As New Browser("Export.aspx")
        export.Submit("txtJobNo", "NODATE-1", "txtPartyName", "Acme & Co", "cmdSave", "Save")
        ' A missing create date makes the page fail with status 500, not an alert, and the empty
        ' party name on Display shows that no row for NODATE-1 was written.
        Assert.Equal(HttpStatusCode.InternalServerError, export.Status)
        Assert.Equal("", Displayed("NODATE-1").Field("txtPartyName"))
    End Sub

    <Fact>
    Sub AddContainer_ListsEachContainerOfTheJob()
        Dim export = SavedJob("ADD-1")
        AddContainer(export, "BK-1")
        AssertAlert(export, "Container Added Successfully.")
        Assert.Equal(1, export.GridRows())
        AddContainer(export, "BK-2")
        Assert.Equal(2, export.GridRows())
        Dim shown = Displayed("ADD-1")
        Assert.Equal(2, shown.GridRows())
        Assert.Contains(">BK-1<", shown.Html)
        Assert.Contains(">BK-2<", shown.Html)
        ' Displaying a job number that has no containers must empty the grid rather than keep the
        ' previous job's rows.
        shown.Submit("txtJobNo", "ADD-0", "cmdDisplay", "Display")
        Assert.Equal(0, shown.GridRows())
    End Sub

    <Fact>
    Sub Select_FillsTheContainerFieldsFromTheRow()
        Dim export = SavedJob("SEL-1")
        AddContainer(export, "BK-1")
        AddContainer(export, "BK-2")
        ' Select$0 picks the first grid row, which is BK-1 because it was added first. Its seal
        ' number was never given, so it comes back empty.
        export.Submit("__EVENTTARGET", "dgv", "__EVENTARGUMENT", "Select$0")
        Assert.Equal("BK-1", export.Field("txtBookingNo"))
        Assert.Equal("T & S BK-1", export.Field("txtRemarkOfContainer"))
        Assert.Equal("", export.Field("txtContainerSealNo"))
    End Sub

    <Fact>
    Sub Update_Confirmed_RewritesTheJob()
        Dim export = SavedJob("UPD-1")
        AddContainer(export, "BK-1")
        ' confirm_value carries the answer to the page's confirm prompt; with "Yes" the update is
        ' written.
        export.Submit("txtPartyName", "Beta Ltd", "cmdUpdate", "Update", "confirm_value", "Yes")
        AssertAlert(export, "Export Entry Modified Successfully.")
        Dim shown = Displayed("UPD-1")
        Assert.Equal("Beta Ltd", shown.Field("txtPartyName"))
        Assert.Equal(1, shown.GridRows())
    End Sub

    <Fact>
    Sub Update_Refused_WritesNothing()
        Dim export = SavedJob("UPD-2")
        export.Submit("txtPartyName", "Beta Ltd", "cmdUpdate", "Update", "confirm_value", "No")
        AssertAlert(export, "You clicked NO!")
        Assert.Equal("Acme & Co", Displayed("UPD-2").Field("txtPartyName"))
    End Sub

    <Fact>
    Sub Update_WithoutCreateDate_KeepsTheJob()
        Dim export = SavedJob("UPD-3")
        ' Emptying the create date on update gives status 500 and leaves the stored job unchanged.
        export.Submit("txtJobCreateDate", "", "txtPartyName", "Beta Ltd", "cmdUpdate", "Update", "confirm_value", "Yes")
        Assert.Equal(HttpStatusCode.InternalServerError, export.Status)
        Assert.Equal("Acme & Co", Displayed("UPD-3").Field("txtPartyName"))
    End Sub

    <Fact>
    Sub UpdateContainer_ReplacesTheSelectedContainer()
        Dim export = SavedJob("UPC-1")
        AddContainer(export, "BK-1")
        AddContainer(export, "BK-2")
        export.Submit("__EVENTTARGET", "dgv", "__EVENTARGUMENT", "Select$0")
        ' Only the booking number changes, so the selected row becomes BK-3 but keeps the remark
        ' "T & S BK-1". The grid shows that remark HTML-encoded, as checked below.
        export.Submit("txtBookingNo", "BK-3", "cmdUpdateContainer", "Update Container")
        ' Clicked again with no row picked anew, it replaces no other container.
        export.Submit("cmdUpdateContainer", "Update Container")
        Dim shown = Displayed("UPC-1")
        Assert.Equal(2, shown.GridRows())
        Assert.DoesNotContain(">BK-1<", shown.Html)
        Assert.Contains(">BK-2<", shown.Html)
        Assert.Contains(">T &amp; S BK-1<", shown.Html)
        Assert.Contains(">BK-3<", shown.Html)
    End Sub
End Class
