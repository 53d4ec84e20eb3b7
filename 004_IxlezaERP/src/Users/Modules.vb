Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Users

    ''' <summary>
    ''' Stores the modules blocked for an account as one semicolon-separated string in
    ''' UZIVATELE_Ucty.BlockedModules, converting it to a list and back through ToList and FromList.
    ''' </summary>
    Public Class Modules

        Public Shared Property BlockedModules(ByVal IDUcet As Integer) As List(Of String)
            Get
                Using cmd As New SQLCommand
                    cmd.CommandText = "SELECT BlockedModules from Uzivatele_Ucty where ID=" & IDUcet
                    ' The column text is trimmed before it is split, so surrounding whitespace
                    ' never becomes part of a module name.
                    Return ToList(cmd.ScalarString.Trim)
                End Using
            End Get
            Set(ByVal Value As List(Of String))
                Using cmd As New SQLCommand
                    ' Each write replaces the whole stored list, and apostrophes are doubled so
                    ' the text stays a valid SQL literal.
                    cmd.CommandText = "UPDATE Uzivatele_Ucty SET BlockedModules='" & FromList(Value).Replace("'", "''") & "' where ID=" & IDUcet
                    cmd.ExecuteNonQuery()
                End Using
            End Set
        End Property

        Protected Shared Function ToList(ByVal Modules As String) As List(Of String)

            Dim ListOfmodules As New List(Of String)

            If Modules.Trim.Length > 0 Then
                For Each md As String In Modules.NxSplit(";")
                    ' Empty entries and repeated names are dropped, the first occurrence keeps its
                    ' place, and the check is case-sensitive: "A;;B;A" gives A, B.
                    If (md.Length > 0) And (ListOfmodules.Contains(md) = False) Then ListOfmodules.Add(md)
                Next
            End If

            Return ListOfmodules

        End Function

        ''' <summary>
        ''' Joins the names with ";" without removing duplicates, so an empty list gives "" and a
        ''' name that contains ";" reads back as two names.
        ''' </summary>
        Protected Shared Function FromList(ByVal modules As List(Of String)) As String
            Dim ModString As String = ""

            For Each md As String In modules
                If ModString.Length = 0 Then
                    ModString += md
                Else
                    ModString += ";" & md
                End If
            Next

            Return ModString

        End Function

    End Class

End Namespace
