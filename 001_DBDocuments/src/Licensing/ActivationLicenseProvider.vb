Imports DBDocuments
Namespace Global.Licensing
    Partial Friend Class ActivationLicenseProvider
        Inherits System.ComponentModel.LicenseProvider

        ''' <summary>
        ''' Runs once, before any shared member is first used, so the locks and caches exist before
        ''' any caller needs them.
        ''' </summary>
        Shared Sub New()
            ValidationLock = New Object()
            StateLock = New Object()
            LicenseCache = New SortedList()
            KeyCache = New SortedList()
            ' Byte(-1) gives a zero-length array, not Nothing.
            EmptyData = New Byte(-1) {}

            ' Placeholder key material
            Dim keyBytes As Byte() = New Byte(31) {}
            ' Byte(31) sets the upper bound, so the key is 32 bytes.
            DataKey = keyBytes

            ' Placeholder initialization vector
            Dim ivBytes As Byte() = New Byte(15) {}
            ' Upper bound 15 gives a 16-byte IV.
            DataIV = ivBytes

            LicenseText = ""
            CurrentLicense = Nothing
            MachineCode = ""
            ActivationCode = ""
            RegisteredName = ""
            IsInitialized = False
            RegisteredCompany = ""
            IsValidated = False
            RegisteredEmail = ""
            IsActivated = False
            ProductKey = ""
            IsEvaluation = False
            ServiceAddress = ""
            IsExpired = False
            LastError = ""
            IsChecked = False
        End Sub
    End Class
End Namespace
