Namespace Prices
Public Class CoreOld


#Region "DPH"

    Structure structure_DPH
        Public DPHZaklad As Double
        Public DPHCastka As Double
        Public Celkem As Double
    End Structure

    ''' <summary>
    ''' Vypocet ceny bez a podle DPH
    ''' </summary>
    ''' <param name="CenaBezDph">Cena bez DPH</param>
    ''' <param name="SazbaDPH">Cislo urcujici sazbu DPH</param>
    ''' <returns><c>structure_DPH</c> strukturu</returns>
    Public Shared Function NUMERIC_DPH_Vypocet(ByVal CenaBezDph As Double, ByVal SazbaDPH As Integer) As structure_DPH
        Dim rstr As structure_DPH = New structure_DPH

        'PRO VYPOCET DPH
        rstr.DPHCastka = CenaBezDph * (SazbaDPH / 100)
        rstr.DPHZaklad = CenaBezDph
        rstr.Celkem = rstr.DPHCastka + rstr.DPHZaklad

        Return rstr
    End Function

#End Region

End Class
End Namespace
