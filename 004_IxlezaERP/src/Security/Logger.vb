Imports Ixleza.ERP.Database
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Security
''' <summary>
''' Objekt logujc zmny Formulaovch prvk, typy jsou enumerovny v nalezen enumerace.
''' </summary>
''' <remarks>
''' Metoda Add provd vlo polon do objektut kolekc. Metodu SaveLog se ulo do logu.
''' Metoda WriteLog provd vlo do logu, parametry zadat v procedue.
''' <APIExample>Example.ERP.Tabs.DetailTab.vb, Example.ERP.Reports.LogReport.vb</APIExample>
''' </remarks>
Public Class Logger
    Implements IDisposable

#Region " Helper panel"

    ''' <summary>
    ''' Struktura pomocha ukld hodnoty zstupnch symbol se vztahem k 
    ''' jednotliv psanm tabulkm.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class MultiValuePair
        Private _OriginalValue As Object
        Private _NewValue As Object
        Private _ChangeValueType As RecordChangeValueType
        Private _CustomDescription As String

        Public Sub New()
            Me.OriginalValue = Nothing
            Me.NewValue = Nothing
            Me.ChangeValueType = RecordChangeValueType._NA
            Me.CustomDescription = ""
        End Sub

        ''' <summary>
        ''' Pvodn hodnota.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property OriginalValue() As Object
            Get
                Return _OriginalValue
            End Get
            Set(ByVal value As Object)
                _OriginalValue = value
            End Set
        End Property

        ''' <summary>
        ''' Nov hodnota.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property NewValue() As Object
            Get
                Return _NewValue
            End Get
            Set(ByVal value As Object)
                _NewValue = value
            End Set
        End Property

        ''' <summary>
        ''' Typ logovan hodnoty.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property ChangeValueType() As RecordChangeValueType
            Get
                Return _ChangeValueType
            End Get
            Set(ByVal value As RecordChangeValueType)
                _ChangeValueType = value
            End Set
        End Property

        ''' <summary>
        ''' Uivatelsk popis zmny.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CustomDescription() As String
            Get
                Return _CustomDescription
            End Get
            Set(ByVal value As String)
                _CustomDescription = value
            End Set
        End Property

    End Class

#End Region

#Region " Instance"

    ''' <summary>
    ''' ID zznamu ke ktermu je vytvoena zmna.
    ''' </summary>
    ''' <remarks>-1 = Not assiged (nen pidlen),0= new (nov), > 0 = existing record (existujc zznam)</remarks>
    Private _IDRecord As Integer = -1

    Public Property IDRecord() As Integer
        Get
            Return _IDRecord
        End Get
        Set(ByVal value As Integer)
            _IDRecord = value
        End Set
    End Property

    ''' <summary>
    ''' Typ objektu ke ktermu je vytvoena zmna.
    ''' </summary>
    ''' <remarks></remarks>
    Private _RecordType As RecordTypes = RecordTypes._NA

    Public Property RecordType() As RecordTypes
        Get
            Return _RecordType
        End Get
        Set(ByVal value As RecordTypes)
            _RecordType = value
        End Set
    End Property

    ''' <summary>
    ''' Kolekce Vcenskch polo
    ''' </summary>
    ''' <remarks></remarks>
    Private _Items As New List(Of MultiValuePair)

    Public Property Items() As List(Of MultiValuePair)
        Get
            Return _Items
        End Get
        Set(ByVal value As List(Of MultiValuePair))
            _Items = value
        End Set
    End Property

    ''' <summary>
    ''' Vytvoen instance logovacho objektu.
    ''' <example>Example.ERP.Logger.New.vb</example>
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal IDRecord As Integer, ByVal RecordType As RecordTypes)
        Me.IDRecord = IDRecord
        Me.RecordType = RecordType
    End Sub

    ''' <summary>
    ''' Vlo hodnoty zmny do seznamu k uloen - push.
    ''' </summary>
    ''' <param name="ChangeValueType">Typ popisovan zmny.</param>
    ''' <param name="OriginalValue">Pvodn hodnota.</param>
    ''' <param name="NewValue">Nov hodnota.</param>
    ''' <param name="CustomDesc">Dal libovoln popis.</param>
    ''' <remarks></remarks>
    Public Sub Add(ByVal ChangeValueType As RecordChangeValueType, _
                   ByVal OriginalValue As Object, _
                   ByVal NewValue As Object, _
                   Optional ByVal CustomDesc As String = "")
        Dim item As New MultiValuePair
        item.ChangeValueType = ChangeValueType
        item.OriginalValue = OriginalValue
        item.NewValue = NewValue
        item.CustomDescription = CustomDesc
        ' vlkno polo
        Me.Items.Add(item)
    End Sub

    ''' <summary>
    ''' Metoda kter provede zpis zmn dasazench v objektu do databze.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SaveLog()
        ' uloen do logu pouze pokud jsou tam polo
        If Me.Items.Count > 0 And Me.IDRecord > 0 Then
            Logger.WriteLog(Me)
        End If
    End Sub

