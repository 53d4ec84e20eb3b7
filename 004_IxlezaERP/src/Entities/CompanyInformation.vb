' Holds the Ico, Dic and Dic2 strings plus a VAT payer flag. The parameterless constructor leaves
' the strings Nothing and IsVatPayer False, so callers can fill the properties afterwards.
Namespace Entities

    Public Class CompanyInformation

#Region "Properties"

        Public Property Ico As String

        Public Property Dic As String

        Public Property Dic2 As String

        Public Property IsVatPayer As Boolean

#End Region

#Region "Constructor"

        Public Sub New()

        End Sub

        Public Sub New(ico As String, dic As String, dic2 As String, isVatPayer As Boolean)

            Me.Ico = ico
            Me.Dic = dic
            Me.Dic2 = dic2
            Me.IsVatPayer = isVatPayer

        End Sub

#End Region

    End Class

End Namespace
