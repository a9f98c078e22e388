' Stand-in for the QLM licence library (QlmLicenseLib) and its licence server, which can't be had here.
' It holds no product key: it refuses every key and every activation, and says so in Message.
Namespace QlmLicenseLib

    Public Class QlmLicense

        Public ReadOnly Property Message As String
        Public ReadOnly Property IsEvaluation As Boolean
        Public ReadOnly Property EvaluationRemainingDays As Integer

        Public Function ValidateLicense(activationKey As String, computerKey As String, computerID As String) As Boolean
            _Message = "The license key is not valid for this computer."
            Return False
        End Function

        Public Function ActivateLicense(activationKey As String, computerID As String, ByRef computerKey As String) As Boolean
            computerKey = ""
            _Message = "The license server refused the activation key " & activationKey & ": it is not a key of this product."
            Return False
        End Function
    End Class
End Namespace
