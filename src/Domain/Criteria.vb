Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' Search criteria for MultiHospitalBLL.RetrieveAsDt. The mapping screen asks for every
    ''' hospital, so it sets none.
    ''' </summary>
    Public Class Criteria
    End Class

End Namespace
