' Edits or creates one connection profile in Current.ServerSettings.IxlezaConnections, keyed by a
' GUID string. A profile covers a data database, a files database, DMS and PDF folders, pool and
' print-retry values, and optional TLS tunnels with certificate files. The constructor stores the
' key and mode, then Nacist fills the controls, sets ifrmLoaded and calls SetTlacitka, which
' enables the files-DB controls and forces ports from the check boxes. OK runs ValidateForm and
' then Ulozit, which builds a new profile object and, in edit mode, stops and removes the old
' entry before adding it. The test button validates, optionally starts local tunnels, opens a
' SqlClient and an ADO connection to each database, reports four results and then tears everything
' down.
Imports Ixleza.ERP

Namespace Core.Forms.Settings
Public Class frmSQLConEdit


#Region "Private fields"
  ''' <summary>
  ''' True for a new profile: Nacist leaves the controls at their designer values, Ulozit adds
  ''' without a prior Remove, and SetTlacitka falls back to port 1433 instead of reading the stored
  ''' profile.
  ''' </summary>
  Private iAddNewMode As Boolean = False
  ''' <summary>
  ''' Key of the profile being edited; in edit mode every lookup in Nacist and SetTlacitka uses it,
  ''' so it must name an existing entry. Ulozit does not read this field but takes the key back from
  ''' txtGUID, trimmed and upper-cased.
  ''' </summary>
  Private iGuidIdentifikator As String = ""

  ''' <summary>
  ''' Guard for SetTlacitka. Nacist sets check boxes, which raises their CheckedChanged handlers
  ''' before the other controls hold loaded values; while this is False, SetTlacitka returns at
  ''' once, so ports are not overwritten mid-load.
  ''' </summary>
  Private ifrmLoaded As Boolean = False
#End Region

#Region "Constructor"
  ''' <summary>
  ''' Nacist runs inside the constructor, so the controls are already filled before the caller shows
  ''' the form.
  ''' </summary>
  Public Sub New(ByVal _GUID As String, ByVal _AddNewMode As Boolean)

    InitializeComponent()

    iGuidIdentifikator = _GUID
    iAddNewMode = _AddNewMode

    Call Nacist()

    txtNazev.Focus()

  End Sub
#End Region

#Region "Private methods"
  ''' <summary>
  ''' Copies the stored profile into the controls in edit mode. In add mode only the same-DB box is
  ''' set, and every other control keeps its designer value. It ends by opening the ifrmLoaded guard
  ''' and applying SetTlacitka once.
  ''' </summary>
  Private Sub Nacist()

    Me.txtGUID.Text = iGuidIdentifikator

    ' Edit mode needs a profile under iGuidIdentifikator. Each field is read through a fresh
    ' IxlezaConnectionByKey lookup.
    If iAddNewMode = False Then
      Me.txtNazev.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).Nazev
      ' 1. Data DB
      Me.txtSQLServer.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLServer
      Me.nmSQLPort.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLPort
      Me.txtDatabase.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLDatabase
      Me.txtLogin.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLUser
      Me.txtHeslo.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLPass
      Me.chkNeaktivni.Checked = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).Neaktivni

      ' 2. Files DB
      Me.txtSQLFilesServer.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLFilesServer
      Me.nmSQLFilesPort.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLFilesPort
      Me.txtFilesDatabase.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLFilesDatabase
      Me.txtFilesLogin.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLFilesUser
      Me.txtFilesHeslo.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLFilesPass

      ' Setting this box raises chkFilesDBsameasDataDB_CheckedChanged, but SetTlacitka does
      ' nothing yet because ifrmLoaded is still False.
      Me.chkFilesDBsameasDataDB.Checked = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLFilesSameasDataDB

      ' DMS
      Me.txtDMSFolder.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).DMSFolder
      Me.chkDMSAutorun.Checked = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).DMSAttachmentRun

      ' TISK PDF
      Me.txtPDFFolder.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).PDFFolder
      Me.txtPDFParams.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).PDFParameters

      Me.nmPoolMaxSize.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLPoolMaximumSize
      Me.nmOpakovaniTisku.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).PrintRepeatCount
      Me.nmOpakovaniTiskuProdleva.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).PrintRepeatSleepTime

      ' Same here: without the guard, checking this box would run the port rules of SetTlacitka
      ' before the remaining fields were filled.
      Me.chkSQLUseIxlezaSSL.Checked = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLUseIxlezaSSL
      Me.txtSQLCertFile.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLCertFile

      Me.chkSQLFilesUseIxlezaSSL.Checked = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLFilesUseIxlezaSSL
      Me.txtSQLFilesCertFile.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLFilesCertFile

      Me.nmTopSelect.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).TopSelect

    Else
      ' Data a files budou sdílet stejnou databází implicitne
      Me.chkFilesDBsameasDataDB.Checked = True
    End If

    ' Opened only after every control is filled. The following SetTlacitka then applies port rules
    ' to the loaded values. For example, a stored SQLPort of 1433 with SQLUseIxlezaSSL True is
    ' shown as 51433.
    ifrmLoaded = True

    Call SetTlacitka()

  End Sub

  ''' <summary>
  ''' Builds a fresh profile object from the controls rather than changing the stored one. Every
  ''' text value is trimmed except PDFParameters. Must run only after ValidateForm has passed.
  ''' </summary>
  Private Sub Ulozit()
    Dim nc = New IXLEZA._7.VirtualPrinterMulti.Core.Settings.IxlezaConnection
    nc.Nazev = Trim(Me.txtNazev.Text)
    ' The key used for the lookups, Remove and Add below is the trimmed, upper-cased text; for
    ' example " ab12 " becomes "AB12".
    nc.GUID = Trim(Me.txtGUID.Text).ToUpper
    ' 1. Data DB
    nc.SQLServer = Trim(Me.txtSQLServer.Text)
    nc.SQLPort = Me.nmSQLPort.Value
    nc.SQLDatabase = Trim(Me.txtDatabase.Text)
    nc.SQLUser = Trim(Me.txtLogin.Text)
    nc.SQLPass = Trim(Me.txtHeslo.Text)
    nc.SQLUseIxlezaSSL = Me.chkSQLUseIxlezaSSL.Checked
    nc.SQLCertFile = Trim(Me.txtSQLCertFile.Text)
    nc.Neaktivni = chkNeaktivni.Checked

    ' 2. Files DB
    If chkFilesDBsameasDataDB.Checked Then
      nc.SQLFilesServer = Trim(Me.txtSQLServer.Text)
      nc.SQLFilesPort = Me.nmSQLPort.Value
      nc.SQLFilesDatabase = Trim(Me.txtDatabase.Text)
      nc.SQLFilesUser = Trim(Me.txtLogin.Text)
      nc.SQLFilesPass = Trim(Me.txtHeslo.Text)
      nc.SQLFilesUseIxlezaSSL = Me.chkSQLUseIxlezaSSL.Checked
      nc.SQLFilesCertFile = Trim(Me.txtSQLCertFile.Text)
    Else
      nc.SQLFilesServer = Trim(Me.txtSQLFilesServer.Text)
      nc.SQLFilesPort = Me.nmSQLFilesPort.Value
      nc.SQLFilesDatabase = Trim(Me.txtFilesDatabase.Text)
      nc.SQLFilesUser = Trim(Me.txtFilesLogin.Text)
      nc.SQLFilesPass = Trim(Me.txtFilesHeslo.Text)
      nc.SQLFilesUseIxlezaSSL = Me.chkSQLFilesUseIxlezaSSL.Checked
      nc.SQLFilesCertFile = Trim(Me.txtSQLFilesCertFile.Text)
    End If
    nc.SQLFilesSameasDataDB = Me.chkFilesDBsameasDataDB.Checked

    ' DMS
    nc.DMSFolder = Trim(Me.txtDMSFolder.Text)
    nc.DMSAttachmentRun = Me.chkDMSAutorun.Checked

    ' TISK PDF
    nc.PDFFolder = Trim(Me.txtPDFFolder.Text)
    ' Unlike the other text fields this value is stored untrimmed.
    nc.PDFParameters = Me.txtPDFParams.Text

    nc.SQLPoolMaximumSize = Me.nmPoolMaxSize.Value
    nc.PrintRepeatCount = Me.nmOpakovaniTisku.Value
    nc.PrintRepeatSleepTime = Me.nmOpakovaniTiskuProdleva.Value

    nc.TopSelect = Me.nmTopSelect.Value

    ' The new object nc carries no tunnels. The old entry's tunnels are stopped while it can still
    ' be reached by key, since after Remove nothing here can find them to stop them.
    If Not iAddNewMode Then
      If Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(nc.GUID).SSLTunnel IsNot Nothing Then
        Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(nc.GUID).SSLTunnel.Stop()
      End If
      If Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(nc.GUID).SSLTunnelFiles IsNot Nothing Then
        Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(nc.GUID).SSLTunnelFiles.Stop()
      End If

      ' Remove comes before Add, so Add receives a key that is no longer in the collection.
      Call Current.ServerSettings.IxlezaConnections.Remove(nc.GUID)
    End If

    ' In add mode this is the only collection call, with no Remove before it.
    Call Current.ServerSettings.IxlezaConnections.Add(nc)

  End Sub

  Private Sub btnTestSQL_Click(sender As System.Object, e As System.EventArgs) Handles btnTestSQL.Click

    If ValidateForm() Then
      Dim SSLData As IXLEZA.SSLTunnel.Core.SSLTunnel = Nothing
      Dim SSLFiles As IXLEZA.SSLTunnel.Core.SSLTunnel = Nothing

      Dim listener As Net.Sockets.Socket = Nothing
      Dim listenerFiles As Net.Sockets.Socket = Nothing

      ' The -1 ports are placeholders; every branch that reaches the connection code below
      ' overwrites all four endpoint variables.
      Dim sDataSQLServer = ""
      Dim iDataSQLPort = -1
      Dim sFilesSQLServer = ""
      Dim iFilesSQLPort = -1

      ' Same-DB: a single tunnel, when enabled, serves both databases, and the files endpoint is
      ' set equal to the data endpoint.
      If chkFilesDBsameasDataDB.Checked Then
        ' Files DB = Data DB
        If chkSQLUseIxlezaSSL.Checked Then
          ' The path is resolved against the application directory; Path.Combine returns the
          ' second argument unchanged when it is already rooted, so an absolute path also works.
          Dim certFilePath As String = IO.Path.Combine(My.Application.Info.DirectoryPath, txtSQLCertFile.Text)

          ' Validation here and the certificate load in the tunnel constructor both pass the same
          ' HWUniqueID("VP") value with the file path.
          Dim validationInfo = IXLEZA.SSLTunnel.Core.Certificates.ValidateCertificateFile(certFilePath, IXLEZA.SSLTunnel.Win.HWID.HWUniqueID("VP"))
          Dim certValid As Boolean = (validationInfo.Status = IXLEZA.SSLTunnel.Core.Certificates.ValidateCertificateStatus.Success)
          If Not certValid Then
            MsgBox("Soubor s certifikátem se nepodařilo načíst!", vbOKOnly Or vbCritical)
            Exit Sub
          End If

          Dim settings As IXLEZA.SSLTunnel.Win.App.AppSettings = IXLEZA.SSLTunnel.Win.App.GetSettingsFromAppConfig()
          ' The tunnel targets the typed server and port. Its local port, PID check and debug flag
          ' come from the app-config settings, and the TLS version is fixed at 1.2.
          SSLData = New IXLEZA.SSLTunnel.Core.SSLTunnel("VP", "VP_SSL_Log", txtSQLServer.Text, nmSQLPort.Value, IXLEZA.SSLTunnel.Core.Certificates.GetX509CertificateFromCryptedFile(certFilePath, IXLEZA.SSLTunnel.Win.HWID.HWUniqueID("VP")), settings.VerifyPID, settings.LocalPort, settings.Debug, IXLEZA.SSLTunnel.Core.SSLTunnel.OSType.WINDOWS, IXLEZA.SSLTunnel.Core.SSLTunnel.TlsVersions.TLS12)
          Dim resultCode As IXLEZA.SSLTunnel.Core.SSLTunnel.InitResponse = SSLData.Init()

          If resultCode.Started = False Then
            MsgBox("Nepodařilo se inicializovat Ixleza SSL Tunnel. Chyba : " & resultCode.ErrorText, vbOKOnly Or vbCritical)
            Exit Sub
          Else
            sDataSQLServer = "127.0.0.1"
            iDataSQLPort = resultCode.LocalListenerPort
            sFilesSQLServer = "127.0.0.1"
            iFilesSQLPort = resultCode.LocalListenerPort
            listener = resultCode.Listener
          End If
        Else
          sDataSQLServer = txtSQLServer.Text
          iDataSQLPort = nmSQLPort.Value
          sFilesSQLServer = txtSQLFilesServer.Text
          iFilesSQLPort = nmSQLFilesPort.Value
        End If

      Else
        ' Files DB <> Data DB
        Dim settings As IXLEZA.SSLTunnel.Win.App.AppSettings = IXLEZA.SSLTunnel.Win.App.GetSettingsFromAppConfig()

        If chkSQLUseIxlezaSSL.Checked Then
          Dim certFilePath As String = IO.Path.Combine(My.Application.Info.DirectoryPath, txtSQLCertFile.Text)

          Dim validationInfo = IXLEZA.SSLTunnel.Core.Certificates.ValidateCertificateFile(certFilePath, IXLEZA.SSLTunnel.Win.HWID.HWUniqueID("VP"))
          Dim certValid As Boolean = (validationInfo.Status = IXLEZA.SSLTunnel.Core.Certificates.ValidateCertificateStatus.Success)
          If Not certValid Then
            MsgBox("Soubor s certifikátem pro Data DB se nepodařilo načíst!", vbOKOnly Or vbCritical)
            Exit Sub
          End If

          SSLData = New IXLEZA.SSLTunnel.Core.SSLTunnel("VP", "VP_SSL_Log", txtSQLServer.Text, nmSQLPort.Value, IXLEZA.SSLTunnel.Core.Certificates.GetX509CertificateFromCryptedFile(certFilePath, IXLEZA.SSLTunnel.Win.HWID.HWUniqueID("VP")), settings.VerifyPID, settings.LocalPort, settings.Debug, IXLEZA.SSLTunnel.Core.SSLTunnel.OSType.WINDOWS, IXLEZA.SSLTunnel.Core.SSLTunnel.TlsVersions.TLS12)
          Dim resultCode As IXLEZA.SSLTunnel.Core.SSLTunnel.InitResponse = SSLData.Init()

          If resultCode.Started = False Then
            MsgBox("Nepodařilo se inicializovat Ixleza SSL Tunnel pro Data DB. Chyba : " & resultCode.ErrorText, vbOKOnly Or vbCritical)
            Exit Sub
          Else
            sDataSQLServer = "127.0.0.1"
            iDataSQLPort = resultCode.LocalListenerPort
            listener = resultCode.Listener
          End If
        Else
          sDataSQLServer = txtSQLServer.Text
          iDataSQLPort = nmSQLPort.Value
        End If

        ' The files endpoint is chosen independently of the data endpoint, so one database can use
        ' a tunnel while the other connects directly.
        If chkSQLFilesUseIxlezaSSL.Checked Then
          Dim certFilePath As String = IO.Path.Combine(My.Application.Info.DirectoryPath, txtSQLFilesCertFile.Text)

          Dim validationInfo = IXLEZA.SSLTunnel.Core.Certificates.ValidateCertificateFile(certFilePath, IXLEZA.SSLTunnel.Win.HWID.HWUniqueID("VP"))
          Dim certValid As Boolean = (validationInfo.Status = IXLEZA.SSLTunnel.Core.Certificates.ValidateCertificateStatus.Success)
          If Not certValid Then
            MsgBox("Soubor s certifikátem pro File DB se nepodařilo načíst!", vbOKOnly Or vbCritical)
            Exit Sub
          End If

          ' Uses settings.LocalPort2 where the data tunnel uses LocalPort, so the two tunnels can
          ' be configured to listen side by side.
          SSLFiles = New IXLEZA.SSLTunnel.Core.SSLTunnel("VP", "VP_SSL_Log", txtSQLFilesServer.Text, nmSQLFilesPort.Value, IXLEZA.SSLTunnel.Core.Certificates.GetX509CertificateFromCryptedFile(certFilePath, IXLEZA.SSLTunnel.Win.HWID.HWUniqueID("VP")), settings.VerifyPID, settings.LocalPort2, settings.Debug, IXLEZA.SSLTunnel.Core.SSLTunnel.OSType.WINDOWS, IXLEZA.SSLTunnel.Core.SSLTunnel.TlsVersions.TLS12)
          Dim resultCode As IXLEZA.SSLTunnel.Core.SSLTunnel.InitResponse = SSLFiles.Init()

          If resultCode.Started = False Then
            MsgBox("Nepodařilo se inicializovat Ixleza SSL Tunnel. Chyba : " & resultCode.ErrorText, vbOKOnly Or vbCritical)
            Exit Sub
          Else
            sFilesSQLServer = "127.0.0.1"
            iFilesSQLPort = resultCode.LocalListenerPort
            listenerFiles = resultCode.Listener
          End If
        Else
          sFilesSQLServer = txtSQLFilesServer.Text
          iFilesSQLPort = nmSQLFilesPort.Value
        End If
      End If

      ' Each database is tested through both SqlClient and ADODB, and the report shows each driver
      ' separately.
      Dim cnnDataDB = New SqlClient.SqlConnection
      Dim cnnDataDBADO = New ADODB.Connection

      Dim cnnFilesDB = New SqlClient.SqlConnection
      Dim cnnFilesDBADO = New ADODB.Connection

      ' A 3-second ADO connect timeout, matching "Connect Timeout=3" in the SqlClient strings, so
      ' an unreachable server fails quickly. It is set through the _Connection interface cast.
      CType(cnnDataDBADO, ADODB._Connection).ConnectionTimeout = 3
      CType(cnnFilesDBADO, ADODB._Connection).ConnectionTimeout = 3

      ' Host and port are joined with a comma: host "srv1" and port 1433 give "server=srv1,1433".
      ' The pool limit comes from nmPoolMaxSize, so 100 gives "Max Pool Size=100".
      cnnDataDB.ConnectionString = "server=" & sDataSQLServer & "," & iDataSQLPort & ";" & "Database=" & txtDatabase.Text & ";User ID=" & txtLogin.Text & ";" & "password=" & txtHeslo.Text & ";" & "Pooling=true;" & "Min Pool Size=0;" & "Max Pool Size=" & Me.nmPoolMaxSize.Value & ";" & "Connect Timeout=3"
      ' The SQLOLEDB string carries no password; the login and password are passed as separate
      ' arguments to Open below.
      Dim cnnStringADODataDB As String = "Provider=SQLOLEDB.1;" & "Persist Security Info=False;" & "User ID=Administrator;" & "Initial Catalog=" & txtDatabase.Text & ";" & "Data Source=" & sDataSQLServer & "," & iDataSQLPort & ";" & "Pooling=False"

      Dim loginADODataDB As String = txtLogin.Text
      Dim hesloADODataDB As String = txtHeslo.Text

      Dim cnnStringADOFilesDB As String = ""
      Dim loginADOFilesDB As String = ""
      Dim hesloADOFilesDB As String = ""
      ' With the same-DB box checked, the files strings repeat the data strings with the data
      ' endpoint, so two separate connections are opened to the same database.
      If chkFilesDBsameasDataDB.Checked Then
        cnnFilesDB.ConnectionString = "server=" & sDataSQLServer & "," & iDataSQLPort & ";" & "Database=" & txtDatabase.Text & ";User ID=" & txtLogin.Text & ";" & "password=" & txtHeslo.Text & ";" & "Pooling=true;" & "Min Pool Size=0;" & "Max Pool Size=" & Me.nmPoolMaxSize.Value & ";" & "Connect Timeout=3"
        cnnStringADOFilesDB = "Provider=SQLOLEDB.1;" & "Persist Security Info=False;" & "User ID=Administrator;" & "Initial Catalog=" & txtDatabase.Text & ";" & "Data Source=" & sDataSQLServer & "," & iDataSQLPort & ";" & "Pooling=False"
        loginADOFilesDB = txtLogin.Text
        hesloADOFilesDB = txtHeslo.Text
      Else
        cnnFilesDB.ConnectionString = "server=" & sFilesSQLServer & "," & iFilesSQLPort & ";" & "Database=" & txtFilesDatabase.Text & ";User ID=" & txtFilesLogin.Text & ";" & "password=" & txtFilesHeslo.Text & ";" & "Pooling=true;" & "Min Pool Size=0;" & "Max Pool Size=" & Me.nmPoolMaxSize.Value & ";" & "Connect Timeout=3"
        cnnStringADOFilesDB = "Provider=SQLOLEDB.1;" & "Persist Security Info=False;" & "User ID=Administrator;" & "Initial Catalog=" & txtFilesDatabase.Text & ";" & "Data Source=" & sFilesSQLServer & "," & iFilesSQLPort & ";" & "Pooling=False"
        loginADOFilesDB = txtFilesLogin.Text
        hesloADOFilesDB = txtFilesHeslo.Text
      End If

      Dim result_DATA_SQL As Boolean = False
      Dim result_FILES_SQL As Boolean = False
      Dim result_DATA_ADO As Boolean = False
      Dim result_FILES_ADO As Boolean = False

      ' Each open has its own Try, so one failure does not skip the remaining tests. Any
      ' exception, or a state other than open, counts as a failure.
      Try
        cnnDataDB.Open()
        If cnnDataDB.State = ConnectionState.Open Then
          result_DATA_SQL = True
        Else
          result_DATA_SQL = False
        End If

      Catch ex As Exception
        result_DATA_SQL = False
      End Try

      Try
        cnnFilesDB.Open()
        If cnnFilesDB.State = ConnectionState.Open Then
          result_FILES_SQL = True
        Else
          result_FILES_SQL = False
        End If

      Catch ex As Exception
        result_FILES_SQL = False
      End Try

      ' ADO Open takes the connection string and the user and password as separate arguments.
      Try
        cnnDataDBADO.Open(cnnStringADODataDB, loginADODataDB, hesloADODataDB)
        If cnnDataDBADO.State = ADODB.ObjectStateEnum.adStateOpen Then
          result_DATA_ADO = True
        Else
          result_DATA_ADO = False
        End If

      Catch ex As Exception
        result_DATA_ADO = False
      End Try

      Try
        cnnFilesDBADO.Open(cnnStringADOFilesDB, loginADOFilesDB, hesloADOFilesDB)
        If cnnFilesDBADO.State = ADODB.ObjectStateEnum.adStateOpen Then
          result_FILES_ADO = True
        Else
          result_FILES_ADO = False
        End If

      Catch ex As Exception
        result_FILES_ADO = False
      End Try

      ' Four lines in fixed order: data SqlClient, data ADO, files SqlClient, files ADO. IIf picks
      ' the success or failure text for each line.
      Dim strHlaska = ""
      strHlaska = strHlaska & "Test spojení .NET (DATA) : " & IIf(result_DATA_SQL, "OK", "Neúspěšné") & vbNewLine
      strHlaska = strHlaska & "Test spojení ADO DB (DATA) : " & IIf(result_DATA_ADO, "OK", "Neúspěšné") & vbNewLine
      strHlaska = strHlaska & "Test spojení .NET (FILES) : " & IIf(result_FILES_SQL, "OK", "Neúspěšné") & vbNewLine
      strHlaska = strHlaska & "Test spojení ADO DB (FILES) : " & IIf(result_FILES_ADO, "OK", "Neúspěšné")

      MsgBox(strHlaska, MsgBoxStyle.Information, "Test spojení SQL")

      ' The test connections are closed, and the tunnels stopped and their listener sockets
      ' disposed, only after the user closes the result box, so the connections stay reachable
      ' while it is shown.
      cnnDataDB.Close()
      cnnFilesDB.Close()
      ' The ADO connections are closed only when open, because closing a closed ADODB connection
      ' raises an error. The SqlClient Close calls above are harmless on an unopened connection.
      If cnnDataDBADO.State = ADODB.ObjectStateEnum.adStateOpen Then cnnDataDBADO.Close()
      If cnnFilesDBADO.State = ADODB.ObjectStateEnum.adStateOpen Then cnnFilesDBADO.Close()
      If SSLData IsNot Nothing Then
        SSLData.Stop()
      End If
      If SSLFiles IsNot Nothing Then
        SSLFiles.Stop()
      End If
      ' The listener sockets returned in InitResponse are disposed after the tunnels that used
      ' them have stopped.
      If listener IsNot Nothing Then
        listener.Dispose()
      End If
      If listenerFiles IsNot Nothing Then
        listenerFiles.Dispose()
      End If

    End If

  End Sub
