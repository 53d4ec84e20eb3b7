' Converts per-report printer mappings between a Mappings collection and an XML document rooted at
' Ixleza.VirtualPrintServer. The document is kept in a file and in the Mappings column of
' NETCOM_VirtualServers. The three loaders take a file path, a trimmed server name or a row ID,
' turn every Mapping element into a Mapping object, and fall back to an empty Mappings dated
' NullDate on any exception. The three savers build the same XML shape: two write the file and
' then call SavePrinterMappingsToDB, and the third passes the document to
' SavePrinterMappingsToDBByIDRecord. GetDatePrinterMappingFromDB reads back only the MappingsDate
' column, cut to whole seconds.
Imports System.Xml

Imports System.Reflection

Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia.SQLClient


Namespace Printing.VirtualPrint
''' <summary>
''' Shared helpers that read and write per-report printer mappings as a
''' Ixleza.VirtualPrintServer/Mappings/Mapping XML tree, stored either as a file or in the
''' Mappings column of NETCOM_VirtualServers. The loaders never throw; they log and return an empty
''' Mappings.
''' </summary>
Public Class Controler
    ' Null Date
    Public Shared ReadOnly Property NullDate As Date
        Get
            ' Each loader, and GetDatePrinterMappingFromDB, uses this value wherever no date could
            ' be read. A new Date is built on every call, but Date compares by value, so a result
            ' can be tested with = NullDate.
            Return New Date(1900, 1, 1, 0, 0, 0)
        End Get
    End Property
    ''' <summary>
    ''' Load Mappings from XML File
    ''' </summary>
    Public Shared Function LoadPrinterMappings(ByVal FilePath As String) As Mappings
        Dim xDoc As New XmlDocument
        Try
            ' Reads the whole file into memory. A missing or locked file, or malformed XML, makes
            ' Load throw, and the catch below turns that into an empty Mappings.
            xDoc.Load(FilePath)
            Dim MappingsDate As Date = NullDate
            ' Only MappingsDate and the optional Mapping attributes are null-checked. A missing
            ' Ixleza.VirtualPrintServer or Mappings element throws, and the catch turns that
            ' into an empty Mappings dated NullDate.
            If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").Attributes("MappingsDate") IsNot Nothing AndAlso IsDate(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").Attributes("MappingsDate").Value) Then
                MappingsDate = CDate(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").Attributes("MappingsDate").Value)
            End If
            ' The date is fixed when the collection is built. Every Mapping read below is added to
            ' this one object, which is returned only if all of them convert.
            Dim CLData As New Mappings(MappingsDate)
            ' The For limit is evaluated once. With no Mapping elements the body never runs, and
            ' an empty collection carrying the parsed date is returned. Each lookup below walks
            ' the path from the document again, but all of them index the same element i.
            For i As Integer = 0 To xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Count - 1
                ' Each optional attribute starts at a default and is overwritten only when
                ' present, so XML written without it still loads. A present but unconvertible
                ' value, such as MappingLocked="yes", makes CBool throw and discards every mapping
                ' already read.
                Dim MappingLocked As Boolean = False
                If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("MappingLocked") IsNot Nothing Then
                    MappingLocked = CBool(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("MappingLocked").Value)
                End If

                ' The XML name is UseExternalApp, while the savers fill it from the Mapping
                ' property UseExternalAppForPrint. A rename on one side must be made on the other.
                Dim UseExternalApp As Boolean = False
                If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("UseExternalApp") IsNot Nothing Then
                    UseExternalApp = CBool(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("UseExternalApp").Value)
                End If
                Dim ExternalAppCommand As String = ""
                If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("ExternalAppCommand") IsNot Nothing Then
                    ExternalAppCommand = xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("ExternalAppCommand").Value
                End If
                ' CInt reads back the integer text that the savers write with CStr, so "2" gives
                ' 2. Non-numeric text throws, which ends the whole load in the catch.
                Dim TextFileLF As Integer = 0
                If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("TextFileLF") IsNot Nothing Then
                    TextFileLF = CInt(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("TextFileLF").Value)
                End If
                ' Read independently of TextFileLF, with the same default of 0 and the same
                ' conversion rules.
                Dim TextFileLFHeader As Integer = 0
                If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("TextFileLFHeader") IsNot Nothing Then
                    TextFileLFHeader = CInt(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("TextFileLFHeader").Value)
                End If
                ' Kept exactly as the attribute text; the savers write it from CutPaperSequence,
                ' and nothing here interprets its content.
                Dim CutPaperESC As String = ""
                If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("CutPaperESC") IsNot Nothing Then
                    CutPaperESC = xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("CutPaperESC").Value
                End If
                ' The attribute is UseDirectPortTransfer while the local is UseDirectPrinter. The
                ' savers write this attribute from the UseDirectPortTransfer property.
                Dim UseDirectPrinter As Boolean = False
                If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("UseDirectPortTransfer") IsNot Nothing Then
                    UseDirectPrinter = CBool(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("UseDirectPortTransfer").Value)
                End If
                Dim DirectPortName As String = ""
                If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("DirectPortName") IsNot Nothing Then
                    DirectPortName = xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("DirectPortName").Value
                End If
                ' The savers store the enum as its integer through CInt, and CType turns that
                ' number back into the enum. The cast does not check that the number is a defined
                ' member, so any integer loads as-is.
                Dim PrintCopyType As PrintCopyTypes = PrintCopyTypes.UseGlobalSettings
                If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("PrintCopyType") IsNot Nothing Then
                    PrintCopyType = CType(CInt(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("PrintCopyType").Value), PrintCopyTypes)
                End If
                ' Same integer round trip as PrintCopyType. Simplex is used only when the
                ' attribute is absent.
                Dim DuplexType As DuplexType = DuplexType.Simplex
                If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("DuplexType") IsNot Nothing Then
                    DuplexType = CType(CInt(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("DuplexType").Value), DuplexType)
                End If
                ' IDReport, ReportName, LocalPrinter and GenerateTextOutput have no null check. If
                ' one is missing, .Value on Nothing throws and the load returns an empty Mappings.
                ' The arguments are positional, so their order must follow the Mapping
                ' constructor's parameter list.
                CLData.Add(New [Mapping](CInt(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("IDReport").Value), _
                                         xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("ReportName").Value, _
                                         xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("LocalPrinter").Value, _
                                         CBool(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("GenerateTextOutput").Value), _
                                         UseExternalApp, _
                                         ExternalAppCommand, _
                                         TextFileLF, _
                                         TextFileLFHeader, _
                                         CutPaperESC, _
                                         MappingLocked, _
                                         UseDirectPrinter, _
                                         DirectPortName,
                                         PrintCopyType,
                                         DuplexType))
            Next
            ' Reached only when every Mapping element converted without an exception.
            Return CLData
        Catch ex As Exception
            ' Every failure is logged here with this method's identity and replaced by an empty
            ' result: file access, a missing root or Mappings element, or a single bad attribute.
            ' A valid document with no entries and no MappingsDate produces the same result.
            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
            Return New Mappings(NullDate)
        End Try
    End Function
    ''' <summary>
    ''' Load Mappings from DB
    ''' </summary>
    Public Shared Function LoadPrinterMappingsFromDB(ByVal VirtualServerName As String) As Mappings
        Dim xDoc As New XmlDocument
        Dim MData As String = ""
        Try
            ' Get Mappings String
            Using mCMD As New SQLCommand
                Dim mReader As Global.Microsoft.Data.SqlClient.SqlDataReader = Nothing
                ' LTRIM(RTRIM()) trims only the stored column, not @VirtualServer. A caller
                ' passing a name with leading or trailing spaces therefore finds no row. WITH
                ' (NOLOCK) reads without waiting for writers.
                mCMD.CommandText = "SELECT Mappings FROM NETCOM_VirtualServers WITH (NOLOCK) WHERE LTRIM(RTRIM(VirtualServer))=@VirtualServer"
                mCMD.Parameters.AddWithValue("@VirtualServer", VirtualServerName)
                mReader = mCMD.ExecuteReader
                ' Only the first row is read, so if several rows trim to the same name the others
                ' are ignored. No matching row returns an empty Mappings dated NullDate without
                ' logging anything.
                If mReader.Read Then
                    ' A NULL column arrives as DBNull, which CStr cannot convert. The exception is
                    ' caught, logged and replaced by an empty Mappings.
                    MData = CStr(mReader("Mappings"))
                Else
                    ' Returning inside Using still disposes mCMD before the caller gets the
                    ' result.
                    Return New Mappings(NullDate)
                End If

                ' Parses the text the savers stored through InnerXml, including its XML
                ' declaration. Empty or malformed text throws into the catch.
                xDoc.LoadXml(MData)
                Dim MappingsDate As Date = NullDate
                ' From here on the parsing repeats the file loader step by step. A change to the
                ' XML layout must be made in all three loaders and all three savers.
                If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").Attributes("MappingsDate") IsNot Nothing AndAlso IsDate(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").Attributes("MappingsDate").Value) Then
                    MappingsDate = CDate(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").Attributes("MappingsDate").Value)
                End If
                Dim CLData As New Mappings(MappingsDate)
                ' As in the file loader, zero Mapping elements give an empty collection that still
                ' carries the parsed date.
                For i As Integer = 0 To xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Count - 1
                    ' Optional attributes get the same defaults as in the file loader: False,
                    ' empty text, 0, UseGlobalSettings and Simplex.
                    Dim MappingLocked As Boolean = False
                    If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("MappingLocked") IsNot Nothing Then
                        MappingLocked = CBool(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("MappingLocked").Value)
                    End If

                    Dim UseExternalApp As Boolean = False
                    If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("UseExternalApp") IsNot Nothing Then
                        UseExternalApp = CBool(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("UseExternalApp").Value)
                    End If
                    Dim ExternalAppCommand As String = ""
                    If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("ExternalAppCommand") IsNot Nothing Then
                        ExternalAppCommand = xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("ExternalAppCommand").Value
                    End If
                    Dim TextFileLF As Integer = 0
                    If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("TextFileLF") IsNot Nothing Then
                        TextFileLF = CInt(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("TextFileLF").Value)
                    End If
                    Dim TextFileLFHeader As Integer = 0
                    If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("TextFileLFHeader") IsNot Nothing Then
                        TextFileLFHeader = CInt(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("TextFileLFHeader").Value)
                    End If
                    Dim CutPaperESC As String = ""
                    If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("CutPaperESC") IsNot Nothing Then
                        CutPaperESC = xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("CutPaperESC").Value
                    End If
                    Dim UseDirectPrinter As Boolean = False
                    If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("UseDirectPortTransfer") IsNot Nothing Then
                        UseDirectPrinter = CBool(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("UseDirectPortTransfer").Value)
                    End If
                    Dim DirectPortName As String = ""
                    If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("DirectPortName") IsNot Nothing Then
                        DirectPortName = xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("DirectPortName").Value
                    End If
                    Dim PrintCopyType As PrintCopyTypes = PrintCopyTypes.UseGlobalSettings
                    If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("PrintCopyType") IsNot Nothing Then
                        ' The integer is cast to PrintCopyTypes without checking that it names a
                        ' defined member.
                        PrintCopyType = CType(CInt(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("PrintCopyType").Value), PrintCopyTypes)
                    End If
                    Dim DuplexType As DuplexType = DuplexType.Simplex
                    If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("DuplexType") IsNot Nothing Then
                        DuplexType = CType(CInt(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("DuplexType").Value), DuplexType)
                    End If
                    ' A missing IDReport, ReportName, LocalPrinter or GenerateTextOutput throws,
                    ' and the database mappings are then reported as empty.
                    CLData.Add(New [Mapping](CInt(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("IDReport").Value), _
                                             xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("ReportName").Value, _
                                             xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("LocalPrinter").Value, _
                                             CBool(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("GenerateTextOutput").Value), _
                                             UseExternalApp, _
                                             ExternalAppCommand, _
                                             TextFileLF, _
                                             TextFileLFHeader, _
                                             CutPaperESC, _
                                             MappingLocked, _
                                             UseDirectPrinter, _
                                             DirectPortName,
                                             PrintCopyType,
                                             DuplexType))
                Next
                Return CLData
            End Using
        Catch ex As Exception
            ' Covers connection or query errors, NULL or unparsable column text, and any bad
            ' attribute; all of them are logged.
            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
            Return New Mappings(NullDate)
        End Try
    End Function
    ''' <summary>
    ''' Looks the row up by its ID column instead of by the trimmed VirtualServer name. Everything
    ''' after the query matches the name-based overload.
    ''' </summary>
    Public Shared Function LoadPrinterMappingsFromDB(ByVal IDVirtual As Integer, ByVal VirtualServerName As String) As Mappings
        Dim xDoc As New XmlDocument
        Dim MData As String = ""
        Try
            ' Get Mappings String
            Using mCMD As New SQLCommand
                Dim mReader As Global.Microsoft.Data.SqlClient.SqlDataReader = Nothing
                ' CStr turns IDVirtual into a numeric literal in the SQL text; 42 gives WHERE
                ' ID=42, and -1 gives WHERE ID=-1.
                mCMD.CommandText = "SELECT Mappings FROM NETCOM_VirtualServers WITH (NOLOCK) WHERE ID=" & CStr(IDVirtual)
                mReader = mCMD.ExecuteReader
                ' An ID with no row returns an empty Mappings dated NullDate without logging. When
                ' rows exist, only the first one returned is used.
                If mReader.Read Then
                    MData = CStr(mReader("Mappings"))
                Else
                    Return New Mappings(NullDate)
                End If

                ' The stored text must start with the Ixleza.VirtualPrintServer root written by
                ' the savers. Otherwise the first SelectSingleNode returns Nothing and the load
                ' ends in the catch.
                xDoc.LoadXml(MData)
                Dim MappingsDate As Date = NullDate
                If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").Attributes("MappingsDate") IsNot Nothing AndAlso IsDate(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").Attributes("MappingsDate").Value) Then
                    MappingsDate = CDate(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").Attributes("MappingsDate").Value)
                End If
                Dim CLData As New Mappings(MappingsDate)
                ' The same per-element conversion as the other two loaders follows, with the same
                ' defaults and the same four required attributes.
                For i As Integer = 0 To xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Count - 1
                    Dim MappingLocked As Boolean = False
                    If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("MappingLocked") IsNot Nothing Then
                        MappingLocked = CBool(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("MappingLocked").Value)
                    End If

                    Dim UseExternalApp As Boolean = False
                    If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("UseExternalApp") IsNot Nothing Then
                        UseExternalApp = CBool(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("UseExternalApp").Value)
                    End If
                    Dim ExternalAppCommand As String = ""
                    If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("ExternalAppCommand") IsNot Nothing Then
                        ExternalAppCommand = xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("ExternalAppCommand").Value
                    End If
                    Dim TextFileLF As Integer = 0
                    If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("TextFileLF") IsNot Nothing Then
                        TextFileLF = CInt(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("TextFileLF").Value)
                    End If
                    Dim TextFileLFHeader As Integer = 0
                    If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("TextFileLFHeader") IsNot Nothing Then
                        TextFileLFHeader = CInt(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("TextFileLFHeader").Value)
                    End If
                    Dim CutPaperESC As String = ""
                    If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("CutPaperESC") IsNot Nothing Then
                        CutPaperESC = xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("CutPaperESC").Value
                    End If
                    Dim UseDirectPrinter As Boolean = False
                    If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("UseDirectPortTransfer") IsNot Nothing Then
                        UseDirectPrinter = CBool(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("UseDirectPortTransfer").Value)
                    End If
                    Dim DirectPortName As String = ""
                    If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("DirectPortName") IsNot Nothing Then
                        DirectPortName = xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("DirectPortName").Value
                    End If
                    Dim PrintCopyType As PrintCopyTypes = PrintCopyTypes.UseGlobalSettings
                    If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("PrintCopyType") IsNot Nothing Then
                        PrintCopyType = CType(CInt(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("PrintCopyType").Value), PrintCopyTypes)
                    End If
                    Dim DuplexType As DuplexType = DuplexType.Simplex
                    If xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("DuplexType") IsNot Nothing Then
                        DuplexType = CType(CInt(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("DuplexType").Value), DuplexType)
                    End If
                    ' A missing required attribute on any element discards every mapping already
                    ' read from this row.
                    CLData.Add(New [Mapping](CInt(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("IDReport").Value), _
                                             xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("ReportName").Value, _
                                             xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("LocalPrinter").Value, _
                                             CBool(xDoc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes("GenerateTextOutput").Value), _
                                             UseExternalApp, _
                                             ExternalAppCommand, _
                                             TextFileLF, _
                                             TextFileLFHeader, _
                                             CutPaperESC, _
                                             MappingLocked, _
                                             UseDirectPrinter, _
                                             DirectPortName,
                                             PrintCopyType,
                                             DuplexType))
                Next
                Return CLData
            End Using
        Catch ex As Exception
            ' Logged and replaced by an empty Mappings, as in the other loaders.
            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
            Return New Mappings(NullDate)
        End Try
    End Function
    ''' <summary>
    ''' SAVE PRINTER MAPPINGS TO XML FILE
    ''' </summary>
    Public Shared Sub SavePrinterMappings(ByVal FilePath As String, MappingsData As Mappings, ByVal VirtualPrinterName As String)
        ' There is no Try in the savers, so an exception while building or saving the document
        ' propagates to the caller, and the database update is skipped.
        Dim xDoc As New XmlDocument
        Dim xCurrentAtt As XmlAttribute
        ' Read once, so the file attribute and the database column receive the same instant. The
        ' CStr text keeps whole seconds only: 14:05:09.734 is written as 14:05:09.
        Dim MapDate As Date = Date.Now
        ' The declaration has a version only, with no encoding or standalone. It becomes part of
        ' the InnerXml text stored in the database.
        Dim xDeclr As XmlDeclaration = xDoc.CreateXmlDeclaration("1.0", Nothing, Nothing)
        xDoc.AppendChild(xDeclr)
        ' The root, Mappings and Mapping names must match the paths the loaders select. Renaming
        ' any of them on one side makes every load return empty.
        Dim xRoot As XmlElement = xDoc.CreateElement("Ixleza.VirtualPrintServer")
        xDoc.AppendChild(xRoot)
        Dim xNodeMappings As XmlNode = xDoc.CreateElement("Mappings")
        xCurrentAtt = xDoc.CreateAttribute("MappingsDate")
        ' CStr formats the date with the current culture, and the loaders parse it back with CDate
        ' under the culture of the reading process. A date written under one format that does not
        ' parse under another is read as NullDate, and the mappings still load.
        xCurrentAtt.Value = CStr(MapDate)
        xNodeMappings.Attributes.Append(xCurrentAtt)
        ' Only the Mapping values are written; the string keys of Col are not stored. Loading
        ' passes each Mapping to Mappings.Add again.
        For Each CLElement As KeyValuePair(Of String, [Mapping]) In MappingsData.Col
            ' One element per entry, with every value stored as an attribute whose name the
            ' loaders look up.
            Dim xNode As XmlNode = xDoc.CreateElement("Mapping")
            xCurrentAtt = xDoc.CreateAttribute("IDReport")
            ' CStr of an Integer gives plain digits, which CInt in the loaders reads back.
            xCurrentAtt.Value = CStr(CLElement.Value.IDReport)
            xNode.Attributes.Append(xCurrentAtt)
            xCurrentAtt = xDoc.CreateAttribute("ReportName")
            xCurrentAtt.Value = CLElement.Value.ReportName
            xNode.Attributes.Append(xCurrentAtt)
            xCurrentAtt = xDoc.CreateAttribute("LocalPrinter")
            xCurrentAtt.Value = CLElement.Value.LocalPrinter
            xNode.Attributes.Append(xCurrentAtt)
            ' Appending a node that is already under Mappings moves it to the end, where it
            ' already is. The repeated calls below therefore still leave one element per entry, in
            ' enumeration order.
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("GenerateTextOutput")
            ' CStr of a Boolean writes True or False, which CBool in the loaders converts back.
            xCurrentAtt.Value = CStr(CLElement.Value.GenerateTextOutput)
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("UseExternalApp")
            ' The UseExternalAppForPrint property is written under the UseExternalApp name the
            ' loaders read.
            xCurrentAtt.Value = CStr(CLElement.Value.UseExternalAppForPrint)
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("ExternalAppCommand")
            xCurrentAtt.Value = CLElement.Value.ExternalAppCommand
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("TextFileLF")
            xCurrentAtt.Value = CStr(CLElement.Value.TextFileLF)
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("TextFileLFHeader")
            xCurrentAtt.Value = CStr(CLElement.Value.TextFileLFHeader)
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("CutPaperESC")
            ' CutPaperSequence is stored under the CutPaperESC name the loaders read.
            xCurrentAtt.Value = CLElement.Value.CutPaperSequence
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("MappingLocked")
            xCurrentAtt.Value = CStr(CLElement.Value.MappingLocked)
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("UseDirectPortTransfer")
            ' Written under the UseDirectPortTransfer name, which the loaders read into their
            ' UseDirectPrinter local.
            xCurrentAtt.Value = CStr(CLElement.Value.UseDirectPortTransfer)
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("DirectPortName")
            xCurrentAtt.Value = CLElement.Value.DirectPortName
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("PrintCopyType")
            ' Enums are stored as integers through CInt. Renumbering PrintCopyTypes or DuplexType
            ' would change the meaning of mappings that are already saved.
            xCurrentAtt.Value = CStr(CInt(CLElement.Value.PrintCopyType))
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("DuplexType")
            xCurrentAtt.Value = CStr(CInt(CLElement.Value.DuplexType))
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
        Next
        ' Mappings is attached to the root only after all entries are in it, and no further nodes
        ' are added after this point.
        xRoot.AppendChild(xNodeMappings)
        ' Overwrites any existing file at FilePath. A missing directory or a read-only file throws
        ' here and the database step never runs.
        xDoc.Save(FilePath)
        ' Runs only after the file was written. Its own failures are logged inside and not
        ' reported back, so the file can hold newer mappings than the database.
        SavePrinterMappingsToDB(xDoc, MapDate, VirtualPrinterName)
    End Sub
    ''' <summary>
    ''' SAVE PRINTER MAPPINGS TO XML FILE
    ''' </summary>
    Public Shared Sub SavePrinterMappings(ByVal MapDate As Date, ByVal FilePath As String, MappingsData As Mappings, ByVal VirtualPrinterName As String)
        ' Builds the same document as the overload above, but with a date supplied by the caller
        ' instead of Date.Now. The same value then reaches the file attribute and the database
        ' column.
        Dim xDoc As New XmlDocument
        Dim xCurrentAtt As XmlAttribute
        Dim xDeclr As XmlDeclaration = xDoc.CreateXmlDeclaration("1.0", Nothing, Nothing)
        xDoc.AppendChild(xDeclr)
        Dim xRoot As XmlElement = xDoc.CreateElement("Ixleza.VirtualPrintServer")
        xDoc.AppendChild(xRoot)
        Dim xNodeMappings As XmlNode = xDoc.CreateElement("Mappings")
        xCurrentAtt = xDoc.CreateAttribute("MappingsDate")
        ' Written as current-culture text, as in the overload above; the MapDate value itself goes
        ' to the column unchanged.
        xCurrentAtt.Value = CStr(MapDate)
        xNodeMappings.Attributes.Append(xCurrentAtt)
        ' Attribute names and conversions below must stay identical to the other two savers and to
        ' the loaders.
        For Each CLElement As KeyValuePair(Of String, [Mapping]) In MappingsData.Col
            Dim xNode As XmlNode = xDoc.CreateElement("Mapping")
            xCurrentAtt = xDoc.CreateAttribute("IDReport")
            xCurrentAtt.Value = CStr(CLElement.Value.IDReport)
            xNode.Attributes.Append(xCurrentAtt)
            xCurrentAtt = xDoc.CreateAttribute("ReportName")
            xCurrentAtt.Value = CLElement.Value.ReportName
            xNode.Attributes.Append(xCurrentAtt)
            xCurrentAtt = xDoc.CreateAttribute("LocalPrinter")
            xCurrentAtt.Value = CLElement.Value.LocalPrinter
            xNode.Attributes.Append(xCurrentAtt)
            ' Re-appending the same node keeps one element per entry, as explained in the first
            ' saver.
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("GenerateTextOutput")
            xCurrentAtt.Value = CStr(CLElement.Value.GenerateTextOutput)
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("UseExternalApp")
            xCurrentAtt.Value = CStr(CLElement.Value.UseExternalAppForPrint)
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("ExternalAppCommand")
            xCurrentAtt.Value = CLElement.Value.ExternalAppCommand
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("TextFileLF")
            xCurrentAtt.Value = CStr(CLElement.Value.TextFileLF)
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("TextFileLFHeader")
            xCurrentAtt.Value = CStr(CLElement.Value.TextFileLFHeader)
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("CutPaperESC")
            xCurrentAtt.Value = CLElement.Value.CutPaperSequence
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("MappingLocked")
            xCurrentAtt.Value = CStr(CLElement.Value.MappingLocked)
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("UseDirectPortTransfer")
            xCurrentAtt.Value = CStr(CLElement.Value.UseDirectPortTransfer)
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("DirectPortName")
            xCurrentAtt.Value = CLElement.Value.DirectPortName
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("PrintCopyType")
            ' The enum is stored as its integer, matching the CType cast in the loaders.
            xCurrentAtt.Value = CStr(CInt(CLElement.Value.PrintCopyType))
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("DuplexType")
            xCurrentAtt.Value = CStr(CInt(CLElement.Value.DuplexType))
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
        Next
        xRoot.AppendChild(xNodeMappings)
        ' As in the overload above, an exception from Save propagates and the database is left
        ' unchanged.
        xDoc.Save(FilePath)
        ' Stores the caller's MapDate, so the database date equals the one in the file attribute.
        SavePrinterMappingsToDB(xDoc, MapDate, VirtualPrinterName)
    End Sub
    ''' <summary>
    ''' SAVE PRINTER MAPPINGS TO DB
    ''' </summary>
    Public Shared Sub SavePrinterMappings(ByVal MapDate As Date, MappingsData As Mappings, ByVal IDRecord As Integer)
        ' Builds the same document but writes no file, and stores it by row ID rather than by
        ' server name.
        Dim xDoc As New XmlDocument
        Dim xCurrentAtt As XmlAttribute
        Dim xDeclr As XmlDeclaration = xDoc.CreateXmlDeclaration("1.0", Nothing, Nothing)
        xDoc.AppendChild(xDeclr)
        Dim xRoot As XmlElement = xDoc.CreateElement("Ixleza.VirtualPrintServer")
        xDoc.AppendChild(xRoot)
        Dim xNodeMappings As XmlNode = xDoc.CreateElement("Mappings")
        xCurrentAtt = xDoc.CreateAttribute("MappingsDate")
        ' Same current-culture text as the file savers, so the loaders read it back the same way.
        xCurrentAtt.Value = CStr(MapDate)
        xNodeMappings.Attributes.Append(xCurrentAtt)
        ' The entry layout below must match the other savers exactly, because all three loaders
        ' read rows written by any of them.
        For Each CLElement As KeyValuePair(Of String, [Mapping]) In MappingsData.Col
            Dim xNode As XmlNode = xDoc.CreateElement("Mapping")
            xCurrentAtt = xDoc.CreateAttribute("IDReport")
            xCurrentAtt.Value = CStr(CLElement.Value.IDReport)
            xNode.Attributes.Append(xCurrentAtt)
            xCurrentAtt = xDoc.CreateAttribute("ReportName")
            xCurrentAtt.Value = CLElement.Value.ReportName
            xNode.Attributes.Append(xCurrentAtt)
            xCurrentAtt = xDoc.CreateAttribute("LocalPrinter")
            xCurrentAtt.Value = CLElement.Value.LocalPrinter
            xNode.Attributes.Append(xCurrentAtt)
            ' Re-appending keeps one element per entry, as in the other savers.
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("GenerateTextOutput")
            xCurrentAtt.Value = CStr(CLElement.Value.GenerateTextOutput)
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("UseExternalApp")
            xCurrentAtt.Value = CStr(CLElement.Value.UseExternalAppForPrint)
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("ExternalAppCommand")
            xCurrentAtt.Value = CLElement.Value.ExternalAppCommand
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("TextFileLF")
            xCurrentAtt.Value = CStr(CLElement.Value.TextFileLF)
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("TextFileLFHeader")
            xCurrentAtt.Value = CStr(CLElement.Value.TextFileLFHeader)
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("CutPaperESC")
            xCurrentAtt.Value = CLElement.Value.CutPaperSequence
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("MappingLocked")
            xCurrentAtt.Value = CStr(CLElement.Value.MappingLocked)
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("UseDirectPortTransfer")
            xCurrentAtt.Value = CStr(CLElement.Value.UseDirectPortTransfer)
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("DirectPortName")
            xCurrentAtt.Value = CLElement.Value.DirectPortName
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("PrintCopyType")
            xCurrentAtt.Value = CStr(CInt(CLElement.Value.PrintCopyType))
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
            xCurrentAtt = xDoc.CreateAttribute("DuplexType")
            xCurrentAtt.Value = CStr(CInt(CLElement.Value.DuplexType))
            xNode.Attributes.Append(xCurrentAtt)
            xNodeMappings.AppendChild(xNode)
        Next
        xRoot.AppendChild(xNodeMappings)
        ' A failure in the database update is logged there and not raised to this caller.
        SavePrinterMappingsToDBByIDRecord(xDoc, MapDate, IDRecord)
    End Sub

    ''' <summary>
    ''' SAVE PRINTER MAPPINGS TO DB
    ''' </summary>
    Public Shared Sub SavePrinterMappingsToDB(ByVal data As XmlDocument, ByVal MappingsDate As Date, ByVal VirtualServerName As String)
        Dim mCMD As New SQLCommand
        Try
            ' Updates every row whose trimmed VirtualServer equals the name. With no such row the
            ' UPDATE changes nothing and raises no error, so the row must already exist for
            ' anything to be stored.
            mCMD.CommandText = "UPDATE NETCOM_VirtualServers SET Mappings=@Data , MappingsDate=@Datum WHERE LTRIM(RTRIM(VirtualServer))=@VirtualServer"
            ' InnerXml serialises the whole document, declaration included.
            ' LoadPrinterMappingsFromDB parses that same text with LoadXml.
            mCMD.Parameters.AddWithValue("@Data", data.InnerXml)
            ' The date is sent as a typed parameter, so the column value does not depend on
            ' culture. The MappingsDate attribute text inside the XML does.
            mCMD.Parameters.AddWithValue("@Datum", MappingsDate)
            mCMD.Parameters.AddWithValue("@VirtualServer", VirtualServerName)
            mCMD.ExecuteNonQuery()
        Catch ex As Exception
            ' Errors are logged and swallowed. A file saver calling this has already written its
            ' file, so after a failure the file and the database can differ.
            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' SAVE PRINTER MAPPINGS TO DB
    ''' </summary>
    Public Shared Sub SavePrinterMappingsToDBByIDRecord(ByVal data As XmlDocument, ByVal MappingsDate As Date, ByVal ID As Integer)
        Dim mCMD As New SQLCommand
        Try
            ' ID becomes a numeric literal in the SQL text. An ID with no row updates nothing and
            ' raises no error.
            mCMD.CommandText = "UPDATE NETCOM_VirtualServers SET Mappings=@Data , MappingsDate=@Datum WHERE ID=" & CStr(ID)
            ' Stores the same InnerXml text as the name-based update, so either loader can read
            ' it.
            mCMD.Parameters.AddWithValue("@Data", data.InnerXml)
            mCMD.Parameters.AddWithValue("@Datum", MappingsDate)
            mCMD.ExecuteNonQuery()
        Catch ex As Exception
            ' Logged and swallowed, as in the name-based update.
            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' GET PRINTER MAPPINGS DATE
    ''' </summary>
    Public Shared Function GetDatePrinterMappingFromDB(ByVal VirtualServerName As String) As Date
        Dim mCMD As New SQLCommand
        Try
            ' Reads only the date column, which the savers set together with the XML, without
            ' loading or parsing the mappings.
            mCMD.CommandText = "SELECT MappingsDate FROM NETCOM_VirtualServers WITH (NOLOCK) WHERE LTRIM(RTRIM(VirtualServer))=@VirtualServer"
            mCMD.Parameters.AddWithValue("@VirtualServer", VirtualServerName)
            ' Always replaced by the converted column value before it is used.
            Dim tmpDate As Date = Date.MinValue
            Try
                ' If no row matches, ExecuteScalar returns Nothing and NullDate is returned. A NULL
                ' column, a failed cast or a lost connection ends in the catch below and returns
                ' NullDate without logging. Only errors raised before this inner Try reach the log.
                Dim tmpValue As Object = mCMD.ExecuteScalar
                If tmpValue Is Nothing Then Return NullDate
                tmpDate = CDate(tmpValue)
                ' Rebuilds the date without fractions of a second, so 14:05:09.734 becomes
                ' 14:05:09. That matches the whole-second text the savers write into the
                ' MappingsDate attribute.
                Return New Date(tmpDate.Year, tmpDate.Month, tmpDate.Day, tmpDate.Hour, tmpDate.Minute, tmpDate.Second)
            Catch ex As Exception
                Return NullDate
            End Try
        Catch ex As Exception
            ' Reached only for errors raised before the inner Try while preparing the command.
            ' These are logged and return NullDate, like every other failure path in this
            ' function.
            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
            Return NullDate
        End Try
    End Function

End Class
End Namespace
