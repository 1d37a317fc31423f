Namespace Cylaza.Mediware.CAS.Core
    ' The MLC Entry page creates these and calls nothing on them.

    Public Class AppSettings
    End Class

    Public Class LeadManagementBLL
    End Class

    Public Class SalutationBLL
    End Class

    Public Class MenuBLL
    End Class
End Namespace
