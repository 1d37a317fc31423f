Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>What a user may do on one form.</summary>
    Public Class UserRightsDto
        Public Property Add As Boolean
        Public Property Edit As Boolean
        Public Property Delete As Boolean
    End Class
End Namespace
