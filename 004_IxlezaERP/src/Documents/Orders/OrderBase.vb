' Gives column-level read and write access to OBJEDNAVKY order rows, where each shared property
' takes the row ID and runs its own query, so every read or write is a separate round trip.
' Instance members hold an ID and forward it to the matching shared lookup by that ID. Text,
' Cislo, CisloObjednavkyOdberatele and the IDPartner setter log exceptions and return a fallback
' or nothing. The partner, currency and note accessors have no handler, so their errors reach the
' caller. Stored partner and currency IDs of zero or below are normalised to -1 or to
' Currency.Info.ID.
Option Explicit On
Option Strict On

Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Company
Imports Ixleza.ERP.Partners
Imports Ixleza.ERP.Documents.Internal
Imports Ixleza.ERP.Culture

Namespace Documents.Orders

    Public MustInherit Class OrderBase
        Inherits DocumentBase


#Region "Properties"

        ''' <summary>
        ''' A customer order object for an existing order row; its instance properties read that row.
        ''' </summary>
        Public Shared Function NewCustomerOrderByID(ID As Integer) As Customer.Order
            ' Only ID is assigned here; no query runs in this function.
            Return New Customer.Order With {.ID = ID}
        End Function

        ''' <summary>
        ''' ID of the order row that the instance properties read.
        ''' </summary>
        Public Property ID As Integer = -1

        Public ReadOnly Property IDMenaCizi As Integer
            Get
                ' Resolves to the shared IDMenaCizi(ID) overload, so the Currency.Info.ID fallback
                ' and the uncaught exceptions of that getter apply here too.
                Return OrderBase.IDMenaCizi(Me.ID)
            End Get
        End Property

        Public ReadOnly Property IDPartner As Integer
            Get
                ' Calls the shared IDPartner(ID) getter; -1 means no positive partner ID was
                ' found, and database errors are not caught on this path.
                Return OrderBase.IDPartner(Me.ID)
            End Get
        End Property

        Public Shared ReadOnly Property [Text](ID As Integer, Created As Boolean, Partner As Boolean) As String
            Get
                ' Both flags are sent to dbo.fn_OrderText as 1 or 0; a failure is logged and
                ' yields "---", so callers that build log lines, such as BackOrders, still get
                ' text.
                Try
                    Using SC As New SQLCommand
                        SC.CommandText = "SELECT dbo.fn_OrderText(" & ID & "," & If(Created, 1, 0) & "," & If(Partner, 1, 0) & ")"
                        Return SC.ScalarString("")
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod())
                    Return "---"
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Cislo objednavky
        ''' </summary>
        Public Shared ReadOnly Property Cislo(ID As Integer) As String
            Get
                Using SC As New SQLCommand
                    Try
                        ' Unlike the other string reads, ScalarString gets no default value here;
                        ' any exception is logged and gives "".
                        SC.CommandText = "SELECT Cislo_Objednavky FROM OBJEDNAVKY with (nolock) WHERE ID=" & ID
                        Return SC.ScalarString
                    Catch ex As Exception
                        Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod())
                        Return ""
                    End Try
                End Using
            End Get
        End Property

        ''' <summary>
        ''' Cizi cislo objednavky
        ''' </summary>
        Public Shared Property CisloObjednavkyOdberatele(ID As Integer) As String
            Get
                Using SC As New SQLCommand
                    Try
                        SC.CommandText = "SELECT Cislo_Objednavky_Odberatele FROM OBJEDNAVKY with (nolock) WHERE ID=" & ID
                        Return SC.ScalarString("")
                    Catch ex As Exception
                        Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod())
                        Return ""
                    End Try
                End Using
            End Get
            Set(value As String)
                ' Errors are logged and swallowed, so the caller cannot tell whether the number
                ' was saved; the value goes through CorrectSQLString with 80 before it is placed
                ' in the UPDATE.
                Try
                    Using SC As New SQLCommand("UPDATE	OBJEDNAVKY	SET Cislo_Objednavky_Odberatele='" & Utils.Strings.CorrectSQLString(value, 80) & "' WHERE ID=" & ID)
                        SC.ExecuteNonQuery()
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod())
                End Try
            End Set
        End Property


        ''' <summary>
        ''' jednoznacny identifikator partnera
        ''' </summary>
        Public Shared Property IDPartner(ID As Integer) As Integer
            Get
                Using sc As New SQLCommand("SELECT ID_Kontakt FROM OBJEDNAVKY with (nolock) WHERE ID=" & ID)
                    ' Zero, negative values and the -1 default passed to ScalarInt32 all come out
                    ' as -1, so callers only need to test for a positive ID.
                    Dim rtn As Integer = sc.ScalarInt32(-1)
                    If rtn > 0 Then Return rtn
                    Return -1
                End Using
            End Get
            Set(value As Integer)
                Try
                    ' The value is written as given, including 0 or -1; failures are logged and
                    ' not reported to the caller.
                    Using SC As New SQLCommand("UPDATE	OBJEDNAVKY	SET ID_Kontakt=" & value & " WHERE ID=" & ID)
                        SC.ExecuteNonQuery()
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod())
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Mena dokumentu
        ''' </summary>
        Public Shared ReadOnly Property IDMena(ID As Integer) As Global.Ixleza.ElvaLia.Culture.Currencies
            Get
                ' There is no handler here, so query errors propagate. A stored value of 0 or
                ' below falls back to Currency.Info.ID, which is then returned as a Currencies
                ' value.
                Using SC As New SQLCommand("SELECT ID_Mena FROM OBJEDNAVKY with (nolock) WHERE ID=" & ID)
                    Dim rtn As Integer = SC.ScalarInt32(-1)
                    If rtn > 0 Then Return CType(rtn, Global.Ixleza.ElvaLia.Culture.Currencies)
                    Return Currency.Info.ID
                End Using
            End Get
        End Property
        ''' <summary>
        ''' Cizi mena dokumentu
        ''' </summary>
        Public Shared ReadOnly Property IDMenaCizi(ID As Integer) As Integer
            Get
                ' Same fallback rule as IDMena but returned as a plain Integer; exceptions also
                ' propagate.
                Using SC As New SQLCommand("SELECT ID_MenaCizi FROM OBJEDNAVKY with (nolock) WHERE ID=" & ID)
                    Dim rtn As Integer = SC.ScalarInt32(-1)
                    If rtn > 0 Then Return rtn
                    Return Currency.Info.ID
                End Using
            End Get
        End Property


        ''' <summary>
        ''' Poznamka dokumentu
        ''' </summary>
        Public Shared Property Poznamka(ID As Integer) As String
            Get
                ' Neither accessor of Poznamka catches exceptions, unlike Cislo and
                ' CisloObjednavkyOdberatele.
                Using SC As New SQLCommand
                    SC.CommandText = "Select Poznamka FROM OBJEDNAVKY With (nolock) WHERE ID=" & ID
                    Return SC.ScalarString("")
                End Using
            End Get
            Set(value As String)
                Using SC As New SQLCommand
                    ' The note goes through CorrectSQLString with 150 before it is embedded in the
                    ' UPDATE.
                    SC.CommandText = "UPDATE OBJEDNAVKY Set Poznamka='" & Utils.Strings.CorrectSQLString(value, 150) & "' WHERE ID=" & ID
                    SC.ExecuteNonQuery()
                End Using
            End Set
        End Property


#End Region

    End Class

End Namespace
