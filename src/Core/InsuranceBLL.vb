Namespace Cylaza.Mediware.CAS.Core
    Public Class InsuranceBLL
        ''' <summary>
        ''' The insurers whose name holds the filter.
        ''' </summary>
        Public Function GetInsurance(ByVal filter As String) As DataTable
            Return GetDataTable("SELECT NAME, CODE, TYPE FROM INSURANCE WHERE NAME LIKE '%' || @p0 || '%' ORDER BY NAME", filter)
        End Function
    End Class
End Namespace
