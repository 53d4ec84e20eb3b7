Namespace Core.Forms.Settings
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSQLConEdit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim EditorButton15 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Cert")
    Dim EditorButton16 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Cert")
    Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("SelectFolder")
    Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSQLConEdit))
    Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("SelectFolder")
    Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Default")
    Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
    Me.btnCancel = New Infragistics.Win.Misc.UltraButton
    Me.btnOK = New Infragistics.Win.Misc.UltraButton
    Me.btnTestSQL = New Infragistics.Win.Misc.UltraButton
    Me.chkNeaktivni = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Me.nmSQLPort = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Me.txtLogin = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
    Me.txtDatabase = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
    Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
    Me.txtSQLServer = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
    Me.txtGUID = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel
    Me.txtNazev = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel
    Me.txtHeslo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.txtSQLCertFile = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.chkSQLUseIxlezaSSL = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Me.GroupBox2 = New System.Windows.Forms.GroupBox
    Me.txtSQLFilesCertFile = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.chkSQLFilesUseIxlezaSSL = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Me.chkFilesDBsameasDataDB = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Me.txtSQLFilesServer = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
    Me.txtFilesHeslo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel
    Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel
    Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel
    Me.txtFilesDatabase = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel
    Me.txtFilesLogin = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.nmSQLFilesPort = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Me.UltraLabel17 = New Infragistics.Win.Misc.UltraLabel
    Me.nmPoolMaxSize = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel
    Me.txtDMSFolder = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel
    Me.chkDMSAutorun = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Me.GroupBox3 = New System.Windows.Forms.GroupBox
    Me.GroupBox5 = New System.Windows.Forms.GroupBox
    Me.GroupBox6 = New System.Windows.Forms.GroupBox
    Me.UltraLabel23 = New Infragistics.Win.Misc.UltraLabel
    Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel
    Me.nmTopSelect = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Me.nmOpakovaniTiskuProdleva = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Me.UltraLabel20 = New Infragistics.Win.Misc.UltraLabel
    Me.UltraLabel19 = New Infragistics.Win.Misc.UltraLabel
    Me.nmOpakovaniTisku = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Me.UltraLabel18 = New Infragistics.Win.Misc.UltraLabel
    Me.AxCaption1 = New AXCaption
    Me.GroupBox7 = New System.Windows.Forms.GroupBox
    Me.UltraLabel25 = New Infragistics.Win.Misc.UltraLabel
    Me.txtPDFFolder = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.UltraLabel24 = New Infragistics.Win.Misc.UltraLabel
    Me.txtPDFParams = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.UltraLabel21 = New Infragistics.Win.Misc.UltraLabel
    Me.UltraLabel22 = New Infragistics.Win.Misc.UltraLabel
    Me.Panel1.SuspendLayout()
    CType(Me.chkNeaktivni, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.nmSQLPort, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtLogin, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtSQLServer, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtGUID, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtNazev, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtHeslo, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox1.SuspendLayout()
    CType(Me.txtSQLCertFile, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkSQLUseIxlezaSSL, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox2.SuspendLayout()
    CType(Me.txtSQLFilesCertFile, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkSQLFilesUseIxlezaSSL, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkFilesDBsameasDataDB, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtSQLFilesServer, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtFilesHeslo, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtFilesDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtFilesLogin, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.nmSQLFilesPort, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.nmPoolMaxSize, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtDMSFolder, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkDMSAutorun, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox3.SuspendLayout()
    Me.GroupBox5.SuspendLayout()
    Me.GroupBox6.SuspendLayout()
    CType(Me.nmTopSelect, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.nmOpakovaniTiskuProdleva, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.nmOpakovaniTisku, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox7.SuspendLayout()
    CType(Me.txtPDFFolder, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtPDFParams, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.UltraLabel1)
    Me.Panel1.Controls.Add(Me.btnCancel)
    Me.Panel1.Controls.Add(Me.btnOK)
    Me.Panel1.Controls.Add(Me.btnTestSQL)
    Me.Panel1.Controls.Add(Me.chkNeaktivni)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Panel1.Location = New System.Drawing.Point(0, 633)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(872, 43)
    Me.Panel1.TabIndex = 6
    '
    'UltraLabel1
    '
    Appearance1.BackColor = System.Drawing.Color.DeepSkyBlue
    Appearance1.BackColor2 = System.Drawing.Color.SteelBlue
    Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
    Me.UltraLabel1.Appearance = Appearance1
    Me.UltraLabel1.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
    Me.UltraLabel1.Dock = System.Windows.Forms.DockStyle.Top
    Me.UltraLabel1.Location = New System.Drawing.Point(0, 0)
    Me.UltraLabel1.Name = "UltraLabel1"
    Me.UltraLabel1.Size = New System.Drawing.Size(872, 1)
    Me.UltraLabel1.TabIndex = 0
    Me.UltraLabel1.TextRenderingMode = Infragistics.Win.TextRenderingMode.GDI
    Me.UltraLabel1.UseFlatMode = Infragistics.Win.DefaultableBoolean.[False]
    Me.UltraLabel1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
    '
    'btnCancel
    '
    Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnCancel.Location = New System.Drawing.Point(780, 8)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(75, 23)
    Me.btnCancel.TabIndex = 27
    Me.btnCancel.Text = "Storno"
    '
    'btnOK
    '
    Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnOK.Location = New System.Drawing.Point(688, 8)
    Me.btnOK.Name = "btnOK"
    Me.btnOK.Size = New System.Drawing.Size(75, 23)
    Me.btnOK.TabIndex = 26
    Me.btnOK.Text = "OK"
    '
    'btnTestSQL
    '
    Me.btnTestSQL.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.btnTestSQL.Location = New System.Drawing.Point(86, 8)
    Me.btnTestSQL.Name = "btnTestSQL"
    Me.btnTestSQL.Size = New System.Drawing.Size(95, 23)
    Me.btnTestSQL.TabIndex = 25
    Me.btnTestSQL.Text = "Test spojení"
    '
    'chkNeaktivni
    '
    Me.chkNeaktivni.AutoSize = True
    Me.chkNeaktivni.Location = New System.Drawing.Point(12, 11)
    Me.chkNeaktivni.Name = "chkNeaktivni"
    Me.chkNeaktivni.Size = New System.Drawing.Size(68, 17)
    Me.chkNeaktivni.TabIndex = 24
    Me.chkNeaktivni.Text = "Neaktivní"
    '
    'nmSQLPort
    '
    Me.nmSQLPort.Location = New System.Drawing.Point(134, 46)
    Me.nmSQLPort.MaskInput = "nnnnn"
    Me.nmSQLPort.MaxValue = 65535
    Me.nmSQLPort.MinValue = 0
    Me.nmSQLPort.Name = "nmSQLPort"
    Me.nmSQLPort.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
    Me.nmSQLPort.Size = New System.Drawing.Size(75, 21)
    Me.nmSQLPort.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
    Me.nmSQLPort.TabIndex = 3
    Me.nmSQLPort.Value = 1433
    '
    'txtLogin
    '
    Me.txtLogin.Location = New System.Drawing.Point(134, 103)
    Me.txtLogin.Name = "txtLogin"
    Me.txtLogin.Size = New System.Drawing.Size(268, 21)
    Me.txtLogin.TabIndex = 5
    '
    'UltraLabel4
    '
    Me.UltraLabel4.AutoSize = True
    Me.UltraLabel4.Location = New System.Drawing.Point(15, 106)
    Me.UltraLabel4.Name = "UltraLabel4"
    Me.UltraLabel4.Size = New System.Drawing.Size(51, 14)
    Me.UltraLabel4.TabIndex = 17
    Me.UltraLabel4.Text = "Uživatel :"
    '
    'txtDatabase
    '
    Me.txtDatabase.Location = New System.Drawing.Point(134, 75)
    Me.txtDatabase.Name = "txtDatabase"
    Me.txtDatabase.Size = New System.Drawing.Size(268, 21)
    Me.txtDatabase.TabIndex = 4
    '
    'UltraLabel3
    '
    Me.UltraLabel3.AutoSize = True
    Me.UltraLabel3.Location = New System.Drawing.Point(15, 78)
    Me.UltraLabel3.Name = "UltraLabel3"
    Me.UltraLabel3.Size = New System.Drawing.Size(59, 14)
    Me.UltraLabel3.TabIndex = 15
    Me.UltraLabel3.Text = "Databáze :"
    '
    'UltraLabel2
    '
    Me.UltraLabel2.AutoSize = True
    Me.UltraLabel2.Location = New System.Drawing.Point(15, 50)
    Me.UltraLabel2.Name = "UltraLabel2"
    Me.UltraLabel2.Size = New System.Drawing.Size(82, 14)
    Me.UltraLabel2.TabIndex = 8
    Me.UltraLabel2.Text = "SQL TCP Port :"
    '
    'txtSQLServer
    '
    Me.txtSQLServer.Location = New System.Drawing.Point(134, 19)
    Me.txtSQLServer.Name = "txtSQLServer"
    Me.txtSQLServer.Size = New System.Drawing.Size(268, 21)
    Me.txtSQLServer.TabIndex = 2
    '
    'UltraLabel6
    '
    Me.UltraLabel6.AutoSize = True
    Me.UltraLabel6.Location = New System.Drawing.Point(15, 22)
    Me.UltraLabel6.Name = "UltraLabel6"
    Me.UltraLabel6.Size = New System.Drawing.Size(69, 14)
    Me.UltraLabel6.TabIndex = 9
    Me.UltraLabel6.Text = "SQL Server :"
    '
    'txtGUID
    '
    Me.txtGUID.Location = New System.Drawing.Point(134, 55)
    Me.txtGUID.Name = "txtGUID"
    Me.txtGUID.ReadOnly = True
    Me.txtGUID.Size = New System.Drawing.Size(268, 21)
    Me.txtGUID.TabIndex = 1
    Me.txtGUID.TabStop = False
    '
    'UltraLabel7
    '
    Me.UltraLabel7.AutoSize = True
    Me.UltraLabel7.Location = New System.Drawing.Point(15, 58)
    Me.UltraLabel7.Name = "UltraLabel7"
    Me.UltraLabel7.Size = New System.Drawing.Size(69, 14)
    Me.UltraLabel7.TabIndex = 10
    Me.UltraLabel7.Text = "Identifikátor :"
    '
    'txtNazev
    '
    Me.txtNazev.Location = New System.Drawing.Point(134, 27)
    Me.txtNazev.Name = "txtNazev"
    Me.txtNazev.Size = New System.Drawing.Size(268, 21)
    Me.txtNazev.TabIndex = 0
    '
    'UltraLabel8
    '
    Me.UltraLabel8.AutoSize = True
    Me.UltraLabel8.Location = New System.Drawing.Point(15, 30)
    Me.UltraLabel8.Name = "UltraLabel8"
    Me.UltraLabel8.Size = New System.Drawing.Size(42, 14)
    Me.UltraLabel8.TabIndex = 21
    Me.UltraLabel8.Text = "Název :"
    '
    'txtHeslo
    '
    Me.txtHeslo.Location = New System.Drawing.Point(134, 130)
    Me.txtHeslo.Name = "txtHeslo"
    Me.txtHeslo.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
    Me.txtHeslo.Size = New System.Drawing.Size(268, 21)
    Me.txtHeslo.TabIndex = 6
    '
    'UltraLabel9
    '
    Me.UltraLabel9.AutoSize = True
    Me.UltraLabel9.Location = New System.Drawing.Point(15, 133)
    Me.UltraLabel9.Name = "UltraLabel9"
    Me.UltraLabel9.Size = New System.Drawing.Size(39, 14)
    Me.UltraLabel9.TabIndex = 25
    Me.UltraLabel9.Text = "Heslo :"
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.txtSQLCertFile)
    Me.GroupBox1.Controls.Add(Me.chkSQLUseIxlezaSSL)
    Me.GroupBox1.Controls.Add(Me.txtSQLServer)
    Me.GroupBox1.Controls.Add(Me.UltraLabel6)
    Me.GroupBox1.Controls.Add(Me.txtHeslo)
    Me.GroupBox1.Controls.Add(Me.UltraLabel2)
    Me.GroupBox1.Controls.Add(Me.UltraLabel9)
    Me.GroupBox1.Controls.Add(Me.UltraLabel3)
    Me.GroupBox1.Controls.Add(Me.txtDatabase)
    Me.GroupBox1.Controls.Add(Me.UltraLabel4)
    Me.GroupBox1.Controls.Add(Me.txtLogin)
    Me.GroupBox1.Controls.Add(Me.nmSQLPort)
    Me.GroupBox1.Location = New System.Drawing.Point(10, 189)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(419, 193)
    Me.GroupBox1.TabIndex = 1
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Datová databáze"
    '
    'txtSQLCertFile
    '
    EditorButton15.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007Button
    EditorButton15.Key = "Cert"
    EditorButton15.Text = "Certifikát"
    Me.txtSQLCertFile.ButtonsRight.Add(EditorButton15)
    Me.txtSQLCertFile.Location = New System.Drawing.Point(215, 157)
    Me.txtSQLCertFile.Name = "txtSQLCertFile"
    Me.txtSQLCertFile.Size = New System.Drawing.Size(187, 21)
    Me.txtSQLCertFile.TabIndex = 8
    '
    'chkSQLUseIxlezaSSL
    '
    Me.chkSQLUseIxlezaSSL.Location = New System.Drawing.Point(134, 158)
    Me.chkSQLUseIxlezaSSL.Name = "chkSQLUseIxlezaSSL"
    Me.chkSQLUseIxlezaSSL.Size = New System.Drawing.Size(86, 20)
    Me.chkSQLUseIxlezaSSL.TabIndex = 7
    Me.chkSQLUseIxlezaSSL.Text = "Ixleza SSL "
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.txtSQLFilesCertFile)
    Me.GroupBox2.Controls.Add(Me.chkSQLFilesUseIxlezaSSL)
    Me.GroupBox2.Controls.Add(Me.chkFilesDBsameasDataDB)
    Me.GroupBox2.Controls.Add(Me.txtSQLFilesServer)
    Me.GroupBox2.Controls.Add(Me.UltraLabel5)
    Me.GroupBox2.Controls.Add(Me.txtFilesHeslo)
    Me.GroupBox2.Controls.Add(Me.UltraLabel10)
    Me.GroupBox2.Controls.Add(Me.UltraLabel11)
    Me.GroupBox2.Controls.Add(Me.UltraLabel12)
    Me.GroupBox2.Controls.Add(Me.txtFilesDatabase)
    Me.GroupBox2.Controls.Add(Me.UltraLabel13)
    Me.GroupBox2.Controls.Add(Me.txtFilesLogin)
    Me.GroupBox2.Controls.Add(Me.nmSQLFilesPort)
    Me.GroupBox2.Location = New System.Drawing.Point(10, 408)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(419, 214)
    Me.GroupBox2.TabIndex = 2
    Me.GroupBox2.TabStop = False
    Me.GroupBox2.Text = "Souborová databáze"
    '
    'txtSQLFilesCertFile
    '
    EditorButton16.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007Button
    EditorButton16.Key = "Cert"
    EditorButton16.Text = "Certifikát"
    Me.txtSQLFilesCertFile.ButtonsRight.Add(EditorButton16)
    Me.txtSQLFilesCertFile.Location = New System.Drawing.Point(215, 182)
    Me.txtSQLFilesCertFile.Name = "txtSQLFilesCertFile"
    Me.txtSQLFilesCertFile.Size = New System.Drawing.Size(187, 21)
    Me.txtSQLFilesCertFile.TabIndex = 16
    '
    'chkSQLFilesUseIxlezaSSL
    '
    Me.chkSQLFilesUseIxlezaSSL.Location = New System.Drawing.Point(134, 183)
    Me.chkSQLFilesUseIxlezaSSL.Name = "chkSQLFilesUseIxlezaSSL"
    Me.chkSQLFilesUseIxlezaSSL.Size = New System.Drawing.Size(86, 20)
    Me.chkSQLFilesUseIxlezaSSL.TabIndex = 16
    Me.chkSQLFilesUseIxlezaSSL.Text = "Ixleza SSL "
    '
    'chkFilesDBsameasDataDB
    '
    Me.chkFilesDBsameasDataDB.Location = New System.Drawing.Point(134, 18)
    Me.chkFilesDBsameasDataDB.Name = "chkFilesDBsameasDataDB"
    Me.chkFilesDBsameasDataDB.Size = New System.Drawing.Size(279, 20)
    Me.chkFilesDBsameasDataDB.TabIndex = 9
    Me.chkFilesDBsameasDataDB.Text = "Souborová databáze je součástí datové databáze"
    '
    'txtSQLFilesServer
    '
    Me.txtSQLFilesServer.Location = New System.Drawing.Point(134, 44)
    Me.txtSQLFilesServer.Name = "txtSQLFilesServer"
    Me.txtSQLFilesServer.Size = New System.Drawing.Size(268, 21)
    Me.txtSQLFilesServer.TabIndex = 10
    '
    'UltraLabel5
    '
    Me.UltraLabel5.AutoSize = True
    Me.UltraLabel5.Location = New System.Drawing.Point(15, 47)
    Me.UltraLabel5.Name = "UltraLabel5"
    Me.UltraLabel5.Size = New System.Drawing.Size(69, 14)
    Me.UltraLabel5.TabIndex = 9
    Me.UltraLabel5.Text = "SQL Server :"
    '
    'txtFilesHeslo
    '
    Me.txtFilesHeslo.Location = New System.Drawing.Point(134, 155)
    Me.txtFilesHeslo.Name = "txtFilesHeslo"
    Me.txtFilesHeslo.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
    Me.txtFilesHeslo.Size = New System.Drawing.Size(268, 21)
    Me.txtFilesHeslo.TabIndex = 14
    '
    'UltraLabel10
    '
    Me.UltraLabel10.AutoSize = True
    Me.UltraLabel10.Location = New System.Drawing.Point(15, 75)
    Me.UltraLabel10.Name = "UltraLabel10"
    Me.UltraLabel10.Size = New System.Drawing.Size(82, 14)
    Me.UltraLabel10.TabIndex = 8
    Me.UltraLabel10.Text = "SQL TCP Port :"
    '
    'UltraLabel11
    '
    Me.UltraLabel11.AutoSize = True
    Me.UltraLabel11.Location = New System.Drawing.Point(15, 158)
    Me.UltraLabel11.Name = "UltraLabel11"
    Me.UltraLabel11.Size = New System.Drawing.Size(39, 14)
    Me.UltraLabel11.TabIndex = 25
    Me.UltraLabel11.Text = "Heslo :"
    '
    'UltraLabel12
    '
    Me.UltraLabel12.AutoSize = True
    Me.UltraLabel12.Location = New System.Drawing.Point(15, 103)
    Me.UltraLabel12.Name = "UltraLabel12"
    Me.UltraLabel12.Size = New System.Drawing.Size(59, 14)
    Me.UltraLabel12.TabIndex = 15
    Me.UltraLabel12.Text = "Databáze :"
    '
    'txtFilesDatabase
    '
    Me.txtFilesDatabase.Location = New System.Drawing.Point(134, 100)
    Me.txtFilesDatabase.Name = "txtFilesDatabase"
    Me.txtFilesDatabase.Size = New System.Drawing.Size(268, 21)
    Me.txtFilesDatabase.TabIndex = 12
    '
    'UltraLabel13
    '
    Me.UltraLabel13.AutoSize = True
    Me.UltraLabel13.Location = New System.Drawing.Point(15, 131)
    Me.UltraLabel13.Name = "UltraLabel13"
    Me.UltraLabel13.Size = New System.Drawing.Size(51, 14)
    Me.UltraLabel13.TabIndex = 17
    Me.UltraLabel13.Text = "Uživatel :"
    '
    'txtFilesLogin
    '
    Me.txtFilesLogin.Location = New System.Drawing.Point(134, 128)
    Me.txtFilesLogin.Name = "txtFilesLogin"
    Me.txtFilesLogin.Size = New System.Drawing.Size(268, 21)
    Me.txtFilesLogin.TabIndex = 13
    '
    'nmSQLFilesPort
    '
    Me.nmSQLFilesPort.Location = New System.Drawing.Point(134, 71)
    Me.nmSQLFilesPort.MaskInput = "nnnnn"
    Me.nmSQLFilesPort.MaxValue = 65535
    Me.nmSQLFilesPort.MinValue = 0
    Me.nmSQLFilesPort.Name = "nmSQLFilesPort"
    Me.nmSQLFilesPort.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
    Me.nmSQLFilesPort.Size = New System.Drawing.Size(75, 21)
    Me.nmSQLFilesPort.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
    Me.nmSQLFilesPort.TabIndex = 11
    Me.nmSQLFilesPort.Value = 1433
    '
    'UltraLabel17
    '
    Me.UltraLabel17.AutoSize = True
    Me.UltraLabel17.Location = New System.Drawing.Point(15, 88)
    Me.UltraLabel17.Name = "UltraLabel17"
    Me.UltraLabel17.Size = New System.Drawing.Size(83, 14)
    Me.UltraLabel17.TabIndex = 8
    Me.UltraLabel17.Text = "Pool Max Size :"
    '
    'nmPoolMaxSize
    '
    Me.nmPoolMaxSize.Location = New System.Drawing.Point(134, 85)
    Me.nmPoolMaxSize.MaskInput = "nnnnn"
    Me.nmPoolMaxSize.MaxValue = 65555
    Me.nmPoolMaxSize.MinValue = 0
    Me.nmPoolMaxSize.Name = "nmPoolMaxSize"
    Me.nmPoolMaxSize.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
    Me.nmPoolMaxSize.Size = New System.Drawing.Size(74, 21)
    Me.nmPoolMaxSize.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
    Me.nmPoolMaxSize.TabIndex = 21
    Me.nmPoolMaxSize.Value = 50
    '
    'UltraLabel14
    '
    Appearance7.Image = Global.IXLEZA._7.VirtualPrinterMulti.My.Resources.Resources.Bubble_Info_16
    Me.UltraLabel14.Appearance = Appearance7
    Me.UltraLabel14.Location = New System.Drawing.Point(133, 46)
    Me.UltraLabel14.Name = "UltraLabel14"
    Me.UltraLabel14.Size = New System.Drawing.Size(280, 32)
    Me.UltraLabel14.TabIndex = 1
    Me.UltraLabel14.Text = "Pokud nebude složka zadána, budou data ukládány do temp adresáře uživatele"
    '
    'txtDMSFolder
    '
    EditorButton1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
    EditorButton1.Key = "SelectFolder"
    EditorButton1.Text = "Vybrat"
    Me.txtDMSFolder.ButtonsRight.Add(EditorButton1)
    Me.txtDMSFolder.Location = New System.Drawing.Point(134, 19)
    Me.txtDMSFolder.MaxLength = 100
    Me.txtDMSFolder.Name = "txtDMSFolder"
    Me.txtDMSFolder.Size = New System.Drawing.Size(268, 21)
    Me.txtDMSFolder.TabIndex = 17
    '
    'UltraLabel15
    '
    Me.UltraLabel15.AutoSize = True
    Me.UltraLabel15.Location = New System.Drawing.Point(15, 23)
    Me.UltraLabel15.Name = "UltraLabel15"
    Me.UltraLabel15.Size = New System.Drawing.Size(90, 14)
    Me.UltraLabel15.TabIndex = 105
    Me.UltraLabel15.Text = "Export příloh do :"
    '
    'chkDMSAutorun
    '
    Me.chkDMSAutorun.Location = New System.Drawing.Point(134, 78)
    Me.chkDMSAutorun.Name = "chkDMSAutorun"
    Me.chkDMSAutorun.Size = New System.Drawing.Size(268, 20)
    Me.chkDMSAutorun.TabIndex = 18
    Me.chkDMSAutorun.Text = "Po exportu přílohy automaticky otevírat "
    '
    'GroupBox3
    '
    Me.GroupBox3.Controls.Add(Me.txtDMSFolder)
    Me.GroupBox3.Controls.Add(Me.chkDMSAutorun)
    Me.GroupBox3.Controls.Add(Me.UltraLabel15)
    Me.GroupBox3.Controls.Add(Me.UltraLabel14)
    Me.GroupBox3.Location = New System.Drawing.Point(436, 81)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Size = New System.Drawing.Size(419, 105)
    Me.GroupBox3.TabIndex = 3
    Me.GroupBox3.TabStop = False
    Me.GroupBox3.Text = "Přílohy DMS"
    '
    'GroupBox5
    '
    Me.GroupBox5.Controls.Add(Me.txtNazev)
    Me.GroupBox5.Controls.Add(Me.UltraLabel8)
    Me.GroupBox5.Controls.Add(Me.UltraLabel7)
    Me.GroupBox5.Controls.Add(Me.txtGUID)
    Me.GroupBox5.Location = New System.Drawing.Point(10, 81)
    Me.GroupBox5.Name = "GroupBox5"
    Me.GroupBox5.Size = New System.Drawing.Size(419, 102)
    Me.GroupBox5.TabIndex = 0
    Me.GroupBox5.TabStop = False
    Me.GroupBox5.Text = "Základní konfigurace"
    '
    'GroupBox6
    '
    Me.GroupBox6.Controls.Add(Me.UltraLabel23)
    Me.GroupBox6.Controls.Add(Me.UltraLabel16)
    Me.GroupBox6.Controls.Add(Me.nmTopSelect)
    Me.GroupBox6.Controls.Add(Me.UltraLabel17)
    Me.GroupBox6.Controls.Add(Me.nmOpakovaniTiskuProdleva)
    Me.GroupBox6.Controls.Add(Me.UltraLabel20)
    Me.GroupBox6.Controls.Add(Me.UltraLabel19)
    Me.GroupBox6.Controls.Add(Me.nmPoolMaxSize)
    Me.GroupBox6.Controls.Add(Me.nmOpakovaniTisku)
    Me.GroupBox6.Controls.Add(Me.UltraLabel18)
    Me.GroupBox6.Location = New System.Drawing.Point(436, 385)
    Me.GroupBox6.Name = "GroupBox6"
    Me.GroupBox6.Size = New System.Drawing.Size(419, 237)
    Me.GroupBox6.TabIndex = 5
    Me.GroupBox6.TabStop = False
    Me.GroupBox6.Text = "Další"
    '
    'UltraLabel23
    '
    Appearance8.Image = Global.IXLEZA._7.VirtualPrinterMulti.My.Resources.Resources.Bubble_Info_16
    Me.UltraLabel23.Appearance = Appearance8
    Me.UltraLabel23.Location = New System.Drawing.Point(133, 41)
    Me.UltraLabel23.Name = "UltraLabel23"
    Me.UltraLabel23.Size = New System.Drawing.Size(280, 25)
    Me.UltraLabel23.TabIndex = 114
    Me.UltraLabel23.Text = "Omezení dotazu na počet nezpracovaných tisků v jedné dávce. Zadaním -1 bude výběr " & _
        "neomezen"
    '
    'UltraLabel16
    '
    Me.UltraLabel16.AutoSize = True
    Me.UltraLabel16.Location = New System.Drawing.Point(15, 17)
    Me.UltraLabel16.Name = "UltraLabel16"
    Me.UltraLabel16.Size = New System.Drawing.Size(62, 14)
    Me.UltraLabel16.TabIndex = 112
    Me.UltraLabel16.Text = "Select TOP "
    '
    'nmTopSelect
    '
    Me.nmTopSelect.Location = New System.Drawing.Point(134, 14)
    Me.nmTopSelect.MaskInput = "nnnnn"
    Me.nmTopSelect.MaxValue = 65555
    Me.nmTopSelect.MinValue = -1
    Me.nmTopSelect.Name = "nmTopSelect"
    Me.nmTopSelect.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
    Me.nmTopSelect.Size = New System.Drawing.Size(74, 21)
    Me.nmTopSelect.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
    Me.nmTopSelect.TabIndex = 113
    Me.nmTopSelect.Value = 50
    '
    'nmOpakovaniTiskuProdleva
    '
    Me.nmOpakovaniTiskuProdleva.Location = New System.Drawing.Point(134, 139)
    Me.nmOpakovaniTiskuProdleva.MaskInput = "nn"
    Me.nmOpakovaniTiskuProdleva.MaxValue = 99
    Me.nmOpakovaniTiskuProdleva.MinValue = 0
    Me.nmOpakovaniTiskuProdleva.Name = "nmOpakovaniTiskuProdleva"
    Me.nmOpakovaniTiskuProdleva.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
    Me.nmOpakovaniTiskuProdleva.Size = New System.Drawing.Size(75, 21)
    Me.nmOpakovaniTiskuProdleva.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
    Me.nmOpakovaniTiskuProdleva.TabIndex = 23
    Me.nmOpakovaniTiskuProdleva.Value = 5
    '
    'UltraLabel20
    '
    Me.UltraLabel20.AutoSize = True
    Me.UltraLabel20.Location = New System.Drawing.Point(15, 142)
    Me.UltraLabel20.Name = "UltraLabel20"
    Me.UltraLabel20.Size = New System.Drawing.Size(99, 14)
    Me.UltraLabel20.TabIndex = 111
    Me.UltraLabel20.Text = "Časová pauza (s) :"
    '
    'UltraLabel19
    '
    Appearance9.Image = Global.IXLEZA._7.VirtualPrinterMulti.My.Resources.Resources.Bubble_Info_16
    Me.UltraLabel19.Appearance = Appearance9
    Me.UltraLabel19.Location = New System.Drawing.Point(133, 166)
    Me.UltraLabel19.Name = "UltraLabel19"
    Me.UltraLabel19.Size = New System.Drawing.Size(280, 69)
    Me.UltraLabel19.TabIndex = 3
    Me.UltraLabel19.Text = resources.GetString("UltraLabel19.Text")
    '
    'nmOpakovaniTisku
    '
    Me.nmOpakovaniTisku.Location = New System.Drawing.Point(134, 112)
    Me.nmOpakovaniTisku.MaskInput = "nn"
    Me.nmOpakovaniTisku.MaxValue = 99
    Me.nmOpakovaniTisku.MinValue = 1
    Me.nmOpakovaniTisku.Name = "nmOpakovaniTisku"
    Me.nmOpakovaniTisku.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
    Me.nmOpakovaniTisku.Size = New System.Drawing.Size(75, 21)
    Me.nmOpakovaniTisku.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
    Me.nmOpakovaniTisku.TabIndex = 22
    Me.nmOpakovaniTisku.Value = 5
    '
    'UltraLabel18
    '
    Me.UltraLabel18.AutoSize = True
    Me.UltraLabel18.Location = New System.Drawing.Point(15, 115)
    Me.UltraLabel18.Name = "UltraLabel18"
    Me.UltraLabel18.Size = New System.Drawing.Size(120, 14)
    Me.UltraLabel18.TabIndex = 9
    Me.UltraLabel18.Text = "Počet opakování tisku :"
    '
    'AxCaption1
    '
    Me.AxCaption1.BackColor = System.Drawing.Color.White
    Me.AxCaption1.Caption = "Připojení k SQL DB"
    Me.AxCaption1.Description = "Konfigurace připojení k databázi SQL"
    Me.AxCaption1.Dock = System.Windows.Forms.DockStyle.Top
    Me.AxCaption1.Image = Global.IXLEZA._7.VirtualPrinterMulti.My.Resources.Resources.gtk_connect48
    Me.AxCaption1.Location = New System.Drawing.Point(0, 0)
    Me.AxCaption1.Name = "AxCaption1"
    Me.AxCaption1.Size = New System.Drawing.Size(872, 75)
    Me.AxCaption1.TabIndex = 100
    Me.AxCaption1.TabStop = False
    '
    'GroupBox7
    '
    Me.GroupBox7.Controls.Add(Me.UltraLabel25)
    Me.GroupBox7.Controls.Add(Me.txtPDFFolder)
    Me.GroupBox7.Controls.Add(Me.UltraLabel24)
    Me.GroupBox7.Controls.Add(Me.txtPDFParams)
    Me.GroupBox7.Controls.Add(Me.UltraLabel21)
    Me.GroupBox7.Controls.Add(Me.UltraLabel22)
    Me.GroupBox7.Location = New System.Drawing.Point(436, 195)
    Me.GroupBox7.Name = "GroupBox7"
    Me.GroupBox7.Size = New System.Drawing.Size(419, 187)
    Me.GroupBox7.TabIndex = 4
    Me.GroupBox7.TabStop = False
    Me.GroupBox7.Text = "Tisk PDF"
    '
    'UltraLabel25
    '
    Appearance10.Image = Global.IXLEZA._7.VirtualPrinterMulti.My.Resources.Resources.Bubble_Info_16
    Me.UltraLabel25.Appearance = Appearance10
    Me.UltraLabel25.Location = New System.Drawing.Point(133, 46)
    Me.UltraLabel25.Name = "UltraLabel25"
    Me.UltraLabel25.Size = New System.Drawing.Size(280, 32)
    Me.UltraLabel25.TabIndex = 106
    Me.UltraLabel25.Text = "Pokud nebude složka zadána, budou data ukládány do temp adresáře uživatele"
    '
    'txtPDFFolder
    '
    EditorButton2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
    EditorButton2.Key = "SelectFolder"
    EditorButton2.Text = "Vybrat"
    Me.txtPDFFolder.ButtonsRight.Add(EditorButton2)
    Me.txtPDFFolder.Location = New System.Drawing.Point(134, 19)
    Me.txtPDFFolder.MaxLength = 100
    Me.txtPDFFolder.Name = "txtPDFFolder"
    Me.txtPDFFolder.Size = New System.Drawing.Size(268, 21)
    Me.txtPDFFolder.TabIndex = 106
    '
    'UltraLabel24
    '
    Me.UltraLabel24.AutoSize = True
    Me.UltraLabel24.Location = New System.Drawing.Point(15, 23)
    Me.UltraLabel24.Name = "UltraLabel24"
    Me.UltraLabel24.Size = New System.Drawing.Size(84, 14)
    Me.UltraLabel24.TabIndex = 107
    Me.UltraLabel24.Text = "Export PDF do :"
    '
    'txtPDFParams
    '
    EditorButton3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007SplitButtonDropDown
    EditorButton3.Key = "Default"
    EditorButton3.Text = "Výchozí"
    Me.txtPDFParams.ButtonsRight.Add(EditorButton3)
    Me.txtPDFParams.Location = New System.Drawing.Point(134, 79)
    Me.txtPDFParams.Name = "txtPDFParams"
    Me.txtPDFParams.Size = New System.Drawing.Size(268, 21)
    Me.txtPDFParams.TabIndex = 22
    '
    'UltraLabel21
    '
    Me.UltraLabel21.AutoSize = True
    Me.UltraLabel21.Location = New System.Drawing.Point(15, 83)
    Me.UltraLabel21.Name = "UltraLabel21"
    Me.UltraLabel21.Size = New System.Drawing.Size(96, 14)
    Me.UltraLabel21.TabIndex = 105
    Me.UltraLabel21.Text = "Parametr pro tisk :"
    '
    'UltraLabel22
    '
    Appearance11.Image = Global.IXLEZA._7.VirtualPrinterMulti.My.Resources.Resources.Bubble_Info_16
    Me.UltraLabel22.Appearance = Appearance11
    Me.UltraLabel22.Location = New System.Drawing.Point(133, 106)
    Me.UltraLabel22.Name = "UltraLabel22"
    Me.UltraLabel22.Size = New System.Drawing.Size(280, 47)
    Me.UltraLabel22.TabIndex = 1
    Me.UltraLabel22.Text = "Parametr %file% bude nahrazen cestou k souboru Parametr %copies% bude nahrazeno p" & _
        "očtem kopií  např. PDFTOPRINTER %FILE% copies=%copies%"
    '
    'frmSQLConEdit
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(872, 676)
    Me.Controls.Add(Me.GroupBox7)
    Me.Controls.Add(Me.GroupBox6)
    Me.Controls.Add(Me.GroupBox5)
    Me.Controls.Add(Me.GroupBox3)
    Me.Controls.Add(Me.GroupBox2)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.AxCaption1)
    Me.Controls.Add(Me.Panel1)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.MinimumSize = New System.Drawing.Size(425, 380)
    Me.Name = "frmSQLConEdit"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Připojení k SQL"
    Me.Panel1.ResumeLayout(False)
    Me.Panel1.PerformLayout()
    CType(Me.chkNeaktivni, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.nmSQLPort, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtLogin, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtDatabase, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtSQLServer, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtGUID, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtNazev, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtHeslo, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    CType(Me.txtSQLCertFile, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkSQLUseIxlezaSSL, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    CType(Me.txtSQLFilesCertFile, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkSQLFilesUseIxlezaSSL, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkFilesDBsameasDataDB, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtSQLFilesServer, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtFilesHeslo, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtFilesDatabase, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtFilesLogin, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.nmSQLFilesPort, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.nmPoolMaxSize, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtDMSFolder, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkDMSAutorun, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox3.ResumeLayout(False)
    Me.GroupBox3.PerformLayout()
    Me.GroupBox5.ResumeLayout(False)
    Me.GroupBox5.PerformLayout()
    Me.GroupBox6.ResumeLayout(False)
    Me.GroupBox6.PerformLayout()
    CType(Me.nmTopSelect, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.nmOpakovaniTiskuProdleva, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.nmOpakovaniTisku, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox7.ResumeLayout(False)
    Me.GroupBox7.PerformLayout()
    CType(Me.txtPDFFolder, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtPDFParams, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
  Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
  Friend WithEvents AxCaption1 As AXCaption
  Friend WithEvents btnTestSQL As Infragistics.Win.Misc.UltraButton
  Friend WithEvents nmSQLPort As Infragistics.Win.UltraWinEditors.UltraNumericEditor
  Friend WithEvents txtLogin As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents txtDatabase As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents txtSQLServer As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents txtGUID As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents txtNazev As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents txtHeslo As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents chkNeaktivni As Infragistics.Win.UltraWinEditors.UltraCheckEditor
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
  Friend WithEvents chkFilesDBsameasDataDB As Infragistics.Win.UltraWinEditors.UltraCheckEditor
  Friend WithEvents txtSQLFilesServer As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents txtFilesHeslo As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents txtFilesDatabase As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents UltraLabel13 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents txtFilesLogin As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents nmSQLFilesPort As Infragistics.Win.UltraWinEditors.UltraNumericEditor
  Friend WithEvents UltraLabel14 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents txtDMSFolder As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents UltraLabel15 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents chkDMSAutorun As Infragistics.Win.UltraWinEditors.UltraCheckEditor
  Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
  Friend WithEvents UltraLabel17 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents nmPoolMaxSize As Infragistics.Win.UltraWinEditors.UltraNumericEditor
  Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
  Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
  Friend WithEvents UltraLabel19 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents nmOpakovaniTisku As Infragistics.Win.UltraWinEditors.UltraNumericEditor
  Friend WithEvents UltraLabel18 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents nmOpakovaniTiskuProdleva As Infragistics.Win.UltraWinEditors.UltraNumericEditor
  Friend WithEvents UltraLabel20 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
  Friend WithEvents UltraLabel21 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents UltraLabel22 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents txtSQLCertFile As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents chkSQLUseIxlezaSSL As Infragistics.Win.UltraWinEditors.UltraCheckEditor
  Friend WithEvents txtSQLFilesCertFile As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents chkSQLFilesUseIxlezaSSL As Infragistics.Win.UltraWinEditors.UltraCheckEditor
  Friend WithEvents UltraLabel23 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents UltraLabel16 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents nmTopSelect As Infragistics.Win.UltraWinEditors.UltraNumericEditor
  Friend WithEvents txtPDFParams As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents txtPDFFolder As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents UltraLabel24 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents UltraLabel25 As Infragistics.Win.Misc.UltraLabel
End Class
End Namespace
