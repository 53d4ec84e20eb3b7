' Builds and maintains a hashed word index that links level-1 products in SKLAD_Produkty to
' searchable words. The words live in GLOBAL_FullTextCatalog: one full row per distinct word hash
' per language, plus suffix rows. The product-to-word links live in GLOBAL_FullTextIndex. Process,
' called through the AsyncWorker base, takes one of two paths: it rebuilds everything into _TEMP
' tables and swaps them in, or it replays the products listed in GLOBAL_FullTextChangeTrack
' against the live tables. Both paths take text from FullRecordsTextQuery, split it with
' Engine.PrepareKeyWords, normalize Latin words and store the upper-cased word and reversed word
' as hashes. TrackChange and TrackChangeAsync update a single product or name on demand,
' serialized through TrackLock and the shared AsyncTrack fields.
Imports Ixleza.ElvaLia.Culture
Imports DateTime = System.DateTime
Imports System.Data
Imports System.Threading
Imports System.Text
Imports System.Security.Cryptography
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Culture.Translation

Namespace Catalogs.Fulltext


    ''' <summary>
    ''' Runs as a background worker; the mode passed to the constructor is fixed for the instance
    ''' and decides which path Process takes.
    ''' </summary>
    Public Class Index

        Inherits Ixleza.ERP.Processing.AsyncWorker

        ''' <summary>
        ''' Supplies the supported and default languages, keyword splitting and the code test used
        ''' by both the rebuild and the tracking paths.
        ''' </summary>
        Private Engine As New Engine

        ''' <summary>
        ''' Read only by Process; the constructor always overwrites this default.
        ''' </summary>
        Private Mode As TrackingModes = TrackingModes.TrackChanges

        ''' <summary>
        ''' FullRebuild recreates both tables from scratch; TrackChanges works only through the
        ''' change log.
        ''' </summary>
        Public Enum TrackingModes As Integer
            FullRebuild = 0
            TrackChanges = 1
        End Enum

        ''' <summary>
        ''' The numeric values match IDType in GLOBAL_FullTextChangeTrack: 1 marks a product ID, 2 a
        ''' name ID (SKLAD_Produkty.ID_Nazev), and TrackerRemoveLogItem writes them with CInt.
        ''' </summary>
        Public Enum RecordType As Integer
            CatalogueCard = 1
            Name = 2
        End Enum

        ''' <summary>
        ''' Pairs a product ID with a catalog ID; both stay -1 unless the constructor sets them.
        ''' </summary>
        Private Class IndexItem

            Private _IDCatalog As Integer = -1
            Private _IDProduct As Integer = -1

            Public ReadOnly Property IDCatalog() As Integer
                Get
                    Return _IDCatalog
                End Get
            End Property

            Public ReadOnly Property IDProduct() As Integer
                Get
                    Return _IDProduct
                End Get
            End Property
            Public Sub New(ByVal IDProduct As Integer, ByVal IDCatalog As Integer)
                Me._IDProduct = IDProduct
                Me._IDCatalog = IDCatalog
            End Sub

        End Class

        ''' <summary>
        ''' Only stores the mode; no database work happens until Process runs.
        ''' </summary>
        Public Sub New(ByVal Mode As TrackingModes)

            MyBase.New(True, "Full-text generátor", True, Ixleza.ERP.Processing.PerformanceImpact.mid)

            Me.Mode = Mode

        End Sub

        ''' <summary>
        ''' Milliseconds to sleep after each source record in both the rebuild and the change
        ''' replay, lowering database load; 0 disables the pause.
        ''' </summary>
        Public Property RecordSleepTime() As Integer = 0

        ''' <summary>
        ''' -1 means no single-record request is pending, and the private TrackChange then does
        ''' nothing.
        ''' </summary>
        Private AsyncTrackID As Integer = -1
        Private AsyncTrackType As RecordType = RecordType.CatalogueCard
        ''' <summary>
        ''' Guards AsyncTrackID and AsyncTrackType, which every single-record request writes before
        ''' it runs.
        ''' </summary>
        Private ReadOnly TrackLock As New Object

        ''' <summary>
        ''' Dispatches on the mode fixed at construction; a value outside the enum falls through and
        ''' does nothing.
        ''' </summary>
        Protected Overrides Sub Process()

            Select Case Mode
                Case TrackingModes.FullRebuild
                    RebuildIndex()
                Case TrackingModes.TrackChanges
                    TrackChanges()
            End Select

        End Sub


        ''' <summary>
        ''' Returns one row per level-1 product whose default text is not blank. Each row holds ID,
        ''' ID_Nazev (-1 when null), the constant IDType 1, one Nazev_ column per non-default
        ''' language and the default-language Nazev. Each text joins the secondary name, the name
        ''' from SKLAD_CIS_Nazvy, the e-shop description and the brand column with single spaces.
        ''' The default text can also append the Kod_Zbozi and TecDoc_Kod columns when the FullText
        ''' configuration asks for them.
        ''' </summary>
        Private ReadOnly Property FullRecordsTextQuery() As String
            Get
                Dim Q As String = ""
                Q &= vbNewLine & "SELECT	 	* FROM (  "  'NESAHAT!
                Q &= vbNewLine & "SELECT		SKLAD_Produkty.ID, "
                Q &= vbNewLine & "			isnull(SKLAD_Produkty.ID_Nazev,-1) as ID_Nazev , "
                Q &= vbNewLine & "			1 as IDType, "
                ' Readers fetch these columns as "Nazev_" & CInt(Language), so the naming built
                ' here and the lookups there must agree.
                For Each Language As Languages In Me.Engine.SupportedLanguages
                    If Language <> Me.Engine.DefaultLanguage Then
                        ' Translated texts are trimmed, but the outer filter checks only the
                        ' default Nazev, so a product can come back with an empty translated
                        ' column.
                        Q &= vbNewLine & " LTRIM(RTRIM("
                        Q &= vbNewLine & " " & SQLTranslator.TSQLDynamic("isnull(Nazev_2,'')", Language, False)
                        Q &= vbNewLine & " + ' ' + "
                        Q &= vbNewLine & " " & SQLTranslator.TSQLDynamic("isnull(SKLAD_CIS_Nazvy.Nazev,'')", Language, False)
                        Q &= vbNewLine & " + ' ' + "
                        Q &= vbNewLine & " " & SQLTranslator.TSQLDynamic("isnull(SKLAD_Produkty.Eshop_Popis,'')", Language, False)
                        Q &= vbNewLine & " + ' ' + "
                        Q &= vbNewLine & " " & SQLTranslator.TSQLDynamic("isnull(SKLAD_Produkty.TecDoc_BrandName,'')", Language, True)
                        Q &= vbNewLine & "  )) As Nazev_" & CStr(Language) & ", "
                    End If
                Next

                ' isnull on each part keeps one missing column from nulling the whole
                ' concatenation; a product with every part empty yields only spaces and is dropped
                ' by the outer blank filter.
                Q &= vbNewLine & "			isnull(Nazev_2,'') + ' ' + isnull(SKLAD_CIS_Nazvy.Nazev,'') + ' ' + isnull(SKLAD_Produkty.Eshop_Popis,'') + ' ' + isnull(SKLAD_Produkty.TecDoc_BrandName,'')  "
                ' The configuration is read each time the property is evaluated, so a change
                ' applies to the next query built.
                If Config.Configuration(Of Config.Global.Catalogs.FullText).O.IncludeProductCode Then
                    Q &= vbNewLine & "			+ ' ' + isnull(SKLAD_Produkty.Kod_Zbozi,'') "
                End If
                If Config.Configuration(Of Config.Global.Catalogs.FullText).O.IncludeTecDocCode Then
                    Q &= vbNewLine & "			+ ' ' + isnull(SKLAD_Produkty.TecDoc_Kod,'') "
                End If
                Q &= vbNewLine & "			As  Nazev "
                Q &= vbNewLine & "FROM		SKLAD_Produkty With (nolock) "
                Q &= vbNewLine & "			LEFT JOIN "
                Q &= vbNewLine & "			SKLAD_CIS_Nazvy With (nolock) On SKLAD_CIS_Nazvy.ID= SKLAD_Produkty.ID_Nazev "
                ' Only level-1 products enter the index; MaintenanceRemoveLogInvalidItems applies
                ' the same level test to the change log.
                Q &= vbNewLine & "WHERE		ID_Level=1 "
                ' Wrapping the SELECT in DTBL lets the filter use the Nazev alias, which a WHERE
                ' on the inner SELECT could not reference, and lets callers append further AND
                ' conditions on DTBL's columns.
                Q &= vbNewLine & "			) DTBL WHERE RTrim(LTRIM(Nazev)) != '' "

                Return Q
            End Get
        End Property

        ''' <summary>
        ''' Reads every source row and, in memory, gives each distinct (language, normalized word)
        ''' an ID. It buffers catalog rows and product links in DataTables, bulk-copies them in
        ''' batches, then links, swaps and reindexes. Any exception is logged and skips the later
        ''' steps. Because the swap comes after TransferIndex, a failure up to that point leaves the
        ''' live tables as they were.
        ''' </summary>
        Private Sub RebuildIndex()

            ' Compared with Index, which grows once per record per language, so a flush happens
            ' only when that count lands on an exact multiple; anything left is written after the
            ' loop.
            Dim BufferLimit As Integer = 50000

            ' Per language, maps each normalized word that already has a full catalog row to its
            ' ID, so repeated words reuse one ID; it lives only for this run and is emptied in
            ' Finally.
            Dim Lookup As New SortedList(Of Languages, SortedList(Of String, Integer))

            ' Product-to-word links, bulk-copied into the staging table __FULLTEXT.
            Dim BufferIndex As New DataTable
            BufferIndex.Columns.Add("IDRecord", GetType(Integer))
            BufferIndex.Columns.Add("IDFullText", GetType(Integer))

            ' Catalog rows for GLOBAL_FullTextCatalog_TEMP; DateCreated is never filled or mapped,
            ' so the column default supplies it.
            Dim BufferCatalog As New DataTable
            BufferCatalog.Columns.Add("ID", GetType(Integer))
            BufferCatalog.Columns.Add("IDLanguage", GetType(Integer))
            BufferCatalog.Columns.Add("IsFull", GetType(Integer))
            BufferCatalog.Columns.Add("IDFullItem", GetType(Integer))
            BufferCatalog.Columns.Add("TextNormal", GetType(String))
            BufferCatalog.Columns.Add("TextInverted", GetType(String))
            BufferCatalog.Columns.Add("DateCreated", GetType(DateTime))

            Dim Normal As String = ""
            Dim NormalRight As String = ""
            Dim Reversed As String = ""
            Dim NormalPart As String = ""
            Dim ReversedRight As String = ""

            Try

                Using Cmd As New SQLCommand

                    Dim Index As Integer = 0
                    Dim IndexPercentage As Integer
                    Dim TotalCount As Integer = 0

                    ' Drops and recreates both _TEMP tables and empties __FULLTEXT; its errors are
                    ' only logged, so the run continues either way.
                    TemporaryTablesCreate()

                    Dim Q As String = Me.FullRecordsTextQuery

                    ' Ten minutes (600 seconds) for the count; the same command then streams the
                    ' main query.
                    Cmd.CommandTimeout = 10 * 60
                    Cmd.CommandText = "SELECT Count(*) FROM (" & Q & ") DTBL  "
                    TotalCount = Cmd.ScalarInt32

                    ' Progress counts one step per record per language, e.g. 1,000 rows and 3
                    ' languages give a total of 3,000.
                    TotalCount *= Me.Engine.SupportedLanguages.Count

                    Dim T1 As DateTime = Now

                    Cmd.CommandText = Q

                    ' One counter numbers full and suffix rows across all languages, so each
                    ' buffered catalog row gets a distinct ID starting at 1.
                    Dim IndexIDInc As Integer = 0

                    Do While Cmd.Read


                        If Me.RecordSleepTime > 0 Then Thread.Sleep(Me.RecordSleepTime)

                        ' Cancellation drops the _TEMP tables and leaves before any swap, so the
                        ' live tables stay unchanged; Finally still clears Lookup.
                        If Me.CancelPending Then

                            Me.CancelRebuild()
                            Exit Sub

                        End If

                        For Each Language As Languages In Me.Engine.SupportedLanguages

                            ' Each language's dictionary is created on first use.
                            If Not Lookup.ContainsKey(Language) Then Lookup.Add(Language, New SortedList(Of String, Integer))

                            ' Empty default text moves straight to the next record, skipping the
                            ' remaining languages and the progress step for this record.
                            If Cmd.Reader("Nazev", String.Empty).ToString.Length = 0 Then Continue Do 'Name is empty

                            Dim Texts As Array = Nothing

                            ' The default language reads Nazev; each other language reads its own
                            ' Nazev_ column.
                            If Language = Engine.DefaultLanguage Then
                                Texts = Me.Engine.PrepareKeyWords(CStr(Cmd.Reader("Nazev")))
                            Else
                                Texts = Me.Engine.PrepareKeyWords(CStr(Cmd.Reader("Nazev_" & CInt(Language))))
                            End If

                            ' No keywords for this language also moves to the next record,
                            ' skipping later languages.
                            If Texts.Length = 0 Then Continue Do

                            For Each Text As String In Texts

                                If Text.Length = 0 Then Continue For

                                ' Latin words are normalized with NxNormalize and Cyrillic words
                                ' are kept as they are; the resulting Normal is both the
                                ' dictionary key and the text that gets hashed.
                                Select Case (New Ixleza.ERP.Culture.Language(Language)).Charset
                                    Case Charsets.Latin
                                        Normal = Text.NxNormalize()
                                    Case Charsets.Cyrillic
                                        Normal = Text
                                End Select

                                NormalRight = Normal
                                ' TextInverted stores the hash of this reversed form, and
                                ' IndexCreate gives it its own index.
                                Reversed = Normal.Reverse

                                Dim IDCatalog As Integer = -1

                                ' A word already seen in this language reuses its ID and adds only
                                ' a link row below.
                                If Lookup(Language).ContainsKey(Normal) Then

                                    IDCatalog = Lookup(Language).Item(Normal)

                                Else

                                    ' A new word gets the next ID and one full row (IsFull=1)
                                    ' whose IDFullItem equals its own ID.
                                    IndexIDInc += 1
                                    IDCatalog = IndexIDInc
                                    Lookup(Language).Add(Normal, IDCatalog)

                                    Dim DrCtlg As DataRow = BufferCatalog.Rows.Add

                                    DrCtlg.Item("ID") = IDCatalog
                                    DrCtlg.Item("IDLanguage") = Language
                                    DrCtlg.Item("IsFull") = 1
                                    DrCtlg.Item("IDFullItem") = IDCatalog
                                    ' Hashes are taken of the upper-cased text, so words that
                                    ' differ only in case give the same TextNormal.
                                    DrCtlg.Item("TextNormal") = Me.GetMD5UnicodeHash(NormalRight.ToUpper)
                                    DrCtlg.Item("TextInverted") = Me.GetMD5UnicodeHash(Reversed.ToUpper)

                                    ' Words judged to be codes get no suffix rows. Every other
                                    ' word gets one partial row (IsFull=0) per proper suffix, each
                                    ' pointing back to the full row through IDFullItem. For a
                                    ' 5-letter word, ni runs from 1 to 4, giving parts of 4, 3, 2
                                    ' and 1 characters for both the normal and the reversed text.
                                    If Not Me.Engine.IsProbablyCode(Normal) Then
                                        For ni As Integer = 1 To Normal.Length - 1

                                            IndexIDInc += 1

                                            ' Right takes Normal.Length - ni characters, so the
                                            ' part shrinks by one each step and never reaches zero
                                            ' length.
                                            NormalPart = NormalRight.Right(Normal.Length - ni)
                                            ReversedRight = Reversed.Right(Normal.Length - ni)

                                            Dim DrCtlgN As DataRow = BufferCatalog.Rows.Add

                                            DrCtlgN.Item("ID") = IndexIDInc
                                            DrCtlgN.Item("IDLanguage") = Language
                                            DrCtlgN.Item("IsFull") = 0
                                            DrCtlgN.Item("IDFullItem") = IDCatalog
                                            DrCtlgN.Item("TextNormal") = Me.GetMD5UnicodeHash(NormalPart.ToUpper)
                                            DrCtlgN.Item("TextInverted") = Me.GetMD5UnicodeHash(ReversedRight.ToUpper)

                                        Next
                                    End If

                                End If

                                ' One link per keyword occurrence, so a word repeated within a
                                ' product's text adds duplicate pairs; TransferIndex later keeps
                                ' only distinct pairs.
                                Dim DrInx As DataRow = BufferIndex.Rows.Add

                                DrInx.Item("IDRecord") = Cmd.Reader("ID")
                                DrInx.Item("IDFullText") = IDCatalog

                            Next

                            'REPORT
                            Index += 1

                            ' Reports every 50 steps, where a step is one record in one language.
                            If Index Mod 50 = 0 Then

                                IndexPercentage = CInt(100 / TotalCount * Index)

                                Me.ReportProgress(TotalCount, Index, "Rebuilding full-text catalog")

                            End If

                        Next


                        ' Both buffers are written and emptied together; links go to __FULLTEXT,
                        ' not to the _TEMP index table, until TransferIndex moves them.
                        If (Index Mod BufferLimit = 0) Then

                            'Add To Temp Index
                            Me.BulInsertIndex(BufferIndex)

                            'Add To Catalog
                            Me.BulkInsertCatalog(BufferCatalog)

                        End If

                    Loop

                End Using

                'REST
                'Add To Index 
                Me.BulInsertIndex(BufferIndex)

                'Add To Catalog
                Me.BulkInsertCatalog(BufferCatalog)

                ' Links must reach GLOBAL_FullTextIndex_TEMP before the swap, since the swap
                ' renames that table to the live name and then drops __FULLTEXT.
                Me.TransferIndex()

                ' IndexDrop and TemporaryTablesToPermanent only log their errors, so the run goes
                ' on to Reindex even if one of them fails.
                Me.IndexDrop()
                Me.TemporaryTablesToPermanent()

                ' The renamed _TEMP tables carry only their primary keys, so the nonclustered
                ' indexes are created here after the rebuild.
                Me.Reindex()

            Catch ex As Exception
                ' Errors from the count, the read loop, the bulk copies or TransferIndex land here
                ' and stop the remaining steps.
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Finally
                ' Releases the in-memory dictionaries on every exit, including cancellation.
                Lookup.Clear()
            End Try

        End Sub

        ''' <summary>
        ''' Drops both _TEMP tables; __FULLTEXT is left as it is and gets emptied by the next
        ''' TemporaryTablesCreate.
        ''' </summary>
        Private Sub CancelRebuild()

            Me.TemporaryTablesClear()

        End Sub

        ''' <summary>
        ''' Copies buffered catalog rows into GLOBAL_FullTextCatalog_TEMP over a new connection for
        ''' each call, mapping six columns by name. Rows are cleared only after WriteToServer
        ''' returns, so a failed copy throws to RebuildIndex with the buffer still filled.
        ''' </summary>
        Private Sub BulkInsertCatalog(ByVal Table As DataTable)

            Using SQLBulk As New Microsoft.Data.SqlClient.SqlBulkCopy(New SQLConnection().cn)

                SQLBulk.ColumnMappings.Add("ID", "ID")
                SQLBulk.ColumnMappings.Add("IDLanguage", "IDLanguage")
                SQLBulk.ColumnMappings.Add("IsFull", "IsFull")
                SQLBulk.ColumnMappings.Add("IDFullItem", "IDFullItem")
                SQLBulk.ColumnMappings.Add("TextNormal", "TextNormal")
                SQLBulk.ColumnMappings.Add("TextInverted", "TextInverted")

                SQLBulk.DestinationTableName = "GLOBAL_FullTextCatalog_TEMP"

                SQLBulk.WriteToServer(Table)

            End Using

            Table.Rows.Clear()

        End Sub

        ''' <summary>
        ''' Same pattern for link rows into __FULLTEXT, which has no key, so duplicate pairs are
        ''' accepted at this stage.
        ''' </summary>
        Private Sub BulInsertIndex(ByVal Table As DataTable)

            Using SQLBulk As New Microsoft.Data.SqlClient.SqlBulkCopy(New SQLConnection().cn)

                SQLBulk.ColumnMappings.Add("IDRecord", "IDRecord")
                SQLBulk.ColumnMappings.Add("IDFullText", "IDFullText")

                SQLBulk.DestinationTableName = "__FULLTEXT"

                SQLBulk.WriteToServer(Table)

            End Using

            Table.Rows.Clear()

        End Sub

        ''' <summary>
        ''' Hashes the UTF-16 (Encoding.Unicode) bytes of the string with MD5 and returns the
        ''' 16-byte digest as 32 upper-case hex digits. X2 gives two digits per byte, which fills
        ''' the varchar(32) hash columns exactly.
        ''' </summary>
        Private Function GetMD5UnicodeHash(ByVal Str As String) As String

            Using MD5 As MD5 = MD5.Create

                Dim Hash() As Byte = MD5.ComputeHash(System.Text.Encoding.Unicode.GetBytes(Str))

                Dim Builder As New StringBuilder

                For i As Integer = 0 To Hash.Length - 1
                    Builder.Append(Hash(i).ToString("X2"))
                Next

                Return Builder.ToString

            End Using

        End Function

        ''' <summary>
        ''' Drops each _TEMP table if it exists; errors are logged, not thrown.
        ''' </summary>
        Private Sub TemporaryTablesClear()

            Try

                Using Cmd As New SQLCommand

                    Dim Q As String = " IF EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[GLOBAL_FullTextCatalog_TEMP]') AND type in (N'U')) " & _
                    " BEGIN " & _
                    "	DROP TABLE [dbo].[GLOBAL_FullTextCatalog_TEMP] " & _
                    " END "

                    Cmd.CommandText = Q

                    Cmd.ExecuteNonQuery(3)

                    Q = " IF EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[GLOBAL_FullTextIndex_TEMP]') AND type in (N'U')) " & _
                    " BEGIN " & _
                    "	DROP TABLE [dbo].[GLOBAL_FullTextIndex_TEMP] " & _
                    " END "

                    Cmd.CommandText = Q

                    Cmd.ExecuteNonQuery(3)

                End Using


            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try

        End Sub

        ''' <summary>
        ''' Each _TEMP table is dropped if present and then created, so the following IF NOT EXISTS
        ''' builds it afresh and every rebuild starts empty; errors are logged only.
        ''' </summary>
        Private Sub TemporaryTablesCreate()

            Try

                Using Cmd As New SQLCommand

                    ' Constraint names carry _TEMP so they do not clash with the live table's
                    ' constraints. TemporaryTablesToPermanent renames exactly these names, so both
                    ' lists must change together. The getdate() default fills DateCreated during
                    ' the bulk copy.
                    Dim Q As String = " IF EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[GLOBAL_FullTextCatalog_TEMP]') AND type in (N'U')) " & _
                    " BEGIN " & _
                    "	DROP TABLE [dbo].[GLOBAL_FullTextCatalog_TEMP] " & _
                    " END " & _
                    " IF NOT EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[GLOBAL_FullTextCatalog_TEMP]') AND type in (N'U')) " & _
                    " BEGIN " & _
                    " CREATE TABLE [dbo].[GLOBAL_FullTextCatalog_TEMP]( " & _
                    " 	[ID] [int] IDENTITY(1,1) NOT NULL, " & _
                    " 	[IDLanguage] [int] NOT NULL, " & _
                    " 	[IsFull] [int] NOT NULL, " & _
                    " 	[IDFullItem] [int] NOT NULL, " & _
                    " 	[TextNormal] [varchar](32) NOT NULL, " & _
                    " 	[TextInverted] [varchar](32) NOT NULL, " & _
                    " 	[DateCreated] [datetime] NOT NULL, " & _
                    "  CONSTRAINT [PK_GLOBAL_FullTextCatalog_TEMP] PRIMARY KEY CLUSTERED  " & _
                    " ( " & _
                    " 	[ID] ASC " & _
                    " )WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY] " & _
                    " ) ON [PRIMARY] " & _
                    " ALTER TABLE [dbo].[GLOBAL_FullTextCatalog_TEMP] ADD  CONSTRAINT [DF_GLOBAL_FullTextCatalog_IDLanguage_TEMP]  DEFAULT ((-1)) FOR [IDLanguage] " & _
                    " ALTER TABLE [dbo].[GLOBAL_FullTextCatalog_TEMP] ADD  CONSTRAINT [DF_GLOBAL_FullTextCatalog_IsFull_TEMP]  DEFAULT ((0)) FOR [IsFull] " & _
                    " ALTER TABLE [dbo].[GLOBAL_FullTextCatalog_TEMP] ADD  CONSTRAINT [DF_GLOBAL_FullTextCatalog_IDFullItem_TEMP]  DEFAULT ((-1)) FOR [IDFullItem] " & _
                    " ALTER TABLE [dbo].[GLOBAL_FullTextCatalog_TEMP] ADD  CONSTRAINT [DF_GLOBAL_FullTextCatalog_Date_TEMP]  DEFAULT (getdate()) FOR [DateCreated] " & _
                    " END "

                    Cmd.CommandText = Q

                    Cmd.ExecuteNonQuery(3)

                    ' The composite primary key on IDRecord and IDFullText rejects duplicate
                    ' links, which is why TransferIndex inserts distinct pairs only.
                    Q = " IF EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[GLOBAL_FullTextIndex_TEMP]') AND type in (N'U')) " & _
                    " BEGIN " & _
                    "	DROP TABLE [dbo].[GLOBAL_FullTextIndex_TEMP] " & _
                    " END " & _
                    " IF NOT EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[GLOBAL_FullTextIndex_TEMP]') AND type in (N'U')) " & _
                    " BEGIN " & _
                    " CREATE TABLE [dbo].[GLOBAL_FullTextIndex_TEMP]( " & _
                    " 	[IDRecord] [int] NOT NULL, " & _
                    " 	[IDFullText] [int] NOT NULL, " & _
                    " 	[Date] [datetime] NULL, " & _
                    "  CONSTRAINT [PK_GLOBAL_FullTextIndex_TEMP] PRIMARY KEY CLUSTERED  " & _
                    " ( " & _
                    " 	[IDRecord] ASC, " & _
                    " 	[IDFullText] ASC " & _
                    " ) WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY] " & _
                    " ) ON [PRIMARY] " & _
                    " ALTER TABLE [dbo].[GLOBAL_FullTextIndex_TEMP] ADD  CONSTRAINT [DF_GLOBAL_FullTextIndex_Date_TEMP]  DEFAULT (getdate()) FOR [Date] " & _
                    " END "

                    Cmd.CommandText = Q

                    Cmd.ExecuteNonQuery(3)

                    ' __FULLTEXT is a staging table with no key; it is created when missing and
                    ' truncated otherwise.
                    Q = "IF NOT EXISTS (SELECT id from sysobjects where name = '__FULLTEXT' and [Type]='U') " & _
                    " BEGIN CREATE TABLE	__FULLTEXT 				(" & _
                    "				IDRecord int NOT NULL , " & _
                    "				IDFullText int NOT NULL" & _
                    "				) 				 END" & _
                    "	ELSE" & _
                    "	BEGIN" & _
                    "		TRUNCATE TABLE __FULLTEXT END	"

                    Cmd.CommandText = Q

                    Cmd.ExecuteNonQuery(3)

                End Using


            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try

        End Sub

        ''' <summary>
        ''' Swaps the rebuilt tables in. For the index and then the catalog, it drops the live table
        ''' if present and renames the _TEMP table and its constraints to the live names; afterwards
        ''' it drops __FULLTEXT. The swap runs as one batch with a five-minute timeout, and errors
        ''' are only logged.
        ''' </summary>
        Private Sub TemporaryTablesToPermanent()

            Try

                Using Cmd As New SQLCommand

                    Dim Q As String

                    Cmd.CommandTimeout = (60 * 5)

                    Q = "IF  EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[GLOBAL_FullTextIndex]') AND type in (N'U')) " & _
                    "DROP TABLE [dbo].[GLOBAL_FullTextIndex] " & _
                    "EXEC sp_rename GLOBAL_FullTextIndex_TEMP, GLOBAL_FullTextIndex EXEC sp_rename PK_GLOBAL_FullTextIndex_TEMP, PK_GLOBAL_FullTextIndex " & _
                    "EXEC sp_rename DF_GLOBAL_FullTextIndex_Date_TEMP, DF_GLOBAL_FullTextIndex_Date " & _
                    "IF  EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[GLOBAL_FullTextCatalog]') AND type in (N'U')) " & _
                    "DROP TABLE [dbo].[GLOBAL_FullTextCatalog] " & _
                    "EXEC sp_rename GLOBAL_FullTextCatalog_TEMP, GLOBAL_FullTextCatalog " & _
                    "EXEC sp_rename PK_GLOBAL_FullTextCatalog_TEMP, PK_GLOBAL_FullTextCatalog " & _
                    "EXEC sp_rename DF_GLOBAL_FullTextCatalog_Date_TEMP, DF_GLOBAL_FullTextCatalog_Date " & _
                    "EXEC sp_rename DF_GLOBAL_FullTextCatalog_IDFullItem_TEMP, DF_GLOBAL_FullTextCatalog_IDFullItem " & _
                    "EXEC sp_rename DF_GLOBAL_FullTextCatalog_IDLanguage_TEMP, DF_GLOBAL_FullTextCatalog_IDLanguage " & _
                    "EXEC sp_rename DF_GLOBAL_FullTextCatalog_IsFull_TEMP, DF_GLOBAL_FullTextCatalog_IsFull "

                    Cmd.CommandText = Q

                    Cmd.ExecuteNonQuery(3)

                    ' The staging table is not needed once TransferIndex has run;
                    ' TemporaryTablesCreate recreates it on the next rebuild.
                    Cmd.CommandText = "DROP TABLE __FULLTEXT "

                    Cmd.ExecuteNonQuery(3)

                End Using


            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try

        End Sub

        ''' <summary>
        ''' Moves links from __FULLTEXT into GLOBAL_FullTextIndex_TEMP as distinct pairs, with
        ''' EXCEPT skipping pairs already there, so the primary key holds. For example, a product
        ''' whose text names the same word twice yields two staged rows and one link. The insert may
        ''' run 25 minutes, and the staging table is then truncated with a 10-second timeout. Errors
        ''' are not caught here and reach RebuildIndex.
        ''' </summary>
        Private Sub TransferIndex()
            Using Cmd As New SQLCommand

                Cmd.CommandText = "INSERT INTO		GLOBAL_FullTextIndex_TEMP " & _
                    "					( " & _
                    "					IDRecord, " & _
                    "					IDFullText " & _
                    "					) " & _
                    "SELECT DISTINCT	IDRecord, " & _
                    "					IDFullText" & _
                    " FROM				__FULLTEXT " & _
                    "					EXCEPT SELECT DISTINCT	IDRecord, " & _
                    "					IDFullText FROM				GLOBAL_FullTextIndex_TEMP "

                Cmd.CommandTimeout = 25 * 60

                Cmd.ExecuteNonQuery(2)

                Cmd.CommandText = "TRUNCATE TABLE __FULLTEXT "

                Cmd.CommandTimeout = 10

                Cmd.ExecuteNonQuery(2)

            End Using
        End Sub

        ''' <summary>
        ''' Drops the two hash indexes on GLOBAL_FullTextCatalog and the one on GLOBAL_FullTextIndex
        ''' where they exist, each as its own command; errors are logged only.
        ''' </summary>
        Public Sub IndexDrop()

            Try

                Using Cmd As New SQLCommand

                    Cmd.CommandTimeout = (60 * 10)

                    Dim Q As String = ""

                    Q = "IF  EXISTS (SELECT * FROM sys.indexes WHERE object_id = OBJECT_ID(N'[dbo].[GLOBAL_FullTextCatalog]') AND name = N'ix_GLOBAL_FullTextCatalog_Invert') " & vbNewLine
                    Q &= "DROP INDEX [ix_GLOBAL_FullTextCatalog_Invert] ON [dbo].[GLOBAL_FullTextCatalog] " & vbNewLine

                    Cmd.CommandText = Q

                    Cmd.ExecuteNonQuery(3)

                    Q = "IF  EXISTS (SELECT * FROM sys.indexes WHERE object_id = OBJECT_ID(N'[dbo].[GLOBAL_FullTextCatalog]') AND name = N'ix_GLOBAL_FullTextCatalog_Normal') " & vbNewLine
                    Q &= "DROP INDEX [ix_GLOBAL_FullTextCatalog_Normal] ON [dbo].[GLOBAL_FullTextCatalog] " & vbNewLine

                    Cmd.CommandText = Q

                    Cmd.ExecuteNonQuery(3)

                    Q = "IF  EXISTS (SELECT * FROM sys.indexes WHERE object_id = OBJECT_ID(N'[dbo].[GLOBAL_FullTextIndex]') AND name = N'ix_GLOBAL_FullTextIndex') " & vbNewLine
                    Q &= "DROP INDEX [ix_GLOBAL_FullTextIndex] ON [dbo].[GLOBAL_FullTextIndex] " & vbNewLine

                    Cmd.CommandText = Q

                    Cmd.ExecuteNonQuery(3)

                End Using

            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try

        End Sub

        ''' <summary>
        ''' Recreates the three nonclustered indexes if they are missing. The catalog indexes lead
        ''' with TextInverted or TextNormal, then IDLanguage and IsFull, and include IDFullItem and
        ''' ID, which covers the hash lookup in TrackerUpdateCatalog. The index on
        ''' GLOBAL_FullTextIndex keys on IDFulltext and includes IDRecord, going from a word to its
        ''' products.
        ''' </summary>
        Public Sub IndexCreate()

            Try

                Using Cmd As New SQLCommand

                    Cmd.CommandTimeout = (60 * 10)

                    Dim Q As String = ""

                    Q = "IF NOT EXISTS (SELECT * FROM sys.indexes WHERE object_id = OBJECT_ID(N'[dbo].[GLOBAL_FullTextCatalog]') AND name = N'ix_GLOBAL_FullTextCatalog_Invert') " & vbNewLine
                    Q &= "CREATE NONCLUSTERED INDEX [ix_GLOBAL_FullTextCatalog_Invert] ON [dbo].[GLOBAL_FullTextCatalog] " & vbNewLine
                    Q &= "( " & vbNewLine
                    Q &= "	[TextInverted] ASC, " & vbNewLine
                    Q &= "	[IDLanguage] ASC, " & vbNewLine
                    Q &= "	[IsFull] ASC " & vbNewLine
                    Q &= ") " & vbNewLine
                    Q &= "INCLUDE ( 	[IDFullItem], " & vbNewLine
                    Q &= "	[ID]) WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, SORT_IN_TEMPDB = OFF, DROP_EXISTING = OFF, ONLINE = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY] " & vbNewLine

                    Cmd.CommandText = Q

                    Cmd.ExecuteNonQuery(3)

                    Q = "IF NOT EXISTS (SELECT * FROM sys.indexes WHERE object_id = OBJECT_ID(N'[dbo].[GLOBAL_FullTextCatalog]') AND name = N'ix_GLOBAL_FullTextCatalog_Normal') " & vbNewLine
                    Q &= "CREATE NONCLUSTERED INDEX [ix_GLOBAL_FullTextCatalog_Normal] ON [dbo].[GLOBAL_FullTextCatalog] " & vbNewLine
                    Q &= "( " & vbNewLine
                    Q &= "	[TextNormal] ASC, " & vbNewLine
                    Q &= "	[IDLanguage] ASC, " & vbNewLine
                    Q &= "	[IsFull] ASC " & vbNewLine
                    Q &= ") " & vbNewLine
                    Q &= "INCLUDE ( 	[IDFullItem], " & vbNewLine
                    Q &= "	[ID]) WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, SORT_IN_TEMPDB = OFF, DROP_EXISTING = OFF, ONLINE = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY] " & vbNewLine

                    Cmd.CommandText = Q

                    Cmd.ExecuteNonQuery(3)

                    Q = "IF NOT EXISTS (SELECT * FROM sys.indexes WHERE object_id = OBJECT_ID(N'[dbo].[GLOBAL_FullTextIndex]') AND name = N'ix_GLOBAL_FullTextIndex') " & vbNewLine
                    Q &= "CREATE NONCLUSTERED INDEX [ix_GLOBAL_FullTextIndex] ON [dbo].[GLOBAL_FullTextIndex] " & vbNewLine
                    Q &= "( " & vbNewLine
                    Q &= "	[IDFulltext] ASC " & vbNewLine
                    Q &= ") " & vbNewLine
                    Q &= "INCLUDE ( 	[IDRecord]) WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, SORT_IN_TEMPDB = OFF, DROP_EXISTING = OFF, ONLINE = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY] " & vbNewLine

                    Cmd.CommandText = Q

                    Cmd.ExecuteNonQuery(3)

                End Using

            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try

        End Sub

        ''' <summary>
        ''' Drops the nonclustered indexes, rebuilds both live tables with DBCC DBREINDEX, then
        ''' creates the indexes again. A failing DBCC skips IndexCreate and is logged here.
        ''' </summary>
        Public Sub Reindex()
            Try

                Me.IndexDrop()

                Using Cmd As New SQLCommand

                    Cmd.CommandTimeout = (60 * 10)

                    Dim Q As String = ""

                    Q = "DBCC DBREINDEX (GLOBAL_FullTextCatalog) " & vbNewLine

                    Cmd.CommandText = Q

                    Cmd.ExecuteNonQuery(3)

                    Q = "DBCC DBREINDEX (GLOBAL_FullTextIndex) " & vbNewLine

                    Cmd.CommandText = Q

                    Cmd.ExecuteNonQuery(3)

                End Using

                Me.IndexCreate()

            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try

        End Sub

        ''' <summary>
        ''' The worker thread receives its own ID and type, and requests on the same instance are
        ''' processed one at a time.
        ''' </summary>
        Public Sub TrackChangeAsync(ByVal ID As Integer, ByVal Type As RecordType)

            ' No handle is kept and nothing waits for the thread; errors are logged inside the
            ' private TrackChange.
            Dim Trd As New Thread(Sub() Me.TrackChange(ID, Type))
            Trd.Start()

        End Sub

        ''' <summary>
        ''' Publishes ID and Type in the shared fields and runs the private TrackChange under
        ''' TrackLock, then resets AsyncTrackID to -1, while AsyncTrackType keeps its last value.
        ''' </summary>
        Public Sub TrackChange(ByVal ID As Integer, ByVal Type As RecordType)

            SyncLock Me.TrackLock
                Me.AsyncTrackID = ID
                Me.AsyncTrackType = Type

                Me.TrackChange()
                Me.AsyncTrackID = -1
            End SyncLock

        End Sub

        ''' <summary>
        ''' Reindexes one product or, for RecordType.Name, every level-1 product with that ID_Nazev.
        ''' For each row found, it removes the matching log entry, deletes the product's links and
        ''' re-adds them per language. Catalog rows are only reused or added here, never deleted. A
        ''' record that fails the query's filters (not level 1, or blank text) returns no row, so
        ''' its old links and log entry stay.
        ''' </summary>
        Private Sub TrackChange()

            If AsyncTrackID <> -1 Then

                Try

                    Using Cmd As New SQLCommand

                        ' Five seconds, as this runs on demand for a single record.
                        Cmd.CommandTimeout = 5

                        ' The appended AND lands in DTBL's outer WHERE, e.g. a name request for 42
                        ' ends the query with "!= '' AND ID_Nazev=42".
                        Cmd.CommandText = Me.FullRecordsTextQuery & If(Me.AsyncTrackType = RecordType.Name, " AND ID_Nazev=", " AND ID=") & CStr(Me.AsyncTrackID)

                        Do While Cmd.Read
                            ' Removes the log entry of the requested kind, keyed by the name ID or
                            ' the product ID.
                            Me.TrackerRemoveLogItem(Cmd.Reader(If(Me.AsyncTrackType = RecordType.Name, "ID_Nazev", "ID")), Me.AsyncTrackType)
                            Me.TrackerRemoveIndexItem(Cmd.Reader("ID"))
                            For Each Language As Languages In Me.Engine.SupportedLanguages
                                Me.TrackerUpdateCatalog(Cmd.Reader("ID"), CStr(Cmd.Reader(If(Language = Me.Engine.DefaultLanguage, "Nazev", "Nazev_" & CInt(Language)), "")), Language)
                            Next
                        Loop

                    End Using

                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                End Try

            End If

        End Sub

        ''' <summary>
        ''' Replays the change log. It first purges entries that no longer refer to level-1
        ''' products. It then selects every product whose own ID is logged with IDType 1 or whose
        ''' name ID is logged with IDType 2, and for each one removes both kinds of log entry,
        ''' deletes its links and re-adds them per language. Errors from the purge and the deletes
        ''' are logged here and end the run, so entries not yet reached stay logged for the next
        ''' run.
        ''' </summary>
        Private Sub TrackChanges()

            Try

                'remove every hanging invalid item from log
                Me.MaintenanceRemoveLogInvalidItems()

                'start tracking
                Dim TotalCount As Integer = TrackedChanges
                ' TrackedChanges counts log rows and returns 0 on error, while Indexed counts
                ' products, so the two can differ; the last report sets progress to TotalCount.
                Dim Indexed As Integer = 0

                Me.ReportProgress(TotalCount, 0, "Full-text tracking changes")

                Using Cmd As New SQLCommand

                    Cmd.CommandTimeout = (60 * 5)

                    ' UNION merges both halves and drops duplicate rows, so a product logged both
                    ' by ID and by name is processed once.
                    Cmd.CommandText = Me.FullRecordsTextQuery & " AND ID IN (SELECT distinct(IDRecord) FROM GLOBAL_FullTextChangeTrack with (nolock) WHERE IDType=1) UNION " & Me.FullRecordsTextQuery & " AND ID_Nazev IN (SELECT distinct(IDRecord) FROM GLOBAL_FullTextChangeTrack with (nolock)  WHERE IDType=2) "

                    Do While Cmd.Read

                        'Remove  track
                        Me.TrackerRemoveLogItem(Cmd.Reader("ID"), RecordType.CatalogueCard)
                        ' A name entry is shared by every product with that ID_Nazev, so the first
                        ' of them deletes it.
                        Me.TrackerRemoveLogItem(Cmd.Reader("ID_Nazev"), RecordType.Name)

                        'Remove from index
                        Me.TrackerRemoveIndexItem(Cmd.Reader("ID"))

                        'Update  Catalog IDProduct or Name
                        If Cmd.Reader("Nazev") IsNot DBNull.Value Then
                            For Each Language As Languages In Me.Engine.SupportedLanguages
                                Me.TrackerUpdateCatalog(Cmd.Reader("ID"), CStr(Cmd.Reader(If(Language = Me.Engine.DefaultLanguage, "Nazev", "Nazev_" & CInt(Language)), "")), Language)
                            Next
                        End If

                        ' The pause comes after the product is fully reindexed.
                        If Me.RecordSleepTime > 0 Then Thread.Sleep(Me.RecordSleepTime)

                        Indexed += 1

                        If Indexed Mod 100 = 0 Then
                            Me.ReportProgress(TotalCount, Indexed, "Full-text tracking changes")
                        End If

                        ' Cancellation is checked only after a product is fully handled, so no
                        ' product is left half reindexed; the final completion report is skipped.
                        If Me.CancelPending Then Exit Sub

                    Loop

                End Using

                ' Reports completion by passing TotalCount as both total and current value.
                Me.ReportProgress(TotalCount, TotalCount, "Full-text tracking changes")

            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try

        End Sub


        ''' <summary>
        ''' Deletes log rows whose IDRecord is not a level-1 product (IDType 1) or not the name of
        ''' one (IDType 2). Errors are rethrown, so
        ''' TrackChanges logs them and stops before processing any record.
        ''' </summary>
        Private Sub MaintenanceRemoveLogInvalidItems()

            Try

                Using Cmd As New SQLCommand

                    Cmd.CommandTimeout = (60 * 10)

                    ' A name entry is kept only while some level-1 product still uses that name
                    ' ID. The IS NOT NULL filter matters because NOT IN over a list containing
                    ' NULL matches no rows.
                    Cmd.CommandText = "DELETE GLOBAL_FullTextChangeTrack WHERE (IDType=1 AND IDRecord not in (SELECT ID FROM SKLAD_Produkty WHERE ID_Level=1)) OR (IDType=2 AND IDRecord not in (SELECT ID_Nazev FROM SKLAD_Produkty WHERE ID_Level=1 AND ID_Nazev IS NOT NULL))"

                    Cmd.ExecuteNonQuery(3)

                End Using

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Deletes every log entry of one kind for one ID; errors are rethrown and end the caller's
        ''' loop.
        ''' </summary>
        Private Sub TrackerRemoveLogItem(ByVal IDRecord As Integer, ByVal Type As RecordType)

            Try

                Using Cmd As New SQLCommand

                    Cmd.CommandTimeout = (60 * 10)

                    Cmd.CommandText = "DELETE GLOBAL_FullTextChangeTrack WHERE IDRecord = " & IDRecord & " AND IDType=" & CInt(Type)

                    Cmd.ExecuteNonQuery(3)

                End Using

            Catch ex As Exception
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' Deletes every link of a product from the live GLOBAL_FullTextIndex so
        ''' TrackerUpdateCatalog can add the current set; catalog rows stay.
        ''' </summary>
        Private Sub TrackerRemoveIndexItem(ByVal IDRecord As Integer)

            Try

                Using Cmd As New SQLCommand

                    Cmd.CommandTimeout = (60 * 10)

                    Cmd.CommandText = "DELETE GLOBAL_FullTextIndex WHERE IDRecord = " & IDRecord

                    Cmd.ExecuteNonQuery(3)

                End Using

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Deletes catalog rows whose ID no index row references through IDFullText, whether full
        ''' or partial; errors are rethrown.
        ''' </summary>
        Private Sub MaintenanceRemoveBlindfoldCatalogItem()


            Try

                Using Cmd As New SQLCommand

                    Cmd.CommandTimeout = (60 * 10)

                    Cmd.CommandText = "DELETE GLOBAL_FullTextCatalog WHERE ID not in (SELECT IDFullText FROM GLOBAL_FullTextIndex with (nolock)) "

                    Cmd.ExecuteNonQuery(3)

                End Using

            Catch ex As Exception
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' Adds one product's links for one language from its text. For each keyword it finds the
        ''' full catalog row by hash in that language, or creates that row along with its suffix
        ''' rows. It then links the product to the row unless the link already exists. Hashes come
        ''' from dbo.fn_Hash in the database, and any exception is logged and ends only the
        ''' remaining keywords of this call.
        ''' </summary>
        Private Sub TrackerUpdateCatalog(ByVal IDRecord As Integer, ByVal Text As String, ByVal Language As Languages)

            Dim Normal As String = ""
            Dim NormalRight As String = ""
            Dim Reversed As String = ""
            Dim NormalPart As String = ""
            Dim ReversedRight As String = ""
            Dim KeyWords As Array

            Try

                ' Empty text ends the call early; callers pass "" for a null column.
                If (Text.ToString.Length = 0) Then Exit Sub

                KeyWords = Me.Engine.PrepareKeyWords(Text)

                If KeyWords.Length = 0 Then Exit Sub

                For Each Item As String In KeyWords

                    If Item.Length = 0 Then Continue For

                    ' As in the rebuild, the charset comes from the indexed language, and Cyrillic
                    ' words are hashed as they stand.
                    Select Case (New Ixleza.ERP.Culture.Language(Language)).Charset
                        Case Charsets.Latin
                            Normal = Item.NxNormalize()
                        Case Charsets.Cyrillic
                            Normal = Item
                    End Select

                    NormalRight = Normal
                    Reversed = Normal.Reverse

                    Dim IDCatalog As Integer = -1

                    Using Cmd As New SQLCommand


                        ' The lookup matches a full row with that hash in the indexed language.
                        ' Quotes are doubled so the word stays inside the SQL literal.
                        Cmd.CommandText = vbNewLine & " SELECT		ID FROM		GLOBAL_FullTextCatalog with (nolock) WHERE		TextNormal = dbo.fn_Hash('" & NormalRight.ToUpper.Replace("'", "''") & "')  AND 			IsFull = 1 AND IDLanguage = " & Cmd.AddParameter("IDLanguage", SqlDbType.Int, CInt(Language))

                        ' Any result not above zero, such as -1 when no row matches, takes the
                        ' insert branch.
                        IDCatalog = Cmd.ScalarInt32(-1, 15)

                        If IDCatalog > 0 Then

                            ' The existence check keeps a word repeated in the text from violating
                            ' the index table's composite primary key.
                            Cmd.CommandText = "IF NOT EXISTS  (SELECT * FROM GLOBAL_FullTextIndex WHERE IDRecord=" & IDRecord & " AND IDFullText = " & IDCatalog & ") BEGIN 	INSERT INTO	GLOBAL_FullTextIndex (IDRecord, IDFullText) VALUES (" & IDRecord & ", " & IDCatalog & ") END "

                            Cmd.ExecuteNonQuery()

                        Else

                            ' New rows take the indexed language (@IDLanguage, added by the lookup above),
                            ' and DateCreated from the column default.
                            Cmd.CommandText = vbNewLine & " INSERT INTO	GLOBAL_FullTextCatalog 				(				IDLanguage, IsFull, 				IDFullItem, 				TextNormal, 				TextInverted 				) VALUES			( 				@IDLanguage, 1, 				-1 , 				dbo.fn_Hash('" & NormalRight.ToUpper.Replace("'", "''") & "'), 				dbo.fn_Hash('" & Reversed.ToUpper.Replace("'", "''") & "') 				) UPDATE GLOBAL_FullTextCatalog SET IDFullItem = SCOPE_IDENTITY() WHERE ID = SCOPE_IDENTITY() SELECT			SCOPE_IDENTITY() "

                            ' The batch sets IDFullItem to the new row's own ID, matching the full
                            ' rows written by the rebuild, and returns that ID.
                            IDCatalog = Cmd.ScalarInt32(-1)

                            Cmd.CommandText = "IF NOT EXISTS (SELECT * FROM GLOBAL_FullTextIndex with (nolock) WHERE IDRecord=" & IDRecord & " AND IDFullText=" & IDCatalog & ") BEGIN		INSERT INTO GLOBAL_FullTextIndex (IDRecord, IDFullText) VALUES (" & IDRecord & ", " & IDCatalog & ") END	"

                            Cmd.ExecuteNonQuery()

                            'Descendants
                            If Not Me.Engine.IsProbablyCode(Normal) Then
                                ' Same suffix rows as RebuildIndex, e.g. a 6-character word adds
                                ' partial rows of 5, 4, 3, 2 and 1 characters, each with
                                ' IDFullItem set to the new full row; their own IDs come from the
                                ' identity column.
                                For NI As Integer = 1 To Normal.Length - 1

                                    NormalPart = NormalRight.Right(Normal.Length - NI)
                                    ReversedRight = Reversed.Right(Normal.Length - NI)

                                    Cmd.CommandText = vbNewLine & " INSERT INTO	GLOBAL_FullTextCatalog 				(				IDLanguage, IsFull, 				IDFullItem, 				TextNormal, 				TextInverted 				) VALUES			(				@IDLanguage, 0, 				" & IDCatalog & ", 				dbo.fn_Hash('" & NormalPart.ToUpper.Replace("'", "''") & "'), 				dbo.fn_Hash('" & ReversedRight.ToUpper.Replace("'", "''") & "') 				)				 "

                                    Cmd.ExecuteNonQuery()

                                Next
                            End If

                        End If

                    End Using

                Next

            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try

        End Sub

