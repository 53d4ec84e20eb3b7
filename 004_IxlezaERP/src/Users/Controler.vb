Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ERP.Culture.Translation

Namespace Users.Access

    Public Class Controler : Inherits UIBase(Of Access.IControler)

        Public Enum enums_TypOpravneniUzivatele
            OpravneniSkupiny = 1
            OpravneniUzivatele = 2
            Nezname = -1
        End Enum


        Public Shared Function OveritOpravneni(ByVal IDOpravneni As Integer) As Boolean
            If Session.Info.User.IsSupervisor Or Session.Info.User.InterfaceType = InterfaceTypes.Server Then
                Return True
            Else
                Return OveritOpravneni(IDOpravneni, Session.Info.User.IDAccount, True, False)
            End If
        End Function

        ''' <summary>
        ''' Overeni prav
        ''' </summary>
        ''' <param name="IDOpravneni"></param>
        ''' <param name="ViewLockInfo"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function OveritOpravneni(ByVal IDOpravneni As Integer, ByVal ViewLockInfo As Boolean) As Boolean
            If Session.Info.User.IsSupervisor Or Session.Info.User.InterfaceType = InterfaceTypes.Server Then
                Return True
            Else
                Return OveritOpravneni(IDOpravneni, Session.Info.User.IDAccount, ViewLockInfo, False)
            End If
        End Function

        ''' <summary>
        ''' Overeni prav
        ''' </summary>
        ''' <param name="IDOpravneni"></param>
        ''' <param name="IDUcetUzivatele"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function OveritOpravneniMAP(ByVal IDOpravneni As Integer, ByVal IDUcetUzivatele As Integer) As Boolean
            Return OveritOpravneni(IDOpravneni, IDUcetUzivatele, False, True)
        End Function

        ''' <summary>
        ''' Overeni prav
        ''' </summary>
        ''' <param name="IDOpravneni"></param>
        ''' <param name="ViewLockInfo"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function OveritOpravneni(ByVal IDOpravneni As Integer, ByVal IDUcetUzivatele As Integer, ByVal ViewLockInfo As Boolean, IgnoreInterfaceMode As Boolean) As Boolean

            If Not IgnoreInterfaceMode Then
                If Session.Info.User.IsSupervisor Or Session.Info.User.InterfaceType = InterfaceTypes.Server Then

                    'Supervizor muze systemem proklikat vsechno
                    Return True

                End If
            Else
                If UserAccount.Supervisor(IDUcetUzivatele) Then

                    'Supervizor muze systemem proklikat vsechno
                    Return True

                End If
            End If

            Dim JsouOpravneni As Boolean
            Try
                Using cmd As New SQLCommand
                    Dim drReader As Global.Microsoft.Data.SqlClient.SqlDataReader = Nothing
                    cmd.CommandText = "SELECT * from  UZIVATELE_Opravneni with (nolock) WHERE          ID_Uzivatel=" & UserAccount.IDGroup(IDUcetUzivatele) & " AND                ID_Opravneni=" & IDOpravneni
                    drReader = cmd.ExecuteReader()
                    If drReader.Read() Then
                        'Opravneni jsou nastavena na urovni skupiny
                        JsouOpravneni = True
                    Else
                        'opravneni nejsou nastavena na urovni skupiny
                        JsouOpravneni = False
                        drReader.Close()

                        'Pokud je odznacen checbox, ze se jedna o opravneni uzivatele:
                        If TypOpravneni(IDUcetUzivatele) = enums_TypOpravneniUzivatele.OpravneniUzivatele Then
                            cmd.CommandText = "SELECT * from  UZIVATELE_Opravneni with (nolock) WHERE          ID_Uzivatel=" & IDUcetUzivatele & " AND                ID_Opravneni=" & IDOpravneni
                            drReader = cmd.ExecuteReader()
                            If drReader.Read() Then
                                If JeOpravneniDocasne(IDOpravneni, IDUcetUzivatele) Then
                                    If JeOpravneniPlatne(IDOpravneni, IDUcetUzivatele) Then
                                        'Opravneni jsou ohranicena casove a jeste neexpirovala
                                        JsouOpravneni = True
                                    Else
                                        'Opravneni jsou ohranicena casove a jiz expirovala: (pokud byla nastavena, ale jiz jsou zastaralá)
                                        JsouOpravneni = False
                                    End If
                                Else
                                    'Opravneni nejsou ohranicena casove
                                    JsouOpravneni = True
                                End If
                            Else
                                'Uživatel nemá oprávnění vůbec nastavené
                                JsouOpravneni = False
                            End If

                        End If

                    End If

                    If JsouOpravneni Then
                        If ViewLockInfo Then ZapisPristup(Session.Info.User.ID, IDOpravneni, True)
                    Else

                        If ViewLockInfo Then

                            'Zobrazime varovani:
                            If UI IsNot Nothing Then UI.AccessDeniedDialog(IDOpravneni)
                            If ViewLockInfo Then ZapisPristup(Session.Info.User.ID, IDOpravneni, False)
                        End If
                    End If
                    Return JsouOpravneni
                End Using

            Catch ex As Exception
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                JsouOpravneni = False
                Return False
            Finally
                If Not JsouOpravneni And ViewLockInfo Then
                    Dim s As String = "" & Translator.TranslateObject("Neoprávněný přístup") & vbNewLine & "ID:" & IDOpravneni & "User:" & Session.Info.User.UserName
                Else
                    Dim s As String = "" & Translator.TranslateObject("Vstup do modulu") & vbNewLine & "ID:" & IDOpravneni & "User:" & Session.Info.User.UserName
                End If
            End Try
        End Function

        ''' <summary>
        ''' Zapise pokus vstupu do databaze
        ''' </summary>
        ''' <param name="IDUzivatel"></param>
        ''' <param name="IDOpravneni"></param>
        ''' <param name="Authorized"></param>
        ''' <remarks></remarks>
        Public Shared Sub ZapisPristup(ByVal IDUzivatel As Integer, ByVal IDOpravneni As Integer, ByVal Authorized As Boolean)
            Try

                Dim NewID As Integer = Database.Table.AddRow("UZIVATELE_Opravneni_Pristupy")
                Using cmd As New SQLCommand("UPDATE UZIVATELE_Opravneni_Pristupy SET ID_Uzivatel=" & IDUzivatel & ", ID_Opravneni=" & IDOpravneni & ", Datum=getdate(), Authorized=" & If(Authorized = True, 1, 0) & " WHERE ID=" & NewID)
                    cmd.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        ''' <summary>
        ''' Vrací informaci o nastavených oprávněních
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function TypOpravneni() As enums_TypOpravneniUzivatele
            Try
                Using cmd As New SQLCommand("SELECT INDIV_RIGHTS from UZIVATELE_Ucty where ID=" & Session.Info.User.IDAccount)
                    If cmd.ScalarInt32 = 1 Then
                        Return enums_TypOpravneniUzivatele.OpravneniUzivatele
                    Else
                        Return enums_TypOpravneniUzivatele.OpravneniSkupiny
                    End If
                End Using
            Catch
                Return enums_TypOpravneniUzivatele.Nezname
            End Try
        End Function

        ''' <summary>
        ''' Vrací informaci o nastavených oprávněních
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function TypOpravneni(ByVal IDUcetUzivatele As Integer) As enums_TypOpravneniUzivatele
            Try
                Using cmd As New SQLCommand("SELECT INDIV_RIGHTS from UZIVATELE_Ucty where ID=" & IDUcetUzivatele)
                    If cmd.ScalarInt32 = 1 Then
                        Return enums_TypOpravneniUzivatele.OpravneniUzivatele
                    Else
                        Return enums_TypOpravneniUzivatele.OpravneniSkupiny
                    End If
                End Using
            Catch
                Return enums_TypOpravneniUzivatele.Nezname
            End Try
        End Function

        ''' <summary>
        ''' Misto PlatnostOd se uklada PlatnostDo a k tomu se nastavi priznak OmezitPlatnost a pokazi se bit 10 z Flags.
        ''' Pokud je pripad, ze je opravneni globalni (nemaji uzivatele nastavene individualni opravneni), pak je nastaveno ve FLAGS Enumeratrics.FlagValues.NOLIMIT = 1024.
        ''' Pokud je 10. bit ve FLAGS nastaven, pak je hodnota NOLIMIT vypocitana jako nejvyssi bit. Proto je potreba vyhodnotit PlatnostDo, pokud neni NULL.
        ''' </summary>
        ''' <param name="IDOpravneni"></param>
        ''' <returns></returns><remarks></remarks>
        Public Shared ReadOnly Property JeOpravneniDocasne(ByVal IDOpravneni As Integer) As Boolean
            Get
                Return JeOpravneniDocasne(IDOpravneni, Session.Info.User.IDAccount)
            End Get
        End Property

        ''' <summary>
        ''' Misto PlatnostOd se uklada PlatnostDo a k tomu se nastavi priznak OmezitPlatnost a pokazi se bit 10 z Flags.
        ''' Pokud je pripad, ze je opravneni globalni (nemaji uzivatele nastavene individualni opravneni), pak je nastaveno ve FLAGS Enumeratrics.FlagValues.NOLIMIT = 1024.
        ''' Pokud je 10. bit ve FLAGS nastaven, pak je hodnota NOLIMIT vypocitana jako nejvyssi bit. Proto je potreba vyhodnotit PlatnostDo, pokud neni NULL.
        ''' </summary>
        ''' <param name="IDOpravneni"></param>
        ''' <param name="IDUcetUzivatele"></param>
        ''' <returns></returns><remarks></remarks>
        Public Shared ReadOnly Property JeOpravneniDocasne(ByVal IDOpravneni As Integer, IDUcetUzivatele As Integer) As Boolean
            Get
                Using cmd As New SQLCommand("SELECT OmezitPlatnost FROM UZIVATELE_Opravneni WHERE      ID_Opravneni=" & IDOpravneni & " AND            ID_Uzivatel=" & IDUcetUzivatele & "        ")
                    Return cmd.ScalarBoolean
                End Using
            End Get
        End Property

        ''' <summary>
        ''' Vrací informaci o platnosti oprávnění
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property JeOpravneniPlatne(ByVal IDOpravneni As Integer) As Boolean
            Get
                Return JeOpravneniPlatne(IDOpravneni, Session.Info.User.IDAccount)
            End Get
        End Property

        ''' <summary>
        ''' Vrací informaci o platnosti oprávnění
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property JeOpravneniPlatne(ByVal IDOpravneni As Integer, IDUcetUzivatele As Integer) As Boolean
            Get
                Using cmd As New SQLCommand("SELECT PlatnostDo FROM UZIVATELE_Opravneni WHERE      ID_Opravneni=" & IDOpravneni & " AND            ID_Uzivatel=" & IDUcetUzivatele & "        ")
                    Dim dtReader As Global.Microsoft.Data.SqlClient.SqlDataReader = Nothing
                    dtReader = cmd.ExecuteReader
                    If dtReader.Read Then
                        Dim PlatnostDo As Date = Global.Ixleza.ElvaLia.Culture.DateTime.ToDate(dtReader("PlatnostDo"))
                        If PlatnostDo > Date.Now Then Return True Else Return False
                    Else
                        Return False
                    End If
                End Using
            End Get
        End Property

    End Class

End Namespace
