' Turns the text of a database trigger error into a readable, translated exception message. The
' constructor passes the raw error through SQLErrToText, which looks for a marker of the form
' ##TR_...## and returns the matching text through Translator.TranslateObject. When no such marker
' matches, it hands over to SQLACCErrToText, which checks the ##ACCTR_...## markers and otherwise
' gives a fixed English fallback. The resulting text is followed by a line break, an "Info:" line
' and the caller's additional information.
Imports Ixleza.ERP.Culture.Translation
Imports Ixleza.ElvaLia.Localization

Namespace Errors
    Public Class SQLTriggerException
        Inherits Exception

#Region " Public methods "

        ''' <summary>
        ''' ErrText is normally the raw message raised by a trigger; passing Nothing makes the
        ''' Contains calls throw, so construction fails with a NullReferenceException instead of
        ''' producing this exception.
        ''' </summary>
        Public Sub New(ErrText As String, AdditionalInfo As String)
            MyBase.New(SQLErrToText(ErrText) & vbCrLf & "Info:" & vbCrLf & AdditionalInfo)
        End Sub

#End Region

#Region " Private methods "


        ''' <summary>
        ''' Markers are tested in a fixed order by substring search and the first hit wins, so a
        ''' message holding both ##TR_021## and ##TR_100## gets the ##TR_100## text. Some markers
        ''' share a text: ##TR_100## and ##TRD_001## both give the FIFO deletion text, and
        ''' ##TR_002## and ##TR_2002## both give the missing product card text. Being Protected
        ''' Shared, it can also be called from derived exception types.
        ''' </summary>
        Protected Shared Function SQLErrToText(err As String) As String
            If err.Contains("##TR_100##") Then
                Return Translator.TranslateObject("Nelze odstranit položku (DOKLADY_Polozky) protože je již aplikován výdej dle FIFO.")
            ElseIf err.Contains("##TR_010##") Then
                Return Translator.TranslateObject("Nelze provést změnu stavu přijetí na sklad (na nenaskladněno (DOKLADY_Polozky.PrijmutoNaSklad)) protože je již aplikován výdej dle FIFO.")
            ElseIf err.Contains("##TR_001##") Then
                Return Translator.TranslateObject("Nelze provést zápis položky na sklad (DOKLADY_Polozky.ID_SkladKarta) protože není nastavena skladová karta.")
            ElseIf err.Contains("##TR_002##") Then
                Return Translator.TranslateObject("Nelze provést zápis položky na sklad (DOKLADY_Polozky.ID_Produkt) protože není nastavena karta produktu.")
            ElseIf err.Contains("##TR_004##") Then
                Return Translator.TranslateObject("Nelze provést zápis položky na sklad protože není nastavena vazab na příjemku.")
            ElseIf err.Contains("##TR_011##") Then
                Return Translator.TranslateObject("Nelze provést změnu (skladové karty) (DOKLADY_Polozky.ID_SkladKarta) protože je již aplikován výdej dle FIFO.")
            ElseIf err.Contains("##TR_012##") Then
                Return Translator.TranslateObject("Nelze provést změnu (karta produktu) (DOKLADY_Polozky.ID_Produkt) protože je již aplikován výdej dle FIFO.")
            ElseIf err.Contains("##TR_014##") Then
                Return Translator.TranslateObject("Nelze provést změnu druhu pohybu (DOKLADY_Polozky.ID_DruhPohybu) protože je již aplikován výdej dle FIFO.")
            ElseIf err.Contains("##TR_015##") Then
                Return Translator.TranslateObject("elze provést změnu vazby na příjemku/výdejku (DOKLADY_Polozky.ID_Prijemka) protože je již položka zapsána na sklad a je aplikován výdej dle FIFO.")
            ElseIf err.Contains("##TR_021##") Then
                Return Translator.TranslateObject("Množství u položky příjmu nelze změnit na 0.")
            ElseIf err.Contains("##TR_0022##") Then
                Return Translator.TranslateObject("Nelze provést změnu množství na požadovanou hodnotu, protože je již aplikován výdej dle FIFO v množství větším, než je nová hodnota.")
            ElseIf err.Contains("##TR_2002##") Then
                Return Translator.TranslateObject("Nelze provést zápis položky na sklad (DOKLADY_Polozky.ID_Produkt) protože není nastavena karta produktu.")
            ElseIf err.Contains("##TR_2004##") Then
                Return Translator.TranslateObject("Nelze provést zápis položky na sklad protože není nastavena vazba na výdejku.")
            ElseIf err.Contains("##TR_2001##") Then
                Return Translator.TranslateObject("Pro vyskladnění není dostatečná zásoba.")
            ElseIf err.Contains("##TRD_001##") Then
                Return Translator.TranslateObject("Nelze odstranit položku (DOKLADY_Polozky) protože je již aplikován výdej dle FIFO.")
            Else
                ' Accounting-period triggers (##ACCTR_...##) have their own texts; any other
                ' message ends in the English fallback there.
                Return SQLACCErrToText(err)
            End If
        End Function

        ''' <summary>
        ''' Only the three locked-period markers, for insert, update and delete, are recognised
        ''' here. Any other text gets the fallback, which, unlike every other branch, is not passed
        ''' through the translator.
        ''' </summary>
        Private Shared Function SQLACCErrToText(err As String) As String
            If err.Contains("##ACCTR_100##") Then
                Return Translator.TranslateObject("Pokoušíte se o vložení záznamu do uzamčeného období.")
            ElseIf err.Contains("##ACCTR_101##") Then
                Return Translator.TranslateObject("Pokoušíte se o úpravu záznamu v uzamčeném období.")
            ElseIf err.Contains("##ACCTR_102##") Then
                Return Translator.TranslateObject("Pokoušíte se o odstranění záznamu v uzamčeném období.")
            Else
                Return "Other DB LEVEL error."
            End If
        End Function

#End Region

    End Class

End Namespace