#Region "REPORTERS"

        ''' <summary>
        ''' Counts log rows; unlike the shared counters below, it rethrows errors instead of
        ''' returning 0.
        ''' </summary>
        Public ReadOnly Property ChangeTrackerCount() As Integer
            Get

                Try
                    Using Cmd As New SQLCommand

                        Cmd.CommandText = "SELECT Count(*) FROM GLOBAL_FullTextChangeTrack with (nolock) "

                        Return Cmd.ScalarInt32()

                    End Using

                Catch ex As Exception
                    Throw ex
                End Try

            End Get
        End Property

        ''' <summary>
        ''' Shared, so it can be read without an instance; on error it logs and returns 0, which
        ''' looks the same as an empty table.
        ''' </summary>
        Public Shared ReadOnly Property IndexRecords() As Integer
            Get

                Try
                    Using Cmd As New SQLCommand

                        Cmd.CommandText = "select count(*) from GLOBAL_FullTextIndex with (nolock) "

                        Return Cmd.ScalarInt32()

                    End Using

                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return 0
                End Try

            End Get
        End Property

        ''' <summary>
        ''' Same as IndexRecords for the catalog table; suffix rows are counted along with full
        ''' words.
        ''' </summary>
        Public Shared ReadOnly Property CatalogRecords() As Integer
            Get

                Try
                    Using Cmd As New SQLCommand

                        Cmd.CommandText = "select count(*) from GLOBAL_FullTextCatalog with (nolock) "

                        Return Cmd.ScalarInt32()

                    End Using

                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return 0
                End Try

            End Get
        End Property

        ''' <summary>
        ''' The same count as ChangeTrackerCount, but it returns 0 on error; TrackChanges uses it as
        ''' its progress total.
        ''' </summary>
        Public Shared ReadOnly Property TrackedChanges() As Integer
            Get

                Try
                    Using Cmd As New SQLCommand

                        Cmd.CommandText = "select count(*) from GLOBAL_FullTextChangeTrack with (nolock) "

                        Return Cmd.ScalarInt32()

                    End Using

                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return 0
                End Try

            End Get
        End Property


#End Region

    End Class

End Namespace
