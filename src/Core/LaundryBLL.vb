Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>
    ''' The laundry outlet mapping of a hospital: the departments, nursing stations, theatres and
    ''' other outlets that its laundry outlet serves, and the laundry outlet itself.
    ''' </summary>
    Public Class LaundryBLL

        ''' <summary>
        ''' The hospital's saved mapping, one row an entry in the order they were saved: DOC_TYPE,
        ''' DP_CODE for departments, OU_CODE for the other types, DEPNAME, REMOVED and SAVED.
        ''' </summary>
        Public Function GetSavedOutlets(ByVal hospital As String) As DataTable
            Return Database.Query("SELECT m.doc_type AS ""DOC_TYPE"", m.dp_code AS ""DP_CODE"", m.ou_code AS ""OU_CODE"", " &
                                  "COALESCE(d.dp_name, o.ouc_desc) AS ""DEPNAME"", 0 AS ""REMOVED"", 1 AS ""SAVED"" " &
                                  "FROM laundry_outlet_mapping m LEFT JOIN department d ON d.dp_code = m.dp_code " &
                                  "LEFT JOIN outlet o ON o.ou_code = m.ou_code WHERE m.mh_code = @hospital ORDER BY m.mapping_id",
                                  "hospital", hospital)
        End Function

        ''' <summary>
        ''' The hospital's departments, columns DP_CODE and DP_NAME.
        ''' </summary>
        Public Function GetDepartments(ByVal hospital As String) As DataTable
            Return Database.Query("SELECT dp_code AS ""DP_CODE"", dp_name AS ""DP_NAME"" FROM department WHERE mh_code = @hospital ORDER BY dp_name", "hospital", hospital)
        End Function

        ''' <summary>
        ''' The laundry outlet stored for the hospital by the last save, Nothing where none is.
        ''' </summary>
        Public Function GetDefaultLLoutlet(ByVal hospital As String) As Object
            Dim table As DataTable = Database.Query("SELECT ll_ou_code FROM hospital WHERE mh_code = @hospital AND ll_ou_code IS NOT NULL", "hospital", hospital)
            If table.Rows.Count = 0 Then Return Nothing
            Return table.Rows(0)(0)
        End Function

        ''' <summary>
        ''' Stores the mapping in one transaction: new entries (Saved 0, Removed 0) are mapped for
        ''' the DTO's hospital, deleted saved entries (Saved 1, Removed 1) are unmapped, and the
        ''' laundry outlet becomes the hospital's. Returns True, or the database's error message.
        ''' </summary>
        Public Function SaveOutletMapping(ByVal dto As LaundryOutletMappingDTO, ByVal laundryOutlet As String, ByVal hospital As String) As Object
            Try
                Using connection As NpgsqlConnection = Database.Open(), transaction As NpgsqlTransaction = connection.BeginTransaction()
                    For Each entry As LaundryOutletMappingDTO In dto.LstDeptDto.Concat(dto.LstNsDto).Concat(dto.LstTheatDto).Concat(dto.LstOtherDto)
                        Dim values() As Object = {"hospital", dto.MultiHospitalCode, "type", entry.Type, "code", If(entry.Type = "D", entry.DpCode, entry.OuCode)}
                        If entry.Saved = 0 AndAlso entry.Removed = 0 Then
                            Database.Command(connection, transaction, "INSERT INTO laundry_outlet_mapping (mh_code, doc_type, dp_code, ou_code) " &
                                             "VALUES (@hospital, @type, CASE WHEN @type = 'D' THEN @code END, CASE WHEN @type <> 'D' THEN @code END)", values).ExecuteNonQuery()
                        ElseIf entry.Saved = 1 AndAlso entry.Removed = 1 Then
                            Database.Command(connection, transaction, "DELETE FROM laundry_outlet_mapping WHERE mh_code = @hospital AND doc_type = @type AND COALESCE(dp_code, ou_code) = @code", values).ExecuteNonQuery()
                        End If
                    Next
                    Database.Command(connection, transaction, "UPDATE hospital SET ll_ou_code = @outlet WHERE mh_code = @hospital",
                                     {"outlet", laundryOutlet, "hospital", hospital}).ExecuteNonQuery()
                    transaction.Commit()
                End Using
                Return True
            Catch ex As NpgsqlException
                Return ex.Message
            End Try
        End Function

    End Class

End Namespace
