Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>The result of a save; the MLC Entry page only creates it.</summary>
    Public Class ReceiptDTO
    End Class
End Namespace
