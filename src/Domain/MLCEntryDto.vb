Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>One medico-legal case entry as the MLC Entry page saves it.</summary>
    Public Class MLCEntryDto
        Public Property PtNo As String
        Public Property ML_CODE As String
        Public Property DO_CODE As String
        Public Property MLC_PLACE As String
        Public Property MLC_BROUGHT As String
        Public Property MLD_ARRIVAL As Date
        Public Property ML_SLNO As String
        Public Property mhcode As String
        Public Property US_CODE As String
    End Class
End Namespace
