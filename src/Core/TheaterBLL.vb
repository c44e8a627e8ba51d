Namespace Cylaza.Mediware.CAS.Core

    Public Class TheaterBLL

        ''' <summary>
        ''' A hospital's outlets of one type ("N" nursing station, "T" theatre, "O" and "C" other
        ''' outlets, "U" laundry outlet), columns OU_CODE and OUC_DESC.
        ''' </summary>
        Public Function Getoutlets(ByVal type As String, ByVal hospital As String) As DataTable
            Return Database.Query("SELECT ou_code AS ""OU_CODE"", ouc_desc AS ""OUC_DESC"" FROM outlet WHERE ou_type = @type AND mh_code = @hospital ORDER BY ouc_desc",
                                  "type", type, "hospital", hospital)
        End Function

    End Class

End Namespace
