Imports System.Text.RegularExpressions

Namespace Cylaza.Mediware.CAS.Core
    Public Class PatientBLL
        ''' <summary>The patient number in its stored form: upper case, letters and digits only.</summary>
        Public Function PatientNumberConvert(patientNumber As String) As String
            Return Regex.Replace(If(patientNumber, "").Trim().ToUpperInvariant(), "[^A-Z0-9]", "")
        End Function
    End Class
End Namespace
