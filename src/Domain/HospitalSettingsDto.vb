Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>The hospital's settings; the MLC Entry page reads none of them.</summary>
    Public Class HospitalSettingsDto
    End Class
End Namespace
