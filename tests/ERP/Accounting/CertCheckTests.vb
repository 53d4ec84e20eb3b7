Imports Ixleza.ERP.Accounting.CZ_EET
Imports Ixleza.ERP.Accounting.CZ_EET.Structures
Imports Ixleza.ElvaLia.CashRegister.CZ_EET
Imports Ixleza.ElvaLia.Security
Imports Ixleza.ERP
Imports Ixleza.ERP.Config.Global.EET
Imports ConfigurationRepository = Ixleza.ERP.Config.ConfigurationRepository

Public Class CertCheckTests

    ' A PKCS#12 file made for the test by openssl: subject CN=<DIC>, DC=<country>, RSA key, password "test".
    Private Shared Function MakePfx() As Byte()
        ' A new, randomly named folder under the temp path keeps the openssl files of concurrent
        ' runs apart; Finally deletes it even when openssl fails.
        Dim Dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Try
            ' Self-signed for one day with an unencrypted key; the first test expects its CN as
            ' the DIC, its DC as the country and 2048 as the key length.
            RunOpenSsl(Dir, "req -x509 -newkey rsa:2048 -nodes -days 1 -subj /DC=CZ/CN=CZ1212121218 -keyout k.pem -out c.pem")
            ' The key and certificate algorithms and the MAC are named rather than left to the
            ' openssl defaults, so the file does not change with the openssl version; "test" is
            ' the password the tests pass.
            RunOpenSsl(Dir, "pkcs12 -export -inkey k.pem -in c.pem -out c.p12 -passout pass:test -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1")
            ' Read before Finally deletes the folder.
            Return File.ReadAllBytes(Path.Combine(Dir, "c.p12"))
        Finally
            Directory.Delete(Dir, True)
        End Try
    End Function

    Private Shared Sub RunOpenSsl(Dir As String, Args As String)
        Dim Info As New Diagnostics.ProcessStartInfo("openssl", Args) With {.WorkingDirectory = Dir, .UseShellExecute = False, .RedirectStandardError = True}
        Using P = Diagnostics.Process.Start(Info)
            ' Standard error is drained before WaitForExit so that a full pipe cannot leave
            ' openssl blocked; the text is thrown away and only the exit code is asserted.
            P.StandardError.ReadToEnd()
            P.WaitForExit()
            Assert.Equal(0, P.ExitCode)
        End Using
    End Sub

    <Fact>
    Public Sub CertCheckReadsDICAndCountryFromTheKeyCertificate()
        Dim Check As New CertCheck
        EETUtils.CertCheck(MakePfx(), "test", Check)
        Assert.True(Check.CertOk)
        Assert.True(Check.PrivateKey)
        Assert.Equal("CZ1212121218", Check.DIC)
        Assert.Equal("CZ", Check.Country)
        Assert.Equal(2048, Check.KeyLength)
    End Sub

    <Fact>
    Public Sub CertCheckFailsOnWrongPassword()
        ' CertOk and DIC start out set, so the test shows that a wrong password turns CertOk off
        ' while leaving DIC as it was.
        Dim Check As New CertCheck With {.CertOk = True, .DIC = "kept"}
        EETUtils.CertCheck(MakePfx(), "wrong", Check)
        Assert.False(Check.CertOk)
        Assert.Equal("kept", Check.DIC)
    End Sub

    ' The first send gets no FIK (CertOK), the repeat gets it (TaxDocOK).
    Private Class RepeatedSend
        Implements IEETProcess
        ''' <summary>
        ''' Sends counts calls to SendTaxDocSingle; Stored collects each status passed to
        ''' UpdateEETStatusInDB.
        ''' </summary>
        Public Sends As Integer
        Public Stored As New List(Of EET_SendStatus)

        Function SendTaxDocSingle(DOCInfo As EETSendRequest, Optional ForceEETDisabled As Boolean = False) As EETSendResponse Implements IEETProcess.SendTaxDocSingle
            Sends += 1
            ' Call 1 returns CertOK with an empty FIK, and every later call returns TaxDocOK with
            ' "FIK".
            Return New EETSendResponse With {.StatusCode = If(Sends = 1, EET_SendStatus.CertOK, EET_SendStatus.TaxDocOK), .EETEnabled = True, .BKP = "BKP", .PKP = "PKP", .FIK = If(Sends = 1, "", "FIK")}
        End Function
        Sub UpdateEETStatusInDB(EETResponse As EETSendResponse) Implements IEETProcess.UpdateEETStatusInDB
            Stored.Add(EETResponse.StatusCode)
        End Sub

        ReadOnly Property GetEETTaxDocDisabled(DocInfo As EETSendRequest) As Boolean Implements IEETProcess.GetEETTaxDocDisabled
            Get
                Return False
            End Get
        End Property
        ReadOnly Property GetEETSwitchEnabled(DocInfo As EETSendRequest) As Boolean Implements IEETProcess.GetEETSwitchEnabled
            Get
                Return True
            End Get
        End Property
        Function VerifyConnectionWithUI(cert As Byte(), certPass As String, EET_IDProvoz As Integer, JePlatce As Boolean, EET_IDPokl As String, DIC As String) As String Implements IEETProcess.VerifyConnectionWithUI
            Return ""
        End Function
        Function EET_ErrorCode_Resolver(nID As Integer) As String Implements IEETProcess.EET_ErrorCode_Resolver
            Return ""
        End Function
        Function GetDebugCert() As Byte() Implements IEETProcess.GetDebugCert
            Return Nothing
        End Function
        Sub EETFileLogger(DocID As Integer, Funkce As String, Krok As String, Text As String) Implements IEETProcess.EETFileLogger
        End Sub
    End Class

    <Fact>
    Public Sub RepeatedSendReturnsAndStoresTheRepeatsResponse()
        ' The configuration flag and the session user are saved here and restored in Finally, so
        ' other tests see them unchanged.
        Dim WasLoaded As Boolean = ConfigurationRepository.Loaded
        Dim PreviousUser As SessionUser = Session.Info.User
        Dim EET As New RepeatedSend
        ConfigurationRepository.Loaded = True
        Try
            Session.Info.User = New SessionUser(1, 1, -1, "admin", "", True, "", 0, 0, AuthorizeMethods.UserPassword, InterfaceTypes.Server)
            EETSettings.O.EETAppActive = True
            ' Points the base class at this fake; Finally injects Nothing again.
            EETProcessBase.InjectUI(EET)

            ' The asserts need two sends, the repeat's FIK in the result, and only TaxDocOK
            ' stored, so the first response is never written.
            Dim Response = New EETProcessBase().SendTaxDocSingleBase(New EETSendRequest With {.IDDoc = 1}, False, False)

            Assert.Equal(2, EET.Sends)
            Assert.Equal("FIK", Response.FIK)
            Assert.Equal({EET_SendStatus.TaxDocOK}, EET.Stored.ToArray)
        Finally
            EETProcessBase.InjectUI(Nothing)
            ConfigurationRepository.ResetToDefault(False)
            ConfigurationRepository.Loaded = WasLoaded
            Session.Info.User = PreviousUser
        End Try
    End Sub

End Class
