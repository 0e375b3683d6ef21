Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' A lab's parameter settings, read by LabResultBLL.GetLabParameter.
    ''' </summary>
    Public Class LABParameterSettingDTO
        ''' <summary>
        ''' "Y" when the lab searches by service number (the search mode Service# Wise).
        ''' </summary>
        Public Property EnableSrvceNosearch As String
    End Class
End Namespace
