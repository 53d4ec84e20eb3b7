' Reads the three RT_ columns of one DOPRAVA_CIS_SeznamDoprav row, trims each and returns them as
' a DopravaRoutingSettings value. An unknown IDDoprava gives three empty strings rather than an
' error.
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Orders

Namespace Config
Public Class SettingForDoprava


    Public Sub New()
    End Sub

    Public Structure DopravaRoutingSettings
        Dim DepoSvoz As String
        Dim TrasaSvoz As String
        Dim DepoSvozKodZeme As String
    End Structure

    Public Shared ReadOnly Property GetDopravaRoutingSettings(IDDoprava As Integer) As DopravaRoutingSettings
        Get
            ' With on the property name works on the getter's implicit return value. Each field
            ' set below therefore lands in the structure that End Get returns without an explicit
            ' Return.
            With GetDopravaRoutingSettings
                Using sqlCmd As New SQLCommand()
                    sqlCmd.CommandText = "SELECT RT_Depo_Svoz,RT_Trasa_Svoz,RT_Kod_Zeme_Start from DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                    If sqlCmd.Read Then
                        .DepoSvoz = sqlCmd.Reader("RT_Depo_Svoz").ToString.Trim
                        .TrasaSvoz = sqlCmd.Reader("RT_Trasa_Svoz").ToString.Trim
                        .DepoSvozKodZeme = sqlCmd.Reader("RT_Kod_Zeme_Start").ToString.Trim
                    Else
                        .DepoSvoz = ""
                        .TrasaSvoz = ""
                        .DepoSvozKodZeme = ""
                    End If
                End Using
            End With
        End Get
    End Property

End Class
End Namespace
