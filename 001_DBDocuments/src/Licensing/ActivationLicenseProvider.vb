' Supplies component licensing by loading a CryptoLicensing licence under a validation key,
' recording the result in shared status fields, and returning a small License object that carries
' the licence code. The shared constructor gives every field an empty or false starting value
' before any check runs. GetLicense holds ValidationLock for the whole check and StateLock only
' while it updates the shared status, so the flags, current licence and error text change
' together.
Imports DBDocuments
Namespace Global.Licensing
    Partial Friend Class ActivationLicenseProvider
        Inherits System.ComponentModel.LicenseProvider

        Shared Sub New()
            ValidationLock = New Object()
            StateLock = New Object()
            LicenseCache = New SortedList()
            KeyCache = New SortedList()
            ' Byte(-1) declares an upper bound of -1, which gives a zero-length array rather than
            ' Nothing.
            EmptyData = New Byte(-1) {}

            ' Placeholder key material
            Dim keyBytes As Byte() = New Byte(31) {}
            DataKey = keyBytes

            ' Placeholder initialization vector
            Dim ivBytes As Byte() = New Byte(15) {}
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

        Private Shared ValidationLock, StateLock As Object
        ''' <summary>
        ''' LicenseCache maps a type's full name to the licence text recorded for it, kept in sorted
        ''' key order.
        ''' </summary>
        Private Shared LicenseCache, KeyCache As SortedList
        Private Shared EmptyData, DataKey, DataIV As Byte()
        Private Shared LicenseText, MachineCode, ActivationCode, RegisteredName, RegisteredCompany, RegisteredEmail, ProductKey, ServiceAddress As String
        Public Shared LastError As String
        Private Shared CurrentLicense As LogicNP.CryptoLicensing.CryptoLicense
        Public Shared IsInitialized, IsValidated, IsActivated, IsEvaluation, IsExpired, IsChecked As Boolean

        ''' <summary>
        ''' Loads the program's licence with its validation key; a licence that is not valid gives
        ''' Nothing, or a LicenseException when exceptions are allowed.
        ''' </summary>
        Public Overrides Function GetLicense(ByVal context As System.ComponentModel.LicenseContext, ByVal type As Type, ByVal instance As Object, ByVal allowExceptions As Boolean) As System.ComponentModel.License
            ' Holding this lock makes concurrent calls load and check the licence one at a time.
            SyncLock ValidationLock
                license.ValidationKey = ValidationKey
                ' AndAlso skips reading Status when Load returns False, so a failed load leaves
                ' IsValidated False.
                IsValidated = license.Load() AndAlso license.Status = LogicNP.CryptoLicensing.LicenseStatus.Valid
                SyncLock StateLock
                    IsInitialized = True
                    IsChecked = True
                    CurrentLicense = license
                    ' If(x, "") puts an empty string in place of a Nothing licence code, so the
                    ' stored text and the returned key are never Nothing.
                    LicenseText = If(license.LicenseCode, "")
                    LastError = If(IsValidated, "", "The licence is not valid: " & license.Status.ToString())
                End SyncLock
                If IsValidated Then
                    ' SortedList.Add throws on a duplicate key, so the guard keeps the first text
                    ' recorded for each type, even when a later check produces different text.
                    If Not LicenseCache.ContainsKey(type.FullName) Then LicenseCache.Add(type.FullName, LicenseText)
                    Return New ActivationLicense(LicenseText)
                End If
                ' The shared status and error text are already set, so they describe the failed
                ' check even when this exception propagates.
                If allowExceptions Then Throw New System.ComponentModel.LicenseException(type, instance, LastError)
                Return Nothing
            End SyncLock
        End Function

        ''' <summary>
        ''' Holds only the licence code string, so its Dispose has nothing to release.
        ''' </summary>
        Private Class ActivationLicense
            Inherits System.ComponentModel.License
            Private ReadOnly key As String
            Public Sub New(ByVal key As String)
                Me.key = key
            End Sub
            Public Overrides ReadOnly Property LicenseKey() As String
                Get
                    Return key
                End Get
            End Property
            Public Overrides Sub Dispose()
            End Sub
        End Class
    End Class
End Namespace
