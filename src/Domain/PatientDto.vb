Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>A registered patient; the MLC Entry page only creates it.</summary>
    Public Class PatientDto
    End Class
End Namespace
