Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' One entry of the laundry outlet mapping, or, as the object handed to
    ''' LaundryBLL.SaveOutletMapping, the whole mapping: the four lists and the hospital.
    ''' </summary>
    Public Class LaundryOutletMappingDTO
        ''' <summary>The department's code, for entries of Type "D".</summary>
        Public Property DpCode As String
        ''' <summary>The outlet's code, for entries of Type "N", "T", "O" and "C".</summary>
        Public Property OuCode As String
        Public Property Type As String
        ''' <summary>1 when the entry is stored in the database.</summary>
        Public Property Saved As Integer
        ''' <summary>1 when a stored entry was deleted on the screen and is to be unmapped.</summary>
        Public Property Removed As Integer
        Public Property MultiHospitalCode As String
        Public Property LstDeptDto As List(Of LaundryOutletMappingDTO)
        Public Property LstNsDto As List(Of LaundryOutletMappingDTO)
        Public Property LstTheatDto As List(Of LaundryOutletMappingDTO)
        Public Property LstOtherDto As List(Of LaundryOutletMappingDTO)
    End Class

End Namespace