#End Region

#Region "Private methods - form events"
  ''' <summary>
  ''' If validation fails, the dialog stays open showing ValidateForm's message. Otherwise the
  ''' profile is saved before DialogResult is set to OK and the form closes.
  ''' </summary>
  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

    If ValidateForm() Then
      Call Ulozit()
      Me.DialogResult = System.Windows.Forms.DialogResult.OK
      Me.Close()
    End If

  End Sub

  ''' <summary>
  ''' Checks run in a fixed order, and only the first failure is shown before returning False.
  ''' Passwords are never required. Files-DB fields are checked only when the same-DB box is off.
  ''' </summary>
  Private Function ValidateForm() As Boolean

    If Trim(Me.txtNazev.Text) = "" Then
      MsgBox("Nezadali jste název připojení!", MsgBoxStyle.Critical)
      Return False
    End If

    If Trim(Me.txtSQLServer.Text) = "" Then
      MsgBox("Nezadali jste název SQL serveru (DATA) !", MsgBoxStyle.Critical)
      Return False
    End If

    If Trim(Me.txtDatabase.Text) = "" Then
      MsgBox("Nezadali jste název SQL databáze (DATA) !", MsgBoxStyle.Critical)
      Return False
    End If

    If Trim(Me.txtLogin.Text) = "" Then
      MsgBox("Nezadali jste jméno SQL uživatele (DATA) !", MsgBoxStyle.Critical)
      Return False
    End If

    ' For a certificate, only the file's presence is checked here; its content is validated only
    ' by the test button, not on OK.
    If chkSQLUseIxlezaSSL.Checked Then
      If txtSQLCertFile.Text.Trim.Length > 0 Then
        Dim certFilePath As String = System.IO.Path.Combine(My.Application.Info.DirectoryPath, txtSQLCertFile.Text)
        If Not System.IO.File.Exists(certFilePath) Then
          MsgBox("Soubor certifikátu pro DB SQL nebyl nalezen!", MsgBoxStyle.Critical)
          Return False
        End If
      Else
        MsgBox("Vyberte SSL certifikát pro DB SQL!", MsgBoxStyle.Critical)
        Return False
      End If

    End If

    If chkFilesDBsameasDataDB.Checked = False Then
      If Trim(Me.txtSQLFilesServer.Text) = "" Then
        MsgBox("Nezadali jste název SQL serveru (FILES) !", MsgBoxStyle.Critical)
        Return False
      End If

      If Trim(Me.txtFilesDatabase.Text) = "" Then
        MsgBox("Nezadali jste název SQL databáze (FILES) !", MsgBoxStyle.Critical)
        Return False
      End If

      If Trim(Me.txtFilesLogin.Text) = "" Then
        MsgBox("Nezadali jste jméno SQL uživatele (FILES) !", MsgBoxStyle.Critical)
        Return False
      End If

      If chkSQLFilesUseIxlezaSSL.Checked Then
        If txtSQLFilesCertFile.Text.Trim.Length > 0 Then
          Dim certFilePath As String = System.IO.Path.Combine(My.Application.Info.DirectoryPath, txtSQLFilesCertFile.Text)
          If Not System.IO.File.Exists(certFilePath) Then
            MsgBox("Soubor certifikátu pro Files SQL nebyl nalezen!", MsgBoxStyle.Critical)
            Return False
          End If
        Else
          MsgBox("Vyberte SSL certifikát pro Files SQL!", MsgBoxStyle.Critical)
          Return False
        End If
      End If
    End If

    Return True
  End Function

  ''' <summary>
  ''' Nothing is written to the settings collection, so the stored profile stays as it was.
  ''' </summary>
  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Close()

  End Sub

  Private Sub chkFilesDBsameasDataDB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFilesDBsameasDataDB.CheckedChanged
    Call SetTlacitka()
  End Sub

  ''' <summary>
  ''' Does nothing until ifrmLoaded is True. With the same-DB box checked, it disables the files
  ''' controls and files SSL box and sets both ports from the data SSL box. Otherwise it enables
  ''' them and each SSL box governs only its own port.
  ''' </summary>
  Private Sub SetTlacitka()

    If ifrmLoaded Then
      If chkFilesDBsameasDataDB.Checked Then
        Me.txtSQLFilesServer.Enabled = False
        Me.nmSQLFilesPort.Enabled = False
        Me.txtFilesDatabase.Enabled = False
        Me.txtFilesLogin.Enabled = False
        Me.txtFilesHeslo.Enabled = False

        ' A checked Ixleza SSL box always forces the port to 51433. Clearing the box resets the
        ' port to the stored profile port in edit mode, or 1433 in add mode, so a port typed by
        ' hand is lost.
        If chkSQLUseIxlezaSSL.Checked Then
          txtSQLCertFile.Enabled = True
          nmSQLPort.Value = 51433
          nmSQLFilesPort.Value = 51433
        Else
          txtSQLCertFile.Enabled = False
          If Not iAddNewMode Then
            nmSQLPort.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLPort
            ' In same-DB edit mode the files port is set from the stored SQLPort, not
            ' SQLFilesPort, so it mirrors the data port.
            nmSQLFilesPort.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLPort
          Else
            nmSQLPort.Value = 1433
            nmSQLFilesPort.Value = 1433
          End If
        End If

        ' The files SSL box is disabled but keeps its checked state; Ulozit ignores it here and
        ' copies the data SSL flag instead.
        chkSQLFilesUseIxlezaSSL.Enabled = False
        txtSQLFilesCertFile.Enabled = False

      Else
        Me.txtSQLFilesServer.Enabled = True
        Me.nmSQLFilesPort.Enabled = True
        Me.txtFilesDatabase.Enabled = True
        Me.txtFilesLogin.Enabled = True
        Me.txtFilesHeslo.Enabled = True

        chkSQLFilesUseIxlezaSSL.Enabled = True
        txtSQLFilesCertFile.Enabled = True

        ' This is the same port rule as above, applied to the data port only. For example,
        ' clearing the box in add mode sets nmSQLPort to 1433.
        If chkSQLUseIxlezaSSL.Checked Then
          txtSQLCertFile.Enabled = True
          nmSQLPort.Value = 51433
        Else
          txtSQLCertFile.Enabled = False
          If Not iAddNewMode Then
            nmSQLPort.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLPort
          Else
            nmSQLPort.Value = 1433
          End If
        End If

        ' The files port follows its own SSL box. In edit mode, clearing the box restores the
        ' stored SQLFilesPort.
        If chkSQLFilesUseIxlezaSSL.Checked Then
          txtSQLFilesCertFile.Enabled = True
          nmSQLFilesPort.Value = 51433
        Else
          txtSQLFilesCertFile.Enabled = False
          If Not iAddNewMode Then
            nmSQLFilesPort.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLFilesPort
          Else
            nmSQLFilesPort.Value = 1433
          End If
        End If

      End If
    End If

  End Sub

  ''' <summary>
  ''' For the "SelectFolder" button only, the chosen path replaces the text; cancelling the dialog
  ''' leaves it unchanged.
  ''' </summary>
  Private Sub txtDMSFolder_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtDMSFolder.EditorButtonClick
    Dim sButtonKey = e.Button.Key

    Select Case sButtonKey
      Case "SelectFolder"
        Dim oDialog = New FolderBrowserDialog()
        If oDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
          txtDMSFolder.Text = oDialog.SelectedPath
        End If
    End Select
  End Sub

  Private Sub chkSQLPooling_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Call SetTlacitka()
  End Sub

  Private Sub chkSQLUseIxlezaSSL_CheckedChanged(sender As Object, e As EventArgs) Handles chkSQLUseIxlezaSSL.CheckedChanged
    Call SetTlacitka()
  End Sub

  Private Sub chkSQLFilesUseIxlezaSSL_CheckedChanged(sender As Object, e As EventArgs) Handles chkSQLFilesUseIxlezaSSL.CheckedChanged
    Call SetTlacitka()
  End Sub


  ''' <summary>
  ''' The "Cert" button calls StoreCertificate. On Success the returned file name goes into the box,
  ''' and ValidateForm and the test later resolve it against the application directory. On Error its
  ''' text is shown, and any other status leaves the box unchanged.
  ''' </summary>
  Private Sub txtSQLCertFile_EditorButtonClick(sender As Object, e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtSQLCertFile.EditorButtonClick
    Dim sButtonKEy As String = e.Button.Key

    Select Case sButtonKEy
      Case "Cert"
        Dim response As IXLEZA.SSLTunnel.Win.Certificates.StoreCertificateResponse = IXLEZA.SSLTunnel.Win.Certificates.StoreCertificate("VP", "")
        If response.Status = IXLEZA.SSLTunnel.Win.Certificates.StoreCertificateStatus.Success Then
          txtSQLCertFile.Text = response.Filename
        ElseIf response.Status = IXLEZA.SSLTunnel.Win.Certificates.StoreCertificateStatus.[Error] Then
          MsgBox(response.ErrorText, MsgBoxStyle.Critical)
        End If
    End Select
  End Sub

  ''' <summary>
  ''' Same flow as the data certificate button, but it fills the files-DB certificate box.
  ''' </summary>
  Private Sub txtSQLFilesCertFile_EditorButtonClick(sender As Object, e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtSQLFilesCertFile.EditorButtonClick
    Dim sButtonKEy As String = e.Button.Key

    Select Case sButtonKEy
      Case "Cert"
        Dim response As IXLEZA.SSLTunnel.Win.Certificates.StoreCertificateResponse = IXLEZA.SSLTunnel.Win.Certificates.StoreCertificate("VP", "")
        If response.Status = IXLEZA.SSLTunnel.Win.Certificates.StoreCertificateStatus.Success Then
          txtSQLFilesCertFile.Text = response.Filename
        ElseIf response.Status = IXLEZA.SSLTunnel.Win.Certificates.StoreCertificateStatus.[Error] Then
          MsgBox(response.ErrorText, MsgBoxStyle.Critical)
        End If
    End Select
  End Sub

  ''' <summary>
  ''' Works like the DMS folder button: a path is written only when the dialog returns OK.
  ''' </summary>
  Private Sub txtPDFFolder_EditorButtonClick(sender As Object, e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtPDFFolder.EditorButtonClick
    Dim sButtonKey = e.Button.Key

    Select Case sButtonKey
      Case "SelectFolder"
        Dim oDialog = New FolderBrowserDialog()
        If oDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
          txtPDFFolder.Text = oDialog.SelectedPath
        End If
    End Select
  End Sub

  Private Sub txtPDFParams_ValueChanged(sender As Object, e As EventArgs) Handles txtPDFParams.ValueChanged

  End Sub

  ''' <summary>
  ''' The "Default" button replaces the text with [Shared].DefaultPDFToPrinterSettings; other button
  ''' keys are ignored.
  ''' </summary>
  Private Sub txtPDFParams_EditorButtonClick(sender As Object, e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtPDFParams.EditorButtonClick
    Dim sButtonKey = e.Button.Key

    Select Case sButtonKey
      Case "Default"
        txtPDFParams.Text = [Shared].DefaultPDFToPrinterSettings
    End Select
  End Sub

#End Region

End Class
End Namespace
