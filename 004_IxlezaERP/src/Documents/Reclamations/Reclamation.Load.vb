Namespace Documents.Reclamations
    Partial Public Class Reclamation

        ''' <summary>
        ''' Reads the complaint row of REKLAMACE and its REKLAMACE_CustomInfo row, the same columns
        ''' SQLStore writes. A new complaint reads nothing and keeps its defaults. Loaded tells
        ''' whether the row was found.
        ''' </summary>
        Public Sub SQLLoad() Implements iReclamation.SQLLoad
            ' Cleared before the IsNew check, so a new complaint, or an ID with no REKLAMACE row,
            ' reports Loaded as False even when an earlier call had set it True.
            _Loaded = False
            ' A new complaint has no rows yet, so neither query runs and every field keeps the
            ' value it held before the call.
            If _IsNew Then Return
            Using c As New Ixleza.ElvaLia.SQLClient.SQLCommand()
                ' The ID goes in as the @ID parameter; the SQL text is joined with what
                ' AddParameter returns, not with the ID itself.
                c.CommandText = "SELECT * FROM REKLAMACE WITH (NOLOCK) WHERE ID = " & c.AddParameter("@ID", SqlDbType.Int, _ID)
                If c.Read() Then
                    _DateAcception = ReadDate(c, "DT_Prijeti")
                    _ComplaintNumber = c.ReadString("Cislo")
                    _IDType = c.ReadInt32("ID_Typ", 2)
                    _IDBranch = c.ReadInt32("ID_Stredisko", -1)
                    _IDUser = c.ReadInt32("ID_Uzivatel", -1)
                    _IDPartner = c.ReadInt32("ID_Kontakt", -1)
                    ' Flag columns are stored as integers and only the value 1 counts as True; 0,
                    ' 2 or any other number gives False.
                    _IsAssessedCustomer = c.ReadInt32("CH_Posouzeno") = 1
                    _DateAssessmentCustomer = ReadDate(c, "DT_Posouzeni")
                    ' CType turns the integer into the enum without checking it, so a number the
                    ' enum does not name still loads unchanged.
                    _IDAssessmentCustomer = CType(c.ReadInt32("ID_Posouzeni"), IDAssessmentCustomer)
                    _IDDefectDescription = c.ReadInt32("ID_PopisZavady", -1)
                    _DefectDescription = c.ReadString("PopisZavady")
                    _IDReasonForNotAcceptingCustomer = c.ReadInt32("ID_DuvodNeuznani", -1)
                    _IDReasonForGoodWillRepair = c.ReadInt32("ID_DuvodKulance", -1)
                    _GoodWillRepairPercent = c.ReadDecimal("Kulance_Spoluucast")
                    _IDDocumentItem = c.ReadInt32("ID_Polozka_Doklad", -1)
                    _IDDocument = c.ReadInt32("ID_Doklad", -1)
                    _IDWarehouseItem = c.ReadInt32("ID_SkladKarta", -1)
                    _IDWarehouseDocument = c.ReadInt32("ID_Vydejka", -1)
                    _IDProduct = c.ReadInt32("ID_Produkt", -1)
                    _Quantity = c.ReadDecimal("Mnozstvi", 1)
                    _OEMNumber = c.ReadString("CISLO_Oem")
                    _SerialNumber = c.ReadString("CISLO_Vyrobni")
                    _TransportNumber = c.ReadString("CISLO_Prepravni")
                    _IDSolution = CType(c.ReadInt32("ID_Reseni"), IDSolution)
                    _IDCreditNoteCustomer = c.ReadInt32("RS_Dobropis_ID", -1)
                    _Description = c.ReadString("Poznamka")
                    _IsSolvedCustomer = c.ReadInt32("ZAK_Vyreseno") = 1
                    _DateSolvedCustomer = ReadDate(c, "ZAK_VyresenoDatum")
                    _IsListSentSupplier = c.ReadInt32("DOD_OdeslaniSoupisu") = 1
                    _DateListSentSupplier = ReadDate(c, "DOD_OdeslaniSoupisuDatum")
                    _IsGoodsSentSupplier = c.ReadInt32("DOD_OdeslaniZbozi") = 1
                    _DateGoodsSentSupplier = ReadDate(c, "DOD_OdeslaniZboziDatum")
                    _IsAssessedSupplier = c.ReadInt32("DOD_Posouzeni") = 1
                    _DateAssessmentSupplier = ReadDate(c, "DOD_PosouzeniDatum")
                    _IDAssessmentSupplier = CType(c.ReadInt32("DOD_IDPosouzeni"), IDAssessmentSupplier)
                    _IDReasonForNotAcceptingSupplier = c.ReadInt32("DOD_IDDuvodNeuznani", -1)
                    _IsReturnedGoodsSupplier = c.ReadInt32("DOD_PrijetiZbozi") = 1
                    _DateReturnedGoodsSupplier = ReadDate(c, "DOD_PrijetiZboziDatum")
                    _IDCreditNoteSupplier = c.ReadInt32("DOD_IDDobropis", -1)
                    _IsDisposalOfGoodsSupplier = c.ReadInt32("DOD_Likvidace") = 1
                    _DateDisposalOfGoodsSupplier = ReadDate(c, "DOD_LikvidaceDatum")
                    _IsSolvedSupplier = c.ReadInt32("DOD_Vyreseno") = 1
                    _DateSolvedSupplier = ReadDate(c, "DOD_VyresenoDatum")
                    _IDWayListSentSupplier = c.ReadInt32("DOD_OdeslaniSoupisuIDZpusob", -1)
                    _IDTransportGoodsSentSupplier = c.ReadInt32("DOD_OdeslaniZboziIDDoprava", -1)
                    ' Set only inside this block, so Loaded answers for the REKLAMACE row alone;
                    ' the CustomInfo query below does not change it.
                    _Loaded = True
                End If
                ' Runs whether or not the main row was found, keyed by ID_Reklamace, so the custom
                ' fields can load while Loaded stays False.
                c.CommandText = "SELECT * FROM REKLAMACE_CustomInfo WITH (NOLOCK) WHERE ID_Reklamace = " & c.AddParameter("@ID_Reklamace", SqlDbType.Int, _ID)
                If c.Read() Then
                    ' Holds the CustomInfo row's own ID; with no such row, it and every custom
                    ' field below keep their previous values.
                    _IDCustomInfo = c.ReadInt32("ID", -1)
                    ' Both flag columns are cast straight into their enums, unchecked in the same
                    ' way as the assessment and solution IDs.
                    _ELECTRO_DefectDescriptionFlag = CType(c.ReadInt32("ELECTRO_DefectDescriptionFlags"), ELECTRO_DefectDescriptionFlag)
                    _ELECTRO_DefectAppearingFlag = CType(c.ReadInt32("ELECTRO_DefectAppearingFlags"), ELECTRO_DefectAppearingFlag)
                    _DateAssembly = ReadDate(c, "DateAssembly")
                    _KilometrageAssembly = c.ReadInt32("KilometrageAssembly")
                    _DateDefect = ReadDate(c, "DateDefect")
                    _KilometrageDefect = c.ReadInt32("KilometrageDefect")
                    _CarIdentification = c.ReadString("CarIdentification")
                    _CustomerContact = c.ReadString("CustomerContact")
                End If
            End Using
        End Sub

        ''' <summary>
        ''' Returns the column value from the command's indexer only when it is already a Date; any
        ''' other value gives Nothing instead of throwing, so the nullable date fields stay empty.
        ''' </summary>
        Private Shared Function ReadDate(c As Ixleza.ElvaLia.SQLClient.SQLCommand, Column As String) As Date?
            Dim Value As Object = c(Column)
            ' A TypeOf test rather than CDate on the raw value, so text that looks like a date is
            ' not converted.
            If TypeOf Value Is Date Then Return CDate(Value)
            Return Nothing
        End Function

    End Class
End Namespace
