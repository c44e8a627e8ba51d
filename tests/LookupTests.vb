''' <summary>
''' The lookup behind the pickers of the four add rows.
''' </summary>
Public Class LookupTests

    <Fact>
    Public Sub Lookup_ReturnsTheSessionHospitalsEntriesOfTheTypesWhoseNamesHoldTheTerm()
        Dim page As New PageClient()

        ' Riverside Hospital (MH02) has a Ward A Nursing Station, a Cardiology and a Central Sterile Supply too.
        Assert.Equal("[{""label"":""Ward A Nursing Station"",""code"":""N101"",""type"":""N""},{""label"":""Ward B Nursing Station"",""code"":""N102"",""type"":""N""}]",
                     page.Get("OutletLookup.ashx?types=N&term=WARD"))
        Assert.Equal("[{""label"":""Cardiology"",""code"":""D101"",""type"":""D""}]", page.Get("OutletLookup.ashx?types=D&term=card"))
        Assert.Equal("[{""label"":""Outpatient Clinic"",""code"":""O101"",""type"":""O""},{""label"":""Central Sterile Supply"",""code"":""C101"",""type"":""C""}]",
                     page.Get("OutletLookup.ashx?types=O,C&term=nt"))
    End Sub

End Class
