' Holds one reclamation as private fields behind public properties, loads it through SQLLoad when
' constructed, and writes it to the REKLAMACE and REKLAMACE_CustomInfo tables through SQLStore.
' Most setters set _Edited, which the constructor clears after loading, so Edited reports changes
' made since construction. A reclamation built with an ID of zero or below is new: assigning CSI
' gives it a temporary number from Series, and its first successful SQLStore draws a final number,
' adds the table rows and runs the UPDATE statements that fill them. Some values are derived
' rather than held: setting IDDocumentItem fills document, warehouse item and product from the
' invoice item, and group, product code and group code are looked up from the product on every
' read. Validate reports missing or inconsistent values in a ReclamationValidationErrors object
' and is separate from storing.
Namespace Documents.Reclamations
    Partial Public Class Reclamation
        Implements iReclamation

        ''' <summary>
        ''' Builds a reclamation for an existing row when ID is positive. Otherwise the object
        ''' starts as new and gets its database row on the first SQLStore.
        ''' </summary>
        Public Sub New(ID As Integer)
            _ID = ID
            ' Zero counts as new here, and SQLStore adds a row when _ID is zero or below.
            _IsNew = If(ID > 0, False, True)
            ' _ID and _IsNew are already set when SQLLoad is called.
            SQLLoad()
            ' Cleared last, after SQLLoad, so a freshly constructed object reports Edited as False
            ' whatever the load did to the flag.
            _Edited = False
        End Sub

        Private Property _CSI As Session = Nothing
        ''' <summary>
        ''' Session used for numbering. The parameterless SQLStore passes this property on to the
        ''' overload that takes a session.
        ''' </summary>
        Public Property CSI As Session Implements iReclamation.CSI
            Get
                Return _CSI
            End Get
            Set(value As Session)
                _CSI = value
                ' Checked at assignment time. Once a successful SQLStore has turned IsNew off,
                ' setting CSI no longer touches ComplaintNumber. Assigning CSI twice on a new
                ' object draws a temporary number twice.
                If _IsNew Then
                    ' The temporary number is only held in memory. On a new complaint, SQLStore
                    ' replaces it with the final number before the Cislo column is written, so the
                    ' temporary value never reaches that column.
                    _ComplaintNumber = Series.GetTemp(value, SeriesDocuments.Reklamace_Odberatel).Number
                End If
                ' Set even on an existing reclamation, where no number changes, so assigning a
                ' session alone makes Edited True.
                _Edited = True
            End Set
        End Property

        ''' <summary>
        ''' Holds -1 until the constructor sets it. SQLStore replaces any value of zero or below
        ''' with the ID of a newly added REKLAMACE row, and that ID becomes the WHERE key of the
        ''' first UPDATE.
        ''' </summary>
        Private Property _ID As Integer = -1
        Public ReadOnly Property ID As Integer Implements iReclamation.ID
            Get
                Return _ID
            End Get
        End Property

        Private Property _GUID As Object = Nothing
        Public ReadOnly Property GUID As Object
            Get
                Return _GUID
            End Get
        End Property

        ''' <summary>
        ''' True from construction when the ID is zero or below. Set to False after both UPDATE
        ''' statements in SQLStore have run without an exception.
        ''' </summary>
        Private Property _IsNew As Boolean
        Public ReadOnly Property IsNew As Boolean Implements iReclamation.IsNew
            Get
                Return _IsNew
            End Get
        End Property

        Private Property _Loaded As Boolean Implements iReclamation.Loaded

        ''' <summary>
        ''' Set by most setters and by CSI. SQLStore does not clear it, so Edited stays True after a
        ''' successful store.
        ''' </summary>
        Private Property _Edited As Boolean = False
        Public ReadOnly Property Edited As Boolean Implements iReclamation.Edited
            Get
                Return _Edited
            End Get
        End Property

        ''' <summary>
        ''' ID of the companion REKLAMACE_CustomInfo row, with -1 meaning no row is known yet.
        ''' SQLStore adds a row in that case and keeps its ID, so later stores and retries update
        ''' the same row.
        ''' </summary>
        Private Property _IDCustomInfo As Integer = -1

        ''' <summary>
        ''' Starts empty. On a new object, CSI sets it to a temporary number, and SQLStore
        ''' overwrites it with _FinalNumber.
        ''' </summary>
        Private _ComplaintNumber As String = ""
        ''' <summary>
        ''' The final number SQLStore drew for a new complaint, kept so that a store that failed
        ''' does not draw another one when it is tried again.
        ''' </summary>
        Private _FinalNumber As String = ""
        ''' <summary>
        ''' Has no public setter, so only code inside the class changes it. SQLStore writes it to
        ''' ID_Typ.
        ''' </summary>
        Private _IDType As Integer = 2
        ''' <summary>
        ''' Reference IDs default to -1 as their unset value. Validate compares IDProduct against
        ''' exactly -1.
        ''' </summary>
        Private _IDPartner As Integer = -1
        Private _IDProduct As Integer = -1
        Private _IDDocumentItem As Integer = -1
        Private _IDDocument As Integer = -1
        Private _IDWarehouseItem As Integer = -1
        Private _IDWarehouseDocument As Integer = -1
        Private _IDBranch As Integer = -1
        Private _IDUser As Integer = -1
        ''' <summary>
        ''' Nullable dates start as Nothing. Validate tests DateAssembly and DateDefect with
        ''' HasValue.
        ''' </summary>
        Private _DateAcception As Date? = Nothing
        Private _IDDefectDescription As Integer = -1
        Private _DefectDescription As String = ""
        Private _IDReasonForNotAcceptingCustomer As Integer = -1
        Private _IDReasonForGoodWillRepair As Integer = -1
        Private _Description As String = ""
        Private _DateAssessmentCustomer As Date? = Nothing
        Private _IsAssessedCustomer As Boolean = False
        ''' <summary>
        ''' Enum fields default to their _NA or _None member. If IsAssessedCustomer is True while
        ''' this one is still _NA, Validate sets IDAssessmentCustomerNotSelected.
        ''' </summary>
        Private _IDAssessmentCustomer As IDAssessmentCustomer = Ixleza.ERP.Documents.Reclamations.IDAssessmentCustomer._NA
        Private _GoodWillRepairPercent As Double = 0
        Private _IsInStock As Boolean = False
        Private _OEMNumber As String = ""
        Private _SerialNumber As String = ""
        Private _TransportNumber As String = ""
        Private _IDSolution As IDSolution = IDSolution._NA
        Private _IDCreditNoteCustomer As Integer = -1
        Private _DateSolvedCustomer As Date? = Nothing
        Private _IsSolvedCustomer As Boolean = False
        Private _IsListSentSupplier As Boolean = False
        Private _DateListSentSupplier As Date? = Nothing
        Private _IDWayListSentSupplier As Integer = -1
        Private _IsGoodsSentSupplier As Boolean = False
        Private _DateGoodsSentSupplier As Date? = Nothing
        Private _IDTransportGoodsSentSupplier As Integer = -1
        Private _IsAssessedSupplier As Boolean = False
        Private _DateAssessmentSupplier As Date? = Nothing
        Private _IDAssessmentSupplier As IDAssessmentSupplier = Ixleza.ERP.Documents.Reclamations.IDAssessmentSupplier._NA
        Private _IDReasonForNotAcceptingSupplier As Integer = -1
        Private _IsReturnedGoodsSupplier As Boolean = False
        Private _DateReturnedGoodsSupplier As Date? = Nothing
        Private _IDCreditNoteSupplier As Integer = -1
        Private _IsDisposalOfGoodsSupplier As Boolean = False
        Private _DateDisposalOfGoodsSupplier As Date? = Nothing
        Private _IsSolvedSupplier As Boolean = False
        Private _DateSolvedSupplier As Date? = Nothing
        ''' <summary>
        ''' Starts at 1, the same value the Quantity setter substitutes for input that is zero or
        ''' negative.
        ''' </summary>
        Private _Quantity As Double = 1
        Private _ELECTRO_DefectDescriptionFlag As ELECTRO_DefectDescriptionFlag = Ixleza.ERP.Documents.Reclamations.ELECTRO_DefectDescriptionFlag._None
        Private _ELECTRO_DefectAppearingFlag As ELECTRO_DefectAppearingFlag = Ixleza.ERP.Documents.Reclamations.ELECTRO_DefectAppearingFlag._None
        Private _DateAssembly As Date? = Nothing
        ''' <summary>
        ''' Kilometrage fields default to 0, which Validate treats as not set whenever its
        ''' car-information checks run.
        ''' </summary>
        Private _KilometrageAssembly As Integer = 0
        Private _DateDefect As Date? = Nothing
        Private _KilometrageDefect As Integer = 0
        Private _CarIdentification As String = ""
        Private _CustomerContact As String = ""

        Public ReadOnly Property ComplaintNumber As String
            Get
                Return _ComplaintNumber
            End Get
        End Property

        Public ReadOnly Property IDType As Integer
            Get
                Return _IDType
            End Get
        End Property

        ''' <summary>
        ''' Like most setters below, this stores the value unchecked and sets _Edited. Nothing is
        ''' validated until Validate is called.
        ''' </summary>
        Public Property IDPartner As Integer
            Get
                Return _IDPartner
            End Get
            Set(value As Integer)
                _IDPartner = value
                _Edited = True
            End Set
        End Property

        ''' <summary>
        ''' Later assignments to IDDocumentItem overwrite this value with the product of the invoice
        ''' item.
        ''' </summary>
        Public Property IDProduct As Integer
            Get
                Return _IDProduct
            End Get
            Set(value As Integer)
                _IDProduct = value
                _Edited = True
            End Set
        End Property

        ''' <summary>
        ''' Looked up in the product catalogue on every read from the current _IDProduct. It
        ''' therefore follows changes made through IDProduct or IDDocumentItem without a field of
        ''' its own.
        ''' </summary>
        Public ReadOnly Property IDGroup As Integer
            Get
                Return Ixleza.ERP.Catalogs.Products.CatalogItemProduct.IDCatalogItem(_IDProduct)
            End Get
        End Property

        Public ReadOnly Property ProductCode As String
            Get
                ' SQLStore writes this to Kod_Produktu as it reads at store time.
                Return Ixleza.ERP.Catalogs.Products.CatalogItemBase.Code(_IDProduct)
            End Get
        End Property

        Public ReadOnly Property GroupCode As String
            Get
                ' Chains the two lookups: first the catalogue item of the product, then that
                ' item's code.
                Return Ixleza.ERP.Catalogs.Products.CatalogItemBase.Code(Ixleza.ERP.Catalogs.Products.CatalogItemProduct.IDCatalogItem(_IDProduct))
            End Get
        End Property

        ''' <summary>
        ''' Besides storing the item, this overwrites IDDocument, IDWarehouseItem and IDProduct with
        ''' values looked up from InvoiceItem. Set it before those three when they must differ,
        ''' because setting one of them afterwards overrides the looked-up value.
        ''' </summary>
        Public Property IDDocumentItem As Integer
            Get
                Return _IDDocumentItem
            End Get
            Set(value As Integer)
                _IDDocumentItem = value
                ' Fields are assigned directly, and _Edited is set once at the end for all four
                ' changes.
                _IDDocument = Ixleza.ERP.Documents.Invoices.Issued.InvoiceItem.IDDoklad(value)
                _IDWarehouseItem = Ixleza.ERP.Documents.Invoices.Issued.InvoiceItem.IDSkladKarta(value)
                _IDProduct = Ixleza.ERP.Documents.Invoices.Issued.InvoiceItem.IDCatalogItemProduct(value)
                _Edited = True
            End Set
        End Property

        Public Property IDDocument As Integer
            Get
                Return _IDDocument
            End Get
            Set(value As Integer)
                _IDDocument = value
                _Edited = True
            End Set
        End Property

        Public Property IDWarehouseItem As Integer
            Get
                Return _IDWarehouseItem
            End Get
            Set(value As Integer)
                _IDWarehouseItem = value
                _Edited = True
            End Set
        End Property

        Public Property IDWarehouseDocument As Integer
            Get
                Return _IDWarehouseDocument
            End Get
            Set(value As Integer)
                _IDWarehouseDocument = value
                _Edited = True
            End Set
        End Property

        Public Property IDBranch As Integer
            Get
                Return _IDBranch
            End Get
            Set(value As Integer)
                _IDBranch = value
                _Edited = True
            End Set
        End Property

        Public ReadOnly Property Branch As String
            Get
                ' The name is read for the current _IDBranch on each access with True as the
                ' second argument. SQLStore does not write it; it stores IDBranch.
                Return Ixleza.ERP.Company.Branch.Nazev(_IDBranch, True)
            End Get
        End Property

        Public Property IDUser As Integer
            Get
                Return _IDUser
            End Get
            Set(value As Integer)
                _IDUser = value
                _Edited = True
            End Set
        End Property

        Public ReadOnly Property User As String
            Get
                ' Looked up on each read. SQLStore stores IDUser, not this name.
                Return Ixleza.ERP.Users.User.Name(_IDUser, "")
            End Get
        End Property

        Public Property DateAcception As Date?
            Get
                Return _DateAcception
            End Get
            Set(value As Date?)
                _DateAcception = value
                _Edited = True
            End Set
        End Property

        Public Property IDDefectDescription As Integer
            Get
                Return _IDDefectDescription
            End Get
            Set(value As Integer)
                _IDDefectDescription = value
                _Edited = True
            End Set
        End Property

        Public Property DefectDescription As String
            Get
                Return _DefectDescription
            End Get
            Set(value As String)
                _DefectDescription = value
                _Edited = True
            End Set
        End Property

        Public Property IDReasonForNotAcceptingCustomer As Integer
            Get
                Return _IDReasonForNotAcceptingCustomer
            End Get
            Set(value As Integer)
                _IDReasonForNotAcceptingCustomer = value
                _Edited = True
            End Set
        End Property

        Public Property IDReasonForGoodWillRepair As Integer
            Get
                Return _IDReasonForGoodWillRepair
            End Get
            Set(value As Integer)
                _IDReasonForGoodWillRepair = value
                _Edited = True
            End Set
        End Property

        Public Property Description As String
            Get
                Return _Description
            End Get
            Set(value As String)
                _Description = value
                _Edited = True
            End Set
        End Property

        Public Property DateAssessmentCustomer As Date?
            Get
                Return _DateAssessmentCustomer
            End Get
            Set(value As Date?)
                _DateAssessmentCustomer = value
                _Edited = True
            End Set
        End Property

        Public Property IsAssessedCustomer As Boolean
            Get
                Return _IsAssessedCustomer
            End Get
            Set(value As Boolean)
                _IsAssessedCustomer = value
                _Edited = True
            End Set
        End Property

        Public Property IDAssessmentCustomer As IDAssessmentCustomer
            Get
                Return _IDAssessmentCustomer
            End Get
            Set(value As IDAssessmentCustomer)
                _IDAssessmentCustomer = value
                _Edited = True
            End Set
        End Property

        ''' <summary>
        ''' Stored without a range check and written by SQLStore as a Float to Kulance_Spoluucast.
        ''' </summary>
        Public Property GoodWillRepairPercent As Double
            Get
                Return _GoodWillRepairPercent
            End Get
            Set(value As Double)
                _GoodWillRepairPercent = value
                _Edited = True
            End Set
        End Property

        Public Property IsInStock As Boolean
            Get
                Return _IsInStock
            End Get
            Set(value As Boolean)
                _IsInStock = value
                _Edited = True
            End Set
        End Property

        Public Property OEMNumber As String
            Get
                Return _OEMNumber
            End Get
            Set(value As String)
                _OEMNumber = value
                _Edited = True
            End Set
        End Property

        Public Property SerialNumber As String
            Get
                Return _SerialNumber
            End Get
            Set(value As String)
                _SerialNumber = value
                _Edited = True
            End Set
        End Property

        Public Property TransportNumber As String
            Get
                Return _TransportNumber
            End Get
            Set(value As String)
                _TransportNumber = value
                _Edited = True
            End Set
        End Property

        ''' <summary>
        ''' Written to ID_Reseni as an Int through the enum's underlying value.
        ''' </summary>
        Public Property IDSolution As IDSolution
            Get
                Return _IDSolution
            End Get
            Set(value As IDSolution)
                _IDSolution = value
                _Edited = True
            End Set
        End Property

        Public Property IDCreditNoteCustomer As Integer
            Get
                Return _IDCreditNoteCustomer
            End Get
            Set(value As Integer)
                _IDCreditNoteCustomer = value
                _Edited = True
            End Set
        End Property

        Public Property DateSolvedCustomer As Date?
            Get
                Return _DateSolvedCustomer
            End Get
            Set(value As Date?)
                _DateSolvedCustomer = value
                _Edited = True
            End Set
        End Property

        Public Property IsSolvedCustomer As Boolean
            Get
                Return _IsSolvedCustomer
            End Get
            Set(value As Boolean)
                _IsSolvedCustomer = value
                _Edited = True
            End Set
        End Property

        Public Property IsListSentSupplier As Boolean
            Get
                Return _IsListSentSupplier
            End Get
            Set(value As Boolean)
                _IsListSentSupplier = value
                _Edited = True
            End Set
        End Property

        Public Property DateListSentSupplier As Date?
            Get
                Return _DateListSentSupplier
            End Get
            Set(value As Date?)
                _DateListSentSupplier = value
                _Edited = True
            End Set
        End Property

        Public Property IDWayListSentSupplier As Integer
            Get
                Return _IDWayListSentSupplier
            End Get
            Set(value As Integer)
                _IDWayListSentSupplier = value
                _Edited = True
            End Set
        End Property

        Public Property IsGoodsSentSupplier As Boolean
            Get
                Return _IsGoodsSentSupplier
            End Get
            Set(value As Boolean)
                _IsGoodsSentSupplier = value
                _Edited = True
            End Set
        End Property

        Public Property DateGoodsSentSupplier As Date?
            Get
                Return _DateGoodsSentSupplier
            End Get
            Set(value As Date?)
                _DateGoodsSentSupplier = value
                _Edited = True
            End Set
        End Property

        Public Property IDTransportGoodsSentSupplier As Integer
            Get
                Return _IDTransportGoodsSentSupplier
            End Get
            Set(value As Integer)
                _IDTransportGoodsSentSupplier = value
                _Edited = True
            End Set
        End Property

        Public Property IsAssessedSupplier As Boolean
            Get
                Return _IsAssessedSupplier
            End Get
            Set(value As Boolean)
                _IsAssessedSupplier = value
                _Edited = True
            End Set
        End Property

        Public Property DateAssessmentSupplier As Date?
            Get
                Return _DateAssessmentSupplier
            End Get
            Set(value As Date?)
                _DateAssessmentSupplier = value
                _Edited = True
            End Set
        End Property

        Public Property IDAssessmentSupplier As IDAssessmentSupplier
            Get
                Return _IDAssessmentSupplier
            End Get
            Set(value As IDAssessmentSupplier)
                _IDAssessmentSupplier = value
                _Edited = True
            End Set
        End Property

        Public Property IDReasonForNotAcceptingSupplier As Integer
            Get
                Return _IDReasonForNotAcceptingSupplier
            End Get
            Set(value As Integer)
                _IDReasonForNotAcceptingSupplier = value
                _Edited = True
            End Set
        End Property

        Public Property IsReturnedGoodsSupplier As Boolean
            Get
                Return _IsReturnedGoodsSupplier
            End Get
            Set(value As Boolean)
                _IsReturnedGoodsSupplier = value
                _Edited = True
            End Set
        End Property

        Public Property DateReturnedGoodsSupplier As Date?
            Get
                Return _DateReturnedGoodsSupplier
            End Get
            Set(value As Date?)
                _DateReturnedGoodsSupplier = value
                _Edited = True
            End Set
        End Property

        Public Property IDCreditNoteSupplier As Integer
            Get
                Return _IDCreditNoteSupplier
            End Get
            Set(value As Integer)
                _IDCreditNoteSupplier = value
                _Edited = True
            End Set
        End Property

        Public Property IsDisposalOfGoodsSupplier As Boolean
            Get
                Return _IsDisposalOfGoodsSupplier
            End Get
            Set(value As Boolean)
                _IsDisposalOfGoodsSupplier = value
                _Edited = True
            End Set
        End Property

        Public Property DateDisposalOfGoodsSupplier As Date?
            Get
                Return _DateDisposalOfGoodsSupplier
            End Get
            Set(value As Date?)
                _DateDisposalOfGoodsSupplier = value
                _Edited = True
            End Set
        End Property

        Public Property IsSolvedSupplier As Boolean
            Get
                Return _IsSolvedSupplier
            End Get
            Set(value As Boolean)
                _IsSolvedSupplier = value
                _Edited = True
            End Set
        End Property

        Public Property DateSolvedSupplier As Date?
            Get
                Return _DateSolvedSupplier
            End Get
            Set(value As Date?)
                _DateSolvedSupplier = value
                _Edited = True
            End Set
        End Property

        ''' <summary>
        ''' The getter always returns a positive value, because the setter filters its input.
        ''' </summary>
        Public Property Quantity As Double
            Get
                Return _Quantity
            End Get
            Set(value As Double)
                ' Input that is not positive becomes 1: setting 0 or -3 stores 1, and setting 2.5
                ' stores 2.5. NaN also fails the greater-than-zero test and becomes 1.
                _Quantity = If(value > 0, value, 1)
                _Edited = True
            End Set
        End Property

        ''' <summary>
        ''' Written to REKLAMACE_CustomInfo as an Int. Validate compares it with _None only when
        ''' HasElectroPart returns True.
        ''' </summary>
        Public Property ELECTRO_DefectDescriptionFlag As ELECTRO_DefectDescriptionFlag
            Get
                Return _ELECTRO_DefectDescriptionFlag
            End Get
            Set(value As ELECTRO_DefectDescriptionFlag)
                _ELECTRO_DefectDescriptionFlag = value
            End Set
        End Property

        Public Property ELECTRO_DefectAppearingFlag As ELECTRO_DefectAppearingFlag
            Get
                Return _ELECTRO_DefectAppearingFlag
            End Get
            Set(value As ELECTRO_DefectAppearingFlag)
                _ELECTRO_DefectAppearingFlag = value
            End Set
        End Property

        Public Property DateAssembly As Date?
            Get
                Return _DateAssembly
            End Get
            Set(value As Date?)
                _DateAssembly = value
                _Edited = True
            End Set
        End Property

        ''' <summary>
        ''' No range check here. Validate rejects zero or below, but only inside its car-information
        ''' checks.
        ''' </summary>
        Public Property KilometrageAssembly As Integer
            Get
                Return _KilometrageAssembly
            End Get
            Set(value As Integer)
                _KilometrageAssembly = value
                _Edited = True
            End Set
        End Property

        Public Property DateDefect As Date?
            Get
                Return _DateDefect
            End Get
            Set(value As Date?)
                _DateDefect = value
                _Edited = True
            End Set
        End Property

        Public Property KilometrageDefect As Integer
            Get
                Return _KilometrageDefect
            End Get
            Set(value As Integer)
                _KilometrageDefect = value
                _Edited = True
            End Set
        End Property

        ''' <summary>
        ''' Validate treats an empty string as missing, but a string of spaces passes its check.
        ''' </summary>
        Public Property CarIdentification As String
            Get
                Return _CarIdentification
            End Get
            Set(value As String)
                _CarIdentification = value
                _Edited = True
            End Set
        End Property

        Public Property CustomerContact As String
            Get
                Return _CustomerContact
            End Get
            Set(value As String)
                _CustomerContact = value
                _Edited = True
            End Set
        End Property

        ''' <summary>
        ''' Stores using whatever session the CSI property holds at the time of the call.
        ''' </summary>
        Public Sub SQLStore() Implements iReclamation.SQLStore
            SQLStore(CSI)
        End Sub

        ''' <summary>
        ''' Makes sure a REKLAMACE row exists, fixes the final number of a new complaint, then
        ''' overwrites every column of that row and of its REKLAMACE_CustomInfo row with the current
        ''' values. Only the two UPDATE statements run inside the Try.
        ''' </summary>
        Public Sub SQLStore(CSI As Session) Implements iReclamation.SQLStore
            ' This step runs before the Try, so an exception from AddRow is not logged here. Once
            ' a row has been added, _ID is positive, so a retry after a later failure reuses that
            ' row instead of adding another.
            If _ID <= 0 Then
                _ID = CInt(Ixleza.ERP.Database.Table.AddRow("REKLAMACE"))
            End If
            ' Runs on every call while IsNew is True. A store that fails inside the Try leaves
            ' IsNew True, so the next call writes the final number again, drawn only once.
            If IsNew Then
                ' GetFinal receives the CSI argument, not the CSI property, so a direct call with
                ' a different session draws from that session.
                If _FinalNumber = "" Then _FinalNumber = Series.GetFinal(CSI, SeriesDocuments.Reklamace_Odberatel).Number
                _ComplaintNumber = _FinalNumber
            End If
            ' Only the two UPDATE statements are guarded. Failures are logged and rethrown, and
            ' leave IsNew True on a new complaint.
            Try
                Using c As New Ixleza.ElvaLia.SQLClient.SQLCommand()
                    ' Every column is written on each store, not only the changed ones. Each value
                    ' goes in through AddParameter, whose return value is spliced into the SQL
                    ' text where the value belongs. Booleans become 1 or 0, so IsAssessedCustomer
                    ' True writes CH_Posouzeno = 1, and enums pass their underlying Int. IDGroup,
                    ' ProductCode and GroupCode are evaluated at this moment from IDProduct. The
                    ' trailing 250, 25, 40, 30 and 500 are passed as the sizes of those text
                    ' parameters.
                    c.CommandText = vbCrLf & "  UPDATE      REKLAMACE          " & vbCrLf & "  SET         DT_Prijeti = " & c.AddParameter("@DT_Prijeti", SqlDbType.DateTime, DateAcception) & ", " & vbCrLf &
                        "              Cislo = " & c.AddParameter("@Cislo", SqlDbType.NVarChar, ComplaintNumber) & ", " & vbCrLf &
                        "              ID_Typ = " & c.AddParameter("@ID_Typ", SqlDbType.Int, IDType) & ", " & vbCrLf &
                        "              ID_Stredisko = " & c.AddParameter("@ID_Stredisko", SqlDbType.Int, IDBranch) & ", " & vbCrLf &
                        "              ID_Uzivatel = " & c.AddParameter("@ID_Uzivatel", SqlDbType.Int, IDUser) & ", " & vbCrLf &
                        "              ID_Kontakt = " & c.AddParameter("@ID_Kontakt", SqlDbType.Int, IDPartner) & ", " & vbCrLf &
                        "              CH_Posouzeno = " & c.AddParameter("@CH_Posouzeno", SqlDbType.Int, If(IsAssessedCustomer, 1, 0)) & ", " & vbCrLf &
                        "              DT_Posouzeni = " & c.AddParameter("@DT_Posouzeni", SqlDbType.DateTime, DateAssessmentCustomer) & ", " & vbCrLf &
                        "              ID_Posouzeni = " & c.AddParameter("@ID_Posouzeni", SqlDbType.Int, Me.IDAssessmentCustomer) & ", " & vbCrLf &
                        "              ID_PopisZavady = " & c.AddParameter("@ID_PopisZavady", SqlDbType.Int, IDDefectDescription) & ", " & vbCrLf &
                        "              PopisZavady = " & c.AddParameter("@PopisZavady", SqlDbType.NVarChar, DefectDescription, 250) & ", " & vbCrLf &
                        "              ID_DuvodNeuznani = " & c.AddParameter("@ID_DuvodNeuznani", SqlDbType.Int, IDReasonForNotAcceptingCustomer) & ", " & vbCrLf &
                        "              ID_DuvodKulance = " & c.AddParameter("@ID_DuvodKulance", SqlDbType.Int, IDReasonForGoodWillRepair) & ", " & vbCrLf &
                        "              Kulance_Spoluucast = " & c.AddParameter("@Kulance_Spoluucast", SqlDbType.Float, GoodWillRepairPercent) & ", " & vbCrLf &
                        "              ID_Polozka_Doklad = " & c.AddParameter("@ID_Polozka_Doklad", SqlDbType.Int, IDDocumentItem) & ", " & vbCrLf &
                        "              ID_Doklad = " & c.AddParameter("@ID_Doklad", SqlDbType.Int, IDDocument) & ", " & vbCrLf &
                        "              ID_SkladKarta = " & c.AddParameter("@ID_SkladKarta", SqlDbType.Int, IDWarehouseItem) & ", " & vbCrLf &
                        "              ID_Vydejka = " & c.AddParameter("@ID_Vydejka", SqlDbType.Int, IDWarehouseDocument) & ", " & vbCrLf &
                        "              ID_Produkt = " & c.AddParameter("@ID_Produkt", SqlDbType.Int, IDProduct) & ", " & vbCrLf &
                        "              ID_Skupina = " & c.AddParameter("@ID_Skupina", SqlDbType.Int, IDGroup) & ", " & vbCrLf &
                        "              Kod_Produktu = " & c.AddParameter("@Kod_Produktu", SqlDbType.NVarChar, ProductCode) & ", " & vbCrLf &
                        "              Kod_Skupiny = " & c.AddParameter("@Kod_Skupiny", SqlDbType.NVarChar, GroupCode) & ", " & vbCrLf &
                        "              Mnozstvi = " & c.AddParameter("@Mnozstvi", SqlDbType.Float, Quantity) & ", " & vbCrLf &
                        "              CISLO_Oem = " & c.AddParameter("@CISLO_Oem", SqlDbType.NVarChar, OEMNumber, 25) & ", " & vbCrLf &
                        "              CISLO_Vyrobni = " & c.AddParameter("@CISLO_Vyrobni", SqlDbType.NVarChar, SerialNumber, 40) & ", " & vbCrLf &
                        "              CISLO_Prepravni = " & c.AddParameter("@CISLO_Prepravni", SqlDbType.NVarChar, TransportNumber, 30) & ", " & vbCrLf &
                        "              ID_Reseni = " & c.AddParameter("@ID_Reseni", SqlDbType.Int, Me.IDSolution) & ", " & vbCrLf &
                        "              RS_Dobropis_ID = " & c.AddParameter("@RS_Dobropis_ID", SqlDbType.Int, IDCreditNoteCustomer) & ", " & vbCrLf &
                        "              Poznamka = " & c.AddParameter("@Poznamka", SqlDbType.NVarChar, Description, 500) & ", " & vbCrLf &
                        "              ZAK_Vyreseno = " & c.AddParameter("@ZAK_Vyreseno", SqlDbType.Int, If(IsSolvedCustomer, 1, 0)) & ", " & vbCrLf &
                        "              ZAK_VyresenoDatum = " & c.AddParameter("@ZAK_VyresenoDatum", SqlDbType.DateTime, DateSolvedCustomer) & ", " & vbCrLf &
                        "              DOD_OdeslaniSoupisu = " & c.AddParameter("@DOD_OdeslaniSoupisu", SqlDbType.Int, If(IsListSentSupplier, 1, 0)) & ", " & vbCrLf &
                        "              DOD_OdeslaniSoupisuDatum = " & c.AddParameter("@DOD_OdeslaniSoupisuDatum", SqlDbType.DateTime, DateListSentSupplier) & ", " & vbCrLf &
                        "              DOD_OdeslaniZbozi = " & c.AddParameter("@DOD_OdeslaniZbozi", SqlDbType.Int, If(IsGoodsSentSupplier, 1, 0)) & ", " & vbCrLf &
                        "              DOD_OdeslaniZboziDatum = " & c.AddParameter("@DOD_OdeslaniZboziDatum", SqlDbType.DateTime, DateGoodsSentSupplier) & ", " & vbCrLf &
                        "              DOD_Posouzeni = " & c.AddParameter("@DOD_Posouzeni", SqlDbType.Int, If(IsAssessedSupplier, 1, 0)) & ", " & vbCrLf &
                        "              DOD_PosouzeniDatum = " & c.AddParameter("@DOD_PosouzeniDatum", SqlDbType.DateTime, DateAssessmentSupplier) & ", " & vbCrLf &
                        "              DOD_IDPosouzeni = " & c.AddParameter("@DOD_IDPosouzeni", SqlDbType.Int, Me.IDAssessmentSupplier) & ", " & vbCrLf &
                        "              DOD_IDDuvodNeuznani = " & c.AddParameter("@DOD_IDDuvodNeuznani", SqlDbType.Int, IDReasonForNotAcceptingSupplier) & ", " & vbCrLf &
                        "              DOD_PrijetiZbozi = " & c.AddParameter("@DOD_PrijetiZbozi", SqlDbType.Int, If(IsReturnedGoodsSupplier, 1, 0)) & ", " & vbCrLf &
                        "              DOD_PrijetiZboziDatum = " & c.AddParameter("@DOD_PrijetiZboziDatum", SqlDbType.DateTime, DateReturnedGoodsSupplier) & ", " & vbCrLf &
                        "              DOD_IDDobropis = " & c.AddParameter("@DOD_IDDobropis", SqlDbType.Int, IDCreditNoteSupplier) & ", " & vbCrLf &
                        "              DOD_Likvidace = " & c.AddParameter("@DOD_Likvidace", SqlDbType.Int, If(IsDisposalOfGoodsSupplier, 1, 0)) & ", " & vbCrLf &
                        "              DOD_LikvidaceDatum = " & c.AddParameter("@DOD_LikvidaceDatum", SqlDbType.DateTime, DateDisposalOfGoodsSupplier) & ", " & vbCrLf &
                        "              DOD_Vyreseno = " & c.AddParameter("@DOD_Vyreseno", SqlDbType.Int, If(IsSolvedSupplier, 1, 0)) & ", " & vbCrLf &
                        "              DOD_VyresenoDatum = " & c.AddParameter("@DOD_VyresenoDatum", SqlDbType.DateTime, DateSolvedSupplier) & ", " & vbCrLf &
                        "              DOD_OdeslaniSoupisuIDZpusob = " & c.AddParameter("@DOD_OdeslaniSoupisuIDZpusob", SqlDbType.Int, IDWayListSentSupplier) & ", " & vbCrLf &
                        "              DOD_OdeslaniZboziIDDoprava = " & c.AddParameter("@DOD_OdeslaniZboziIDDoprava", SqlDbType.Int, IDTransportGoodsSentSupplier) & " " & vbCrLf &
                        " WHERE        ID = " & c.AddParameter("@ID", SqlDbType.Int, ID)
                    ' The first UPDATE runs before any CustomInfo row is added, so if it throws,
                    ' _IDCustomInfo is left as it was.
                    c.ExecuteNonQuery()
                    ' Added only while no CustomInfo row is known. A failure of this call or of
                    ' the following UPDATE leaves _IsNew unchanged. A retry adds the row only if
                    ' _IDCustomInfo is still negative.
                    If _IDCustomInfo < 0 Then
                        _IDCustomInfo = CInt(Ixleza.ERP.Database.Table.AddRow("REKLAMACE_CustomInfo"))
                    End If
                    ' The same command object is reused with new CommandText. On every store the
                    ' row is tied back to this reclamation by writing ID_Reklamace with the
                    ' current ID.
                    c.CommandText = vbCrLf & " UPDATE       REKLAMACE_CustomInfo " & vbCrLf & " SET          ID_Reklamace = " & c.AddParameter("@ID_Reklamace", SqlDbType.Int, ID) & ", " & vbCrLf &
                        "              ELECTRO_DefectDescriptionFlags = " & c.AddParameter("@ELECTRO_DefectDescriptionFlags", SqlDbType.Int, Me.ELECTRO_DefectDescriptionFlag) & ", " & vbCrLf &
                        "              ELECTRO_DefectAppearingFlags = " & c.AddParameter("@ELECTRO_DefectAppearingFlags", SqlDbType.Int, Me.ELECTRO_DefectAppearingFlag) & ", " & vbCrLf &
                        "              DateAssembly = " & c.AddParameter("@DateAssembly", SqlDbType.DateTime, DateAssembly) & ", " & vbCrLf &
                        "              KilometrageAssembly = " & c.AddParameter("@KilometrageAssembly", SqlDbType.Int, KilometrageAssembly) & ", " & vbCrLf &
                        "              DateDefect = " & c.AddParameter("@DateDefect", SqlDbType.DateTime, DateDefect) & ", " & vbCrLf &
                        "              KilometrageDefect = " & c.AddParameter("@KilometrageDefect", SqlDbType.Int, KilometrageDefect) & ", " & vbCrLf &
                        "              CarIdentification = " & c.AddParameter("@CarIdentification", SqlDbType.NVarChar, CarIdentification) & ", " & vbCrLf &
                        "              CustomerContact = " & c.AddParameter("@CustomerContact", SqlDbType.NVarChar, CustomerContact) & vbCrLf &
                        " WHERE        ID = " & c.AddParameter("@ID", SqlDbType.Int, _IDCustomInfo)
                    ' After this second UPDATE succeeds, both rows hold the same state as the
                    ' object.
                    c.ExecuteNonQuery()
                End Using
                ' Reached only when both statements completed without an exception. From then on,
                ' IsNew is False, so later stores skip the numbering step and keep the current
                ' ComplaintNumber.
                _IsNew = False
            Catch e As Exception
                ' Rethrown after logging; the object keeps its values and IsNew state as they
                ' were before the failed statement.
                Ixleza.ERP.Errors.Logger.LogEx(e, System.Reflection.MethodBase.GetCurrentMethod())
                ' Throw without an argument rethrows the same exception with its original stack
                ' trace, so callers see the database error itself after it has been logged.
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Returns False, so Validate does not run its electro flag checks.
        ''' </summary>
        Public Function HasElectroPart() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Returns False, so Validate does not run its car-information checks.
        ''' </summary>
        Public Function HasCarInfoPart() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Returns False, so Validate never sets ContactCustomerNotSet.
        ''' </summary>
        Public Function HasCustomerContactPart() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Checks the current field values without using the database and returns a fresh
        ''' ReclamationValidationErrors with one flag per problem found. SQLStore does not call it,
        ''' so callers that want the checks must run it before storing.
        ''' </summary>
        Public Function Validate() As ReclamationValidationErrors
            Dim c As New ReclamationValidationErrors()
            ' Only exactly -1 counts as unset here, so an IDProduct of 0 or -5 passes this check.
            If IDProduct = -1 Then
                c.ProductNotSet = True
            End If
            ' Both flags are checked independently, so with HasElectroPart True and both values at
            ' _None, both error flags are set.
            If HasElectroPart() Then
                If Me.ELECTRO_DefectDescriptionFlag = Ixleza.ERP.Documents.Reclamations.ELECTRO_DefectDescriptionFlag._None Then
                    c.ELECTRO_DefectDescriptionNotSet = True
                End If
                If Me.ELECTRO_DefectAppearingFlag = Ixleza.ERP.Documents.Reclamations.ELECTRO_DefectAppearingFlag._None Then
                    c.ELECTRO_DefectAppearingNotSet = True
                End If
            End If
            If HasCarInfoPart() Then
                If CarIdentification = "" Then
                    c.CarInformationNotSet = True
                End If
                If Not DateAssembly.HasValue Then
                    c.DateAssemblyNotSet = True
                End If
                ' Zero counts as missing, so the default KilometrageAssembly of 0 is reported, and
                ' so is any negative value.
                If KilometrageAssembly <= 0 Then
                    c.KilometrageAssemblyNotSet = True
                End If
                If Not DateDefect.HasValue Then
                    c.DateDefectNotSet = True
                End If
                If KilometrageDefect <= 0 Then
                    c.KilometrageDefectNotSet = True
                End If
            End If
            ' AndAlso means CustomerContact is compared only when HasCustomerContactPart returns
            ' True.
            If HasCustomerContactPart() AndAlso CustomerContact = "" Then
                c.ContactCustomerNotSet = True
            End If
            ' With IsAssessedCustomer True, IDAssessmentCustomer must be one of the four listed
            ' members. The default _NA, for example, sets IDAssessmentCustomerNotSelected. With
            ' IsAssessedCustomer False, no assessment value is flagged. And and Or evaluate every
            ' operand, which here only reads the same property several times.
            If IsAssessedCustomer And Not (Me.IDAssessmentCustomer = Ixleza.ERP.Documents.Reclamations.IDAssessmentCustomer.Accepted Or Me.IDAssessmentCustomer = Ixleza.ERP.Documents.Reclamations.IDAssessmentCustomer.AcceptedOnGoodWillRepair Or Me.IDAssessmentCustomer = Ixleza.ERP.Documents.Reclamations.IDAssessmentCustomer.NotAccepted Or Me.IDAssessmentCustomer = Ixleza.ERP.Documents.Reclamations.IDAssessmentCustomer.WaitForSupplier) Then
                c.IDAssessmentCustomerNotSelected = True
            End If
            ' The object is returned even when no flag is set, so callers inspect its flags rather
            ' than test for Nothing.
            Return c
        End Function
    End Class
End Namespace
