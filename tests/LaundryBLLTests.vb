''' <summary>
''' The business layer's save and reload against the database.
''' </summary>
Public Class LaundryBLLTests

    Public Sub New()
        TestDatabase.Reset()
    End Sub

    <Fact>
    Public Sub SaveOutletMapping_StoresNewUnmapsRemovedKeepsTheRest_ForTheChosenHospitalOnly()
        ' MH02 starts with D201 and O201 mapped; MH01's D101 shows whether another hospital is
        ' left alone.
        TestDatabase.Execute("INSERT INTO laundry_outlet_mapping (mh_code, doc_type, dp_code, ou_code) VALUES " &
                             "(@p0, 'D', 'D201', NULL), (@p0, 'O', NULL, 'O201'), (@p1, 'D', 'D101', NULL)", "MH02", "MH01")
        ' D201 (1, 1) is unmapped, O201 (1, 0) stays as stored, and the entries flagged 0, 0 are
        ' inserted.
        Dim mapping As New LaundryOutletMappingDTO With {
            .MultiHospitalCode = "MH02",
            .LstDeptDto = New List(Of LaundryOutletMappingDTO) From {Entry("D", "D201", 1, 1), Entry("D", "D202", 0, 0)},
            .LstNsDto = New List(Of LaundryOutletMappingDTO) From {Entry("N", "N201", 0, 0)},
            .LstTheatDto = New List(Of LaundryOutletMappingDTO) From {Entry("T", "T201", 0, 0)},
            .LstOtherDto = New List(Of LaundryOutletMappingDTO) From {Entry("O", "O201", 1, 0), Entry("C", "C201", 0, 0)}}
        Dim laundry As New LaundryBLL()

        Assert.Equal(True, laundry.SaveOutletMapping(mapping, "U201", "MH02"))

        ' O201 keeps its earlier mapping id and leads; the new entries follow in list order:
        ' departments, nursing stations, theatres, others.
        Assert.Equal("O:O201,D:D202,N:N201,T:T201,C:C201", TestDatabase.Mapping("MH02"))
        Assert.Equal("D:D101", TestDatabase.Mapping("MH01"))
        Assert.Equal("U201", laundry.GetDefaultLLoutlet("MH02"))
        Assert.Null(laundry.GetDefaultLLoutlet("MH01"))
        ' Row 1 is D202, second by mapping id; its name comes from the department join, and
        ' REMOVED and SAVED are the query's constants.
        Dim saved As DataRow = laundry.GetSavedOutlets("MH02").Rows(1)
        Assert.Equal({"D", "D202", "Dermatology", "0", "1"}, {saved("DOC_TYPE"), saved("DP_CODE"), saved("DEPNAME"), saved("REMOVED"), saved("SAVED")}.Select(AddressOf Convert.ToString))
    End Sub

    ''' <summary>
    ''' Puts the code in DpCode for type D and in OuCode otherwise, the property SaveOutletMapping
    ''' reads for each type.
    ''' </summary>
    Private Shared Function Entry(ByVal type As String, ByVal code As String, ByVal saved As Integer, ByVal removed As Integer) As LaundryOutletMappingDTO
        Return New LaundryOutletMappingDTO With {.Type = type, .DpCode = If(type = "D", code, Nothing), .OuCode = If(type = "D", Nothing, code), .Saved = saved, .Removed = removed, .MultiHospitalCode = "MH02"}
    End Function

End Class
