Namespace Cylaza.Mediware.CAS.Core
    ' The MLC Entry page creates this and calls nothing on it.

    Public Class AppSettings
    End Class
End Namespace
