Imports Ixleza.ERP.Culture.Translation
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ElvaLia.Culture

Namespace Users

    Public Class User

        ''' <summary>
        ''' System IDs get a fixed translated label without any query. For other IDs the titles,
        ''' first name and surname are joined with spaces and only the outer spaces are trimmed, so
        ''' a missing first name between a title T and a surname B leaves "T  B" with two spaces.
        ''' </summary>
        Public Shared ReadOnly Property Name(ByVal ID As Integer, Optional nulltext As String = "") As String
            Get
                If IsSystem(ID) Then
                    Return SystemUserName(ID)
                End If
                Dim sUser As String = ""
                Using command As New SQLCommand("SELECT * from UZIVATELE with (nolock) where ID=" & ID)
                    If command.Read Then
                        sUser = (command.Reader("Titul_Pred", "").ToString.Trim + " " + command.Reader("Jmeno", "").ToString.Trim + " " + command.Reader("Prijmeni", "").ToString.Trim + " " + command.Reader("Titul_Za").ToString.Trim).Trim
                    Else
                        sUser = ""
                    End If
                    ' Nulltext is used both when no user row exists and when every name part is
                    ' blank.
                    If (sUser.Length = 0 And nulltext.Length > 0) Then sUser = nulltext
                End Using
                Return sUser
            End Get
        End Property

        ''' <summary>
        ''' Exactly seven negative IDs count as system users, and this list has to stay in step with
        ''' the cases in SystemUserName.
        ''' </summary>
        Public Shared ReadOnly Property IsSystem(ByVal ID As Integer) As Boolean
            Get
                Select Case ID
                    Case -11, -10, -55, -56, -155, -61, -65
                        Return True
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' IDs -55 and -155 share one label, as do -61 and -65, and any ID not listed gets the
        ''' translated unknown-user text.
        ''' </summary>
        Public Shared ReadOnly Property SystemUserName(ByVal ID As Integer) As String
            Get
                Select Case ID
                    Case -10
                        Return Translator.TranslateObject("Ixleza.Server")
                    Case -11
                        Return Translator.TranslateObject("Synchronizace spuštěná lokálně")

                    Case -55, -155
                        Return Translator.TranslateObject("Partner (Internet)")
                    Case -56
                        Return Translator.TranslateObject("Účetní zámek")
                    Case -61, -65
                        Return Translator.TranslateObject("Partner (EDI)")
                    Case Else
                        Return Translator.TranslateObject("(neznámý uživatel)")

                End Select
            End Get
        End Property


    End Class

End Namespace