#End Region

#Region " Static interface"

    ''' <summary>
    ''' Vlo zznam ke vech pokraovanm u dobranho typu. Jak v pvodn dobrancho dokumentu tak i v odvozench dokumentech.
    ''' </summary>
    ''' <param name="IDRecord">ID Zznamu.</param>
    ''' <param name="RecordType">Typ objektu ke ktermu se vytv log.</param>
    ''' <param name="ChangeValueType">Typ logovan hodnoty.</param>
    ''' <param name="OriginalValue">Pvodn hodnota.</param>
    ''' <param name="NewValue">Nov hodnota.</param>
    ''' <remarks></remarks>
    ''' <APIExample>Example.ERP.Logger.Write.vb</APIExample>
    Public Shared Sub WriteLog(ByVal IDRecord As Integer, ByVal RecordType As RecordTypes, _
                               ByVal ChangeValueType As RecordChangeValueType, _
                               ByVal OriginalValue As Object, ByVal NewValue As Object)
        ' vytvoen logovacho objektu
        Dim lgInfo As New Logger(IDRecord, RecordType)
        lgInfo.Add(ChangeValueType, OriginalValue, NewValue)
        ' uloen logu
        lgInfo.SaveLog()
    End Sub

    ''' <summary>
    ''' Vlo zmny do logovacho zznamu.
    ''' </summary>
    ''' <param name="LogInfo">Logovac objekt se zmnami.</param>
    ''' <remarks></remarks>
    Public Shared Sub WriteLog(ByVal LogInfo As Logger)
        Using SQLCommand As New SQLCommand
            Try
                Dim recordName As String = ""
                Dim idRecordParent As Integer = -1
                Select Case LogInfo.RecordType
                    Case RecordTypes.INVOICE
                        ' hledat text dokladu
                        recordName = Documents.Invoices.Invoice.DocumentText(LogInfo.IDRecord).Trim
                    Case RecordTypes.INVOICE_ITEM
                        ' doklad polozka
                        idRecordParent = Documents.Invoices.Issued.InvoiceItem.IDDoklad(LogInfo.IDRecord)
                        ' hledat text dokladu
                        recordName = Documents.Invoices.InvoiceItem.ItemText(LogInfo.IDRecord).Trim
                        ' ------------------------------------------------------------------
                    Case RecordTypes.DELIVERY
                        recordName = Documents.DeliveryNotes.DeliveryNoteBase.DocumentText(LogInfo.IDRecord).Trim
                    Case RecordTypes.DELIVERY_ITEM
                        idRecordParent = Documents.DeliveryNotes.DeliveryNoteItemBase.IDSkladovyDoklad(LogInfo.IDRecord)
                        recordName = Documents.DeliveryNotes.DeliveryNoteItemBase.ItemText(LogInfo.IDRecord).Trim
                        ' ------------------------------------------------------------------
                    Case RecordTypes.ORDER_CUSTOMER
                        recordName = Documents.Orders.OrderBase.Cislo(LogInfo.IDRecord).Trim
                    Case RecordTypes.ORDER_CUSTOMER_ITEM
                        idRecordParent = Documents.Orders.OrderItemBase.IDObjednavka(LogInfo.IDRecord)
                        recordName = Documents.Orders.Customer.OrderItem.ItemText(LogInfo.IDRecord, True).Trim
                        ' ------------------------------------------------------------------
                    Case RecordTypes.ORDER_SUPPLIER
                    Case RecordTypes.ORDER_SUPPLIER_ITEM
                        idRecordParent = Documents.Orders.OrderItemBase.IDObjednavka(LogInfo.IDRecord)
                    Case RecordTypes.PAYMENT_Document
                    Case RecordTypes.CONTRACT_Maintenance
                    Case RecordTypes.ORDER_SUPPLIER_ITEM_MOVEMENT
                    Case RecordTypes.WAREHOUSE_RECEIPT_OF_GOODS
                        recordName = Documents.DeliveryNotes.DeliveryNoteBase.Cislo(LogInfo.IDRecord)
                    Case RecordTypes.TimeSheet
                    Case RecordTypes.TIMESHEET_ITEM
                    Case RecordTypes.ORDER_CUSTOMER_ITEM_MOVEMENT
                    Case RecordTypes.OFFER
                    Case RecordTypes.OFFER_ITEM
                    Case RecordTypes.WAREHOUSE_ID_Item
                    Case RecordTypes.WAREHOUSE_ID_Item_INVOICE
                    Case RecordTypes.WarehouseBarcode
                    Case RecordTypes.PURCHASE_COST
                    Case RecordTypes.PRODUCTION
                    Case RecordTypes.PRODUCTION_ITEM
                End Select
                For Each li As Logger.MultiValuePair In LogInfo.Items
                    ' vlo zmnu do logu
                    If Convert.ToString(li.OriginalValue) <> Convert.ToString(li.NewValue) Then   ' uloit jen po rozdlu
                        ' val pro vlozen do logu
                        Dim s_OriginalValue As String = ""
                        Dim s_NewValue As String = ""
                        ' konverze hodno poule jejich typu
                        Select Case If(li.OriginalValue Is Nothing, GetType(Object), li.OriginalValue.GetType)
                            Case GetType(Integer)
                                s_OriginalValue = li.OriginalValue.ToString.ToDouble().ToString("#0")
                                s_NewValue = Convert.ToString(li.NewValue).ToDouble().ToString("#0")
                            Case GetType(Double)
                                s_OriginalValue = li.OriginalValue.ToString.ToDouble().ToString("#0.000")
                                s_NewValue = Convert.ToString(li.NewValue).ToDouble().ToString("#0.000")
                            Case GetType(String)
                                s_OriginalValue = CType(li.OriginalValue, String)
                                s_NewValue = If(TypeOf li.NewValue Is IConvertible AndAlso Not IsDBNull(li.NewValue), CStr(li.NewValue), Convert.ToString(li.NewValue))
                            Case Else
                                s_OriginalValue = If(TypeOf li.OriginalValue Is IConvertible AndAlso Not IsDBNull(li.OriginalValue), CStr(li.OriginalValue), Convert.ToString(li.OriginalValue))
                                s_NewValue = If(TypeOf li.NewValue Is IConvertible AndAlso Not IsDBNull(li.NewValue), CStr(li.NewValue), Convert.ToString(li.NewValue))
                        End Select

                        ' vlo samotnho zznamu
                        SQLCommand.CommandText = "INSERT INTO" & vbTab & vbTab & "GLOBAL_ChangeLog " & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & "(" & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & "IDRecord, " & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & "IDRecordType, " & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & "IDChangeType, " & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & "IDUser, " & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & "LogDate, " & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & "LogText, " & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & "ValuePrev, " & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & "ValueNew, " & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & "IDRecordParent, " & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & "IDChangeValueType, " & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & "ChangeValueDesc " & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & ") SELECT" & vbTab & vbTab & vbTab & vbTab & LogInfo.IDRecord & ", " & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & CStr(LogInfo.RecordType) & "," & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & CStr(RecordChangeTypes.Edit) & "," & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & Session.Info.User.ID & ", " & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & "GetDate(), " & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & "'" & SQLClient.Utils.Strings.CorrectSQLString(recordName, 350) & "', " & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & "'" & Replace(s_OriginalValue, "'", "''") & "', " & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & "'" & Replace(s_NewValue, "'", "''") & "', " & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & CStr(idRecordParent) & " , " & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & CStr(li.ChangeValueType) & ", " & _
                                                vbTab & vbTab & vbTab & vbTab & vbTab & "'" & SQLClient.Utils.Strings.CorrectSQLString(li.CustomDescription, 30) & "' "
                        SQLCommand.ExecuteNonQuery()
                    End If
                Next li
            Catch ex As Exception
                Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Vlo jednotliv zmny do logu.
    ''' </summary>
    ''' <param name="IDRecord">ID zznamu.</param>
    ''' <param name="RecordType">Typ objektu ke ktermu se vytv log.</param>
    ''' <param name="RecordChangeType">Typ logovn zmny.</param>
    ''' <param name="ChageInfo">Pedefinovan text zmny.</param>
    ''' <remarks></remarks>
    ''' <APIExample>Example.ERP.Logger.Write.vb</APIExample>
    Public Shared Sub WriteLog(ByVal IDRecord As Integer, _
                    ByVal RecordType As RecordTypes, _
                    ByVal RecordChangeType As RecordChangeTypes, _
                    ByVal ChageInfo As String)
        Using SQLCommand As New SQLCommand
            Try
                ' vlo samotnho zznamu
                SQLCommand.CommandText = vbNewLine & vbTab & "INSERT INTO" & vbTab & vbTab & "GLOBAL_ChangeLog " & vbNewLine & vbTab & vbTab & vbTab & vbTab & vbTab & _
                                        "(IDRecord, IDRecordType, IDChangeType, IDUser, LogDate, LogText) " & vbNewLine & vbTab & "SELECT" & vbTab & vbTab & vbTab & IDRecord & ", " & RecordType & "," & RecordChangeType & "," & Session.Info.User.ID & ", GetDate(), '" & SQLClient.Utils.Strings.CorrectSQLString(ChageInfo, 350) & "' "
                SQLCommand.ExecuteNonQuery()
            Catch ex As Exception
                Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
            End Try
        End Using
    End Sub

#End Region

#Region " IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            Me.Items.Clear()
        End If
        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' Dispose logeru.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean)
        ' above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
End Namespace
