Imports Ixleza.ERP.Errors

Namespace Transportation.DPD
 Public Class DPD_GeoAPI

    <Xml.Serialization.XmlIgnore>
    Public Shared Property XMLSettings(ByVal IDDoprava As Integer) As DPDGeoAPIServices
        Get
            ' On any failure the getter logs the error and returns default services (all options
            ' False, PaymentType Cash).
            Using SQL = New NSCore.SQLClient.SQLCommand
                ' Services is created before the Try so that the Catch can return the same
                ' instance, which still holds the property defaults if the read fails partway.
                Dim Services = New DPDGeoAPIServices
                Try
                    ' Each transport row stores all of its service options as one text column,
                    ' which is looked up by the row ID passed as the property index.
                    SQL.CommandText = "SELECT XMLSettings FROM DOPRAVA_CIS_SeznamDoprav WHERE ID=@ID"
                    SQL.AddParameter("ID", SqlDbType.Int, IDDoprava)
                    ' The scalar text goes into the inherited XML property, the only path by which
                    ' stored settings reach this object.
                    Services.XML = SQL.ScalarString

                    ' Returning inside the Using still disposes the command before the caller
                    ' receives the services.
                    Return Services
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                    Return Services
                End Try
            End Using
        End Get
        Set(ByVal value As DPDGeoAPIServices)
            ' Errors are logged and swallowed, so the caller cannot tell whether the update was
            ' written.
            Using SQL = New NSCore.SQLClient.SQLCommand
                Try
                    ' The affected-row count is not checked, so an ID that matches no row writes
                    ' nothing and is not logged either.
                    SQL.CommandText = "UPDATE DOPRAVA_CIS_SeznamDoprav SET XMLSettings=@XML WHERE ID=@ID "
                    ' Passing Nothing as the value fails when reading XML, which is inside the
                    ' Try, so it is only logged.
                    SQL.AddParameter("XML", SqlDbType.NVarChar, value.XML)
                    SQL.AddParameter("ID", SqlDbType.Int, IDDoprava)
                    SQL.ExecuteNonQuery()
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                End Try
            End Using
        End Set
    End Property

    ''' <summary>
    ''' Inserts without checking for an existing row for the label. Returns False after logging if
    ''' the insert fails.
    ''' </summary>
    Public Shared Function AddDPDSettingsToPackingLabel(ByVal _IDNakladovyList As Integer, ByVal _IDDoprava As Integer, ByVal _Notification As Boolean, ByVal _AirExpress As Boolean, ByVal _DPDPack As Boolean, ByVal _DPDBox As Boolean, ByVal _DPD10 As Boolean, ByVal _DPD12 As Boolean, ByVal _DPD18 As Boolean, ByVal _DPDGuarantee As Boolean,
                                                        ByVal _DPDEvening As Boolean, ByVal _DPDPneu As Boolean, ByVal _PaymentType As DPDGeoAPIServices.PaymentTypes) As Boolean
        Using SQL = New NSCore.SQLClient.SQLCommand()
            Try
                ' Unlike the transport settings, each option here is a separate column, and the
                ' order of the column list must match the order of the VALUES list.
                SQL.CommandText = "INSERT INTO DOPRAVA_NakladoveListy_DPD (ID_NakladovyList,ID_Doprava,Notification,AirExpress,DPDPack,DPDBox,DPD10,DPD12,DPD18,DPDGuarantee,DPDEvening,DPDPneu,PaymentType) VALUES " &
                                  " (@IDNL, @IDDoprava,@Notification,@AirExpress,@DPDPack,@DPDBox,@DPD10, @DPD12,@DPD18,@DPDGuarantee,@DPDEvening,@DPDPneu,@PaymentType) "
                SQL.AddParameter("IDNL", SqlDbType.Int, _IDNakladovyList)
                SQL.AddParameter("IDDOPRAVA", SqlDbType.Int, _IDDoprava)
                ' Booleans are stored as 1 or 0 in int columns.
                SQL.AddParameter("Notification", SqlDbType.Int, If(_Notification, 1, 0))
                SQL.AddParameter("AirExpress", SqlDbType.Int, If(_AirExpress, 1, 0))
                SQL.AddParameter("DPDPack", SqlDbType.Int, If(_DPDPack, 1, 0))
                SQL.AddParameter("DPDBox", SqlDbType.Int, If(_DPDBox, 1, 0))
                SQL.AddParameter("DPD10", SqlDbType.Int, If(_DPD10, 1, 0))
                SQL.AddParameter("DPD12", SqlDbType.Int, If(_DPD12, 1, 0))
                SQL.AddParameter("DPD18", SqlDbType.Int, If(_DPD18, 1, 0))
                SQL.AddParameter("DPDGuarantee", SqlDbType.Int, If(_DPDGuarantee, 1, 0))
                SQL.AddParameter("DPDEvening", SqlDbType.Int, If(_DPDEvening, 1, 0))
                SQL.AddParameter("DPDPneu", SqlDbType.Int, If(_DPDPneu, 1, 0))
                ' The enum is stored as its integer value.
                SQL.AddParameter("PaymentType", SqlDbType.Int, _PaymentType)

                ' A failure at this point, such as a constraint violation, goes to the Catch, so
                ' True is returned only after the insert completes.
                SQL.ExecuteNonQuery()

                Return True

            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Holds the per-transport DPD options that the XMLSettings property loads and saves as XML
    ''' text; the flags match the parameters of AddDPDSettingsToPackingLabel, so callers can pass
    ''' one to the other.
    ''' </summary>
    Public Class DPDGeoAPIServices
        Inherits Config.TaskInfoConfiguration
        ''' <summary>
        ''' These numbers are saved in DOPRAVA_NakladoveListy_DPD.PaymentType, so renumbering
        ''' changes the meaning of existing rows.
        ''' </summary>
        Public Enum PaymentTypes
            ''' <summary>
            ''' Cash is also the initial value of PaymentType, so both a failed load and an unset
            ''' payment type produce 0.
            ''' </summary>
            Cash = 0
            CashOrCOD = 1

        End Enum
        ''' <summary>
        ''' Every option starts False, and an instance that XML never fills keeps these values.
        ''' </summary>
        Public Property Notification As Boolean = False
        Public Property AirExpress As Boolean = False


        Public Property DPDPack As Boolean = False

        Public Property DPDBox As Boolean = False
        Public Property DPD10 As Boolean = False
        Public Property DPD12 As Boolean = False
        Public Property DPD18 As Boolean = False

        Public Property DPDGuarantee As Boolean = False

        Public Property DPDEvening As Boolean = False
        Public Property DPDPneu As Boolean = False
        Public Property PaymentType As PaymentTypes = PaymentTypes.Cash

    End Class

End Class
End Namespace
