Namespace Cylaza.Mediware.CAS.Core

    Public Class MultiHospitalBLL

        ''' <summary>
        ''' The hospitals, columns MH_Code and MultiHospitalName.
        ''' </summary>
        Public Function RetrieveAsDt(ByVal criteria As Criteria) As DataTable
            ' The criteria argument is not read, so every hospital comes back, ordered by code,
            ' whatever the caller sets on it.
            Return Database.Query("SELECT mh_code AS ""MH_Code"", hospital_name AS ""MultiHospitalName"" FROM hospital ORDER BY mh_code")
        End Function

    End Class

End Namespace
