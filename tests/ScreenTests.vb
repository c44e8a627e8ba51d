''' <summary>
''' Opening the mapping screen: the hospital and laundry outlet lists and the four lists of the
''' saved mapping, filled from the database for the session hospital (MH01 in web.config).
''' </summary>
Public Class ScreenTests

    Public Sub New()
        TestDatabase.Reset()
    End Sub

    <Fact>
    Public Sub Open_ShowsHospitalsLaundryOutletsAndSavedMapping()
        ' Seeds one entry of each type for MH01, one MH02 entry that must not show, and U101 as
        ' MH01's laundry outlet.
        TestDatabase.Execute("INSERT INTO laundry_outlet_mapping (mh_code, doc_type, dp_code, ou_code) VALUES " &
                             "(@p0, 'D', 'D101', NULL), (@p0, 'N', NULL, 'N101'), (@p0, 'T', NULL, 'T101'), " &
                             "(@p0, 'O', NULL, 'O101'), (@p0, 'C', NULL, 'C101'), (@p1, 'D', 'D201', NULL); " &
                             "UPDATE hospital SET ll_ou_code = @p2 WHERE mh_code = @p0", "MH01", "MH02", "U101")

        ' The page is opened after seeding, because it reads the mapping when it loads.
        Dim page As New PageClient()

        ' Options compares the shown texts, while Selected gives the value of the marked option.
        Assert.Equal({"City General Hospital", "Riverside Hospital"}, page.Options("ddlHospital"))
        Assert.Equal("MH01", page.Selected("ddlHospital"))
        Assert.Equal({"--Select--", "Linen Room", "Main Laundry"}, page.Options("ddlLLOutlet"))
        Assert.Equal("U101", page.Selected("ddlLLOutlet"))
        Assert.Equal({"Cardiology"}, page.Entries("rptDepartments", "lblDepartmentName"))
        Assert.Equal({"Ward A Nursing Station"}, page.Entries("rptNs", "lblNSName"))
        Assert.Equal({"Main Theatre"}, page.Entries("rptTheat", "lblTheatName"))
        ' The other outlets list holds both O and C entries; it is sorted here so that only its
        ' contents are checked.
        Assert.Equal({"Central Sterile Supply", "Outpatient Clinic"}, page.Entries("rptOtherout", "lblOutName").OrderBy(Function(name) name))
        Assert.DoesNotContain("ShowError('", page.Html)
    End Sub

    <Fact>
    Public Sub Open_NothingSaved_ShowsFourEmptyAddRows()
        Dim page As New PageClient()

        For Each addRow As String In {"rptDepartments$ctl00$txtDepartment", "rptNs$ctl00$txtNs", "rptTheat$ctl00$txtthname", "rptOtherout$ctl00$txtOtherOutlets"}
            Assert.Contains("name=""" & addRow & """", page.Html)
        Next
        Assert.Empty(page.Entries("rptDepartments", "lblDepartmentName"))
        Assert.Empty(page.Entries("rptOtherout", "lblOutName"))
        ' With no stored laundry outlet, no option is marked selected.
        Assert.Null(page.Selected("ddlLLOutlet"))
    End Sub

    <Fact>
    Public Sub Open_StoredOutletNotAmongHospitalsOutlets_WarnsAndLogs()
        ' U201 is stored for MH01 but is not among MH01's laundry outlets, so loading that list
        ' fails.
        TestDatabase.Execute("UPDATE hospital SET ll_ou_code = @p0 WHERE mh_code = @p1", "U201", "MH01")
        Dim log As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../site/App_Data/Error.log")
        ' The log keeps lines from earlier runs, so the count is taken before the page opens and
        ' compared after.
        Dim logged As Integer = LoggedFailures(log)

        Dim page As New PageClient()

        Assert.Contains("ShowError('Warning','Unable to load laundry outlets');", page.Html)
        Assert.Equal(logged + 1, LoggedFailures(log))
    End Sub

    ''' <summary>
    ''' Counts the lines naming LoadLLoutlets, or 0 while the log file does not exist yet.
    ''' </summary>
    Private Shared Function LoggedFailures(ByVal log As String) As Integer
        Return If(IO.File.Exists(log), IO.File.ReadAllLines(log).Count(Function(line) line.Contains("Method : LoadLLoutlets")), 0)
    End Function

End Class
