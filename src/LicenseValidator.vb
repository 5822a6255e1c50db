Imports System.Security.Cryptography

Partial Public NotInheritable Class LicenseValidator
    Partial Private NotInheritable Class ValidationTimer
        Private mstrWebServicesServer As String
        Private mobjSocket As System.Net.Sockets.Socket
        Private mbInRegistration As Boolean
        Public Sub New(ByVal pstrValue As String)
            MyBase.New()
            Me.mbInRegistration = False
            Me.mstrWebServicesServer = pstrValue
            Dim tmrCheck As New System.Threading.Timer(AddressOf Me.RegistrationCheck, Nothing, &H1D4C0, -1)
        End Sub

        ''' <summary>
        ''' The timer's callback. A licence that is bound to no user or computer counts only until
        ''' the timer runs out; from then on it must be registered.
        ''' </summary>
        Private Sub RegistrationCheck(ByVal state As Object)
            Me.mbInRegistration = True
        End Sub

        ''' <summary>
        ''' True once the unbound licence is due for registration, which makes it invalid.
        ''' </summary>
        Public Function RegistrationCheck() As Boolean
            Return Me.mbInRegistration
        End Function

    End Class

    Friend Shared Property LicenseKey() As String
        Set(ByVal Value As String)
            mstRSed = Value
        End Set
        Get
            Return mstRSed
        End Get
    End Property

    Private Shared mobjValidationTimer As ValidationTimer = Nothing

    Private Shared mstRSed As String = String.Empty
    Private Shared mstrP1 As String = "oE"

    ''' <summary>
    ''' Hands a licence key to the validator; IsCurrentLicenseValid checks it from then on.
    ''' </summary>
    Friend Shared Sub SetLicenseKey(ByVal value As String)
        LicenseKey = value
    End Sub

    Friend Shared Function IsCurrentLicenseValid() As Boolean
        Return IsLicenseKeyValid(mstRSed)
    End Function

    Friend Shared Function IsLicenseKeyValid(ByVal pstrLicense As String) As Boolean
        Static mRSACryptoServiceProviderAppStuff As Security.Cryptography.RSACryptoServiceProvider
        Static mintEncodedLength As Integer = 198
        Static mstrMachinePublicKeyPath As String = ResourceStringReader.LookupString(517484469)
        Static mintMaxHashSize As Integer = 512
        Static mobjMD5HashCheck As New MD5CryptoServiceProvider
        Static mstrLastLicenseSent As String = String.Empty
        Static mbLastVerified As Boolean = False
        Static mdtLastDateChecked As DateTime = DateTime.Now
        Static mintLastErrorCount As Integer = 0

        If String.IsNullOrEmpty(pstrLicense) Then
            Return False
        End If

        If (mstrLastLicenseSent <> pstrLicense) And (Not mbLastVerified) Then
            mintLastErrorCount += 1
        End If

        'Begin various checks to test the validity of the license
        If mintLastErrorCount > 99 Then
            Return False
        End If
        If pstrLicense.Length <> mintEncodedLength Then
            Return False
        End If

        If mobjValidationTimer IsNot Nothing Then
            If mobjValidationTimer.RegistrationCheck() Then
                Return False
            End If
        End If

        If mstrLastLicenseSent = pstrLicense Then
            If Date.Now.Subtract(mdtLastDateChecked).TotalSeconds < 999 Then
                Return mbLastVerified
            End If
        End If

        'check the magic string 1
        If pstrLicense.Substring(0, 2) <> mstrP1 AndAlso pstrLicense.Substring(0, 2) <> ResourceStringReader.LookupString(517484348) Then
            Return False 'Bad License
        Else
            'check the magic string 2
            If pstrLicense.Substring(0, 2) <> mstrP1 AndAlso pstrLicense.Substring(0, 2) <> ResourceStringReader.LookupString(517484348) Then
                Return False 'Bad License
            Else
                'Check the version
                Try
                    If Integer.Parse(pstrLicense.Substring(2, 2)) < My.Application.Info.Version.Major Then
                        Return False
                    End If
                Catch ex As Exception
                    Return False
                End Try
            End If
        End If

        mbLastVerified = False
        mstrLastLicenseSent = pstrLicense
        mdtLastDateChecked = Date.Now

        'Create RSA provider if is null
        Dim cacheParams As Security.Cryptography.CspParameters

        If mRSACryptoServiceProviderAppStuff Is Nothing Then
            'Setup the parameters for the RSACryptoServiceProvider
            cacheParams = New Security.Cryptography.CspParameters

            'Tell the Provider we want to to use the Machine keystore.

            'This option sets the CspProviderFlags enumeration value to CspProviderFlags.UseMachineKeyStore. 
            'This enum tells the CspParameters class that the key container should be created or accessed in the
            'machine keystore instead of the current user's.
            cacheParams.Flags = Security.Cryptography.CspProviderFlags.UseMachineKeyStore

            'Now, create the RSACryptoServiceProvider object using the CspParameters.
            If mRSACryptoServiceProviderAppStuff Is Nothing Then
                mRSACryptoServiceProviderAppStuff = New Security.Cryptography.RSACryptoServiceProvider(mintMaxHashSize, cacheParams)
            End If

            'Import the public key blob.
            mRSACryptoServiceProviderAppStuff.ImportCspBlob(System.Convert.FromBase64String(mstrMachinePublicKeyPath))
        End If

        'Right now just pull out the information
        Dim L2Check As String
        Dim L1Check As String

        Dim tmpUserComputer, MashinName As String

        Try
            L2Check = pstrLicense.Substring(0, 110)
            L1Check = pstrLicense.Substring(110)

            'Create the hash of the license body and verify the signature
            mbLastVerified = mRSACryptoServiceProviderAppStuff.VerifyHash( _
                                    mobjMD5HashCheck.ComputeHash(System.Text.Encoding.ASCII.GetBytes(L2Check)), _
                                    CryptoConfig.MapNameToOID("md5"), _
                                    System.Convert.FromBase64String(L1Check))

            If mbLastVerified Then
                tmpUserComputer = L2Check.Substring(20)
                tmpUserComputer = tmpUserComputer.Substring(0, tmpUserComputer.IndexOf("|"))

                If String.IsNullOrEmpty(tmpUserComputer) Then
                    If mobjValidationTimer Is Nothing Then
                        mobjValidationTimer = New ValidationTimer(L2Check.Substring(0, 20))
                    End If
                Else
                    MashinName = Environment.UserDomainName.ToLower
                    If MashinName.IndexOf(".") > 0 Then
                        MashinName = MashinName.Substring(0, MashinName.IndexOf("."))
                    End If
                    If tmpUserComputer.IndexOf(".") > 0 Then
                        tmpUserComputer = tmpUserComputer.Substring(0, tmpUserComputer.IndexOf("."))
                    End If
                    If tmpUserComputer.ToLower <> MashinName Or String.IsNullOrEmpty(tmpUserComputer) Then
                        Return Not mbLastVerified
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

        Return mbLastVerified

    End Function
End Class
