''' <summary>
''' Adding, deleting and saving entries through the page, posted as a browser posts the form.
''' </summary>
Public Class EditingTests

    ''' <summary>
    ''' Prefix of the add row's fields; the add row is item ctl00 of each repeater, so listed
    ''' entries start at ctl01, as the later clicks rely on.
    ''' </summary>
    Private Const DeptAdd As String = "rptDepartments$ctl00$"
    Private page As PageClient

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test starts with no mapping, no stored
    ''' laundry outlet and a fresh session page.
    ''' </summary>
    Public Sub New()
        TestDatabase.Reset()
        page = New PageClient()
    End Sub

    <Fact>
    Public Sub Add_EachList_ShowsTheEntryUnsaved()
        ' Each add posts the code a picker would put in the hidden field and the name shown in the
        ' text box; the other outlets row also posts the type, since that list holds both O and C
        ' outlets.
        page.Click(DeptAdd & "imgAddDept", DeptAdd & "hdnDeptCode", "D101", DeptAdd & "txtDepartment", "Cardiology")
        page.Click("rptNs$ctl00$imgAddAns", "rptNs$ctl00$hdnNsCode", "N101", "rptNs$ctl00$txtNs", "Ward A Nursing Station")
        page.Click("rptTheat$ctl00$imgScrubNurse", "rptTheat$ctl00$hdnthcode", "T101", "rptTheat$ctl00$txtthname", "Main Theatre")
        page.Click("rptOtherout$ctl00$imgCirNurse", "rptOtherout$ctl00$hdnoucode", "C101", "rptOtherout$ctl00$hdnOuType", "C", "rptOtherout$ctl00$txtOtherOutlets", "Central Sterile Supply")

        Assert.Equal({"Cardiology"}, page.Entries("rptDepartments", "lblDepartmentName"))
        Assert.Equal({"Ward A Nursing Station"}, page.Entries("rptNs", "lblNSName"))
        Assert.Equal({"Main Theatre"}, page.Entries("rptTheat", "lblTheatName"))
        Assert.Equal({"Central Sterile Supply"}, page.Entries("rptOtherout", "lblOutName"))
        ' The first listed entry renders a saved flag of 0, and the table stays empty until a
        ' save.
        Assert.Contains("name=""rptDepartments$ctl01$hidDPSaved"" id=""rptDepartments_ctl01_hidDPSaved_0"" type=""hidden"" value=""0""", page.Html)
        Assert.Null(TestDatabase.Execute("SELECT 1 FROM laundry_outlet_mapping"))
    End Sub

    <Fact>
    Public Sub Add_NothingPickedOrAlreadyListed_Warns()
        ' Only a name is typed, so the code field posts whatever value the page rendered, and
        ' nothing is added.
        page.Click(DeptAdd & "imgAddDept", DeptAdd & "txtDepartment", "Cardio")
        Assert.Contains("ShowError('Warning',' Please Select a Department ');", page.Html)
        Assert.Empty(page.Entries("rptDepartments", "lblDepartmentName"))

        page.Click(DeptAdd & "imgAddDept", DeptAdd & "hdnDeptCode", "D101", DeptAdd & "txtDepartment", "Cardiology")
        page.Click(DeptAdd & "imgAddDept", DeptAdd & "hdnDeptCode", "D101", DeptAdd & "txtDepartment", "Cardiology")
        Assert.Contains("ShowError('Warning','Department Already Added');", page.Html)
        Assert.Equal({"Cardiology"}, page.Entries("rptDepartments", "lblDepartmentName"))
    End Sub

    <Fact>
    Public Sub Add_InEditMode_ReplacesTheEditedEntry()
        page.Click(DeptAdd & "imgAddDept", DeptAdd & "hdnDeptCode", "D101", DeptAdd & "txtDepartment", "Cardiology")

        ' Edit mode with serial number 1 replaces the first entry instead of appending, and the
        ' mode field is cleared afterwards.
        page.Click(DeptAdd & "imgAddDept", "hdnMode", "E", DeptAdd & "hidDepfootritemslno", "1", DeptAdd & "hdnDeptCode", "D102", DeptAdd & "txtDepartment", "Orthopaedics")

        Assert.Equal({"Orthopaedics"}, page.Entries("rptDepartments", "lblDepartmentName"))
        Assert.DoesNotMatch("name=""hdnMode""[^>]*value=""E""", page.Html)
    End Sub

    <Fact>
    Public Sub Delete_UnsavedEntryLeavesTheList_SavedEntryStaysFlaggedRemoved()
        ' D101 is stored for MH01, the session hospital; the page is reopened so that it loads
        ' this saved entry.
        TestDatabase.Execute("INSERT INTO laundry_outlet_mapping (mh_code, doc_type, dp_code) VALUES (@p0, 'D', 'D101')", "MH01")
        page = New PageClient()
        page.Click(DeptAdd & "imgAddDept", DeptAdd & "hdnDeptCode", "D102", DeptAdd & "txtDepartment", "Orthopaedics")

        ' Deleting the unsaved entry at ctl02 drops it completely, so it can be added again.
        page.Click("rptDepartments$ctl02$imgCloseSurgeon")
        Assert.Equal({"Cardiology"}, page.Entries("rptDepartments", "lblDepartmentName"))
        page.Click(DeptAdd & "imgAddDept", DeptAdd & "hdnDeptCode", "D102", DeptAdd & "txtDepartment", "Orthopaedics")
        Assert.Equal({"Cardiology", "Orthopaedics"}, page.Entries("rptDepartments", "lblDepartmentName"))

        ' The saved entry leaves the shown list but stays in the page's state flagged removed, so
        ' adding D101 again still counts as a duplicate.
        page.Click("rptDepartments$ctl01$imgCloseSurgeon")
        Assert.Equal({"Orthopaedics"}, page.Entries("rptDepartments", "lblDepartmentName"))
        page.Click(DeptAdd & "imgAddDept", DeptAdd & "hdnDeptCode", "D101", DeptAdd & "txtDepartment", "Cardiology")
        Assert.Contains("ShowError('Warning','Department Already Added');", page.Html)
    End Sub

    <Fact>
    Public Sub Save_StoresNewEntriesUnmapsDeletedOnesAndReloadsSaved()
        TestDatabase.Execute("INSERT INTO laundry_outlet_mapping (mh_code, doc_type, dp_code, ou_code) VALUES (@p0, 'D', 'D101', NULL), (@p0, 'O', NULL, 'O101')", "MH01")
        page = New PageClient()
        page.Click("rptDepartments$ctl01$imgCloseSurgeon")
        page.Click(DeptAdd & "imgAddDept", DeptAdd & "hdnDeptCode", "D102", DeptAdd & "txtDepartment", "Orthopaedics")
        page.Click("rptOtherout$ctl00$imgCirNurse", "rptOtherout$ctl00$hdnoucode", "C101", "rptOtherout$ctl00$hdnOuType", "C", "rptOtherout$ctl00$txtOtherOutlets", "Central Sterile Supply")

        page.Click("btnSave", "ddlLLOutlet", "U102")

        Assert.Contains("ShowError('Info','Data Saved Successfully')", page.Html)
        ' O101 keeps its earlier mapping id and leads; D101 is unmapped, and D102 then C101 follow
        ' in list order, departments before other outlets.
        Assert.Equal("O:O101,D:D102,C:C101", TestDatabase.Mapping("MH01"))
        Assert.Equal("U102", TestDatabase.Execute("SELECT ll_ou_code FROM hospital WHERE mh_code = @p0", "MH01"))
        ' After the save the page reloads from the database, so Orthopaedics now carries a saved
        ' flag of 1.
        Assert.Equal({"Orthopaedics"}, page.Entries("rptDepartments", "lblDepartmentName"))
        Assert.Contains("name=""rptDepartments$ctl01$hidDPSaved"" id=""rptDepartments_ctl01_hidDPSaved_0"" type=""hidden"" value=""1""", page.Html)
    End Sub

    <Fact>
    Public Sub Save_NoLaundryOutletChosen_ShowsTheDatabasesRefusalAndStoresNothing()
        page.Click(DeptAdd & "imgAddDept", DeptAdd & "hdnDeptCode", "D101", DeptAdd & "txtDepartment", "Cardiology")

        ' With no laundry outlet chosen, the list posts its first option's value, which the
        ' hospital update refuses; the transaction is never committed, so the department insert is
        ' undone too.
        page.Click("btnSave")

        Assert.Matches("ShowError\('Error','[^']*violates foreign key constraint[^']*'\)", page.Html)
        ' string_agg over no rows gives NULL, which Convert.ToString turns into an empty string.
        Assert.Equal("", TestDatabase.Mapping("MH01"))
        Assert.Equal({"Cardiology"}, page.Entries("rptDepartments", "lblDepartmentName"))
    End Sub

End Class
