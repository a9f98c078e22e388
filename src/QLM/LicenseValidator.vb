Namespace QLM

    ''' <summary>
    ''' Checks this program's licence through QlmLicenseLib. The keys are kept for the current user in
    ''' a file under the application data folder, written only when the licence server accepts an activation.
    ''' </summary>
    Public Class LicenseValidator

        Private ReadOnly license As New QlmLicense
        Private ReadOnly keyFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "AD_Password_Extender", "license.key")

        Public ReadOnly Property IsEvaluation As Boolean
            Get
                Return license.IsEvaluation
            End Get
        End Property

        Public ReadOnly Property EvaluationRemainingDays As Integer
            Get
                Return license.EvaluationRemainingDays
            End Get
        End Property

        ''' <summary>What the licence library said of the last check or activation.</summary>
        Public ReadOnly Property Message As String
            Get
                Return license.Message
            End Get
        End Property

        ''' <summary>Validates the stored keys. Without stored keys there is no licence.</summary>
        Public Function ValidateLicenseAtStartup(computerID As String, doExtendedCheck As Boolean, computerNameOrFingerPrint As String) As Boolean
            If Not File.Exists(keyFile) Then Return False
            Dim keys = File.ReadAllLines(keyFile)
            Return keys.Length = 2 AndAlso license.ValidateLicense(keys(0), keys(1), computerID)
        End Function

        ''' <summary>Asks the licence server to activate the key, and stores the keys when it accepts.</summary>
        Public Function ActivateLicense(activationKey As String, computerID As String) As Boolean
            Dim computerKey As String = ""
            If Not license.ActivateLicense(activationKey, computerID, computerKey) Then Return False
            Directory.CreateDirectory(Path.GetDirectoryName(keyFile))
            File.WriteAllLines(keyFile, {activationKey, computerKey})
            Return True
        End Function
    End Class
End Namespace
