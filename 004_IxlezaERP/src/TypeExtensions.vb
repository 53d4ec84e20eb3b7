Imports System.Runtime.CompilerServices

''' <summary>
''' Extension methods that turn any enum type into a SQL CASE expression with translated member
''' names.
''' </summary>
Public Module TypeExtensions

  ''' <summary>
  ''' Vrátí SQL CASE operátor pro přemapování dat na požadované přeložené data. Použitelné pro SqlProvider modul.
  ''' Sloupec bude bez aliasu.
  ''' </summary>
  ''' <param name="value">Konstanta vyplněná daty názvy + hodnota</param>
  ''' <param name="Field">Sloupec pro převod na přeložené hodnoty</param>
  ''' <returns>Vrací řetězec formátovaný do SQl podoby</returns>
  <Extension()>
  Public Function SQLField(ByVal value As [Enum], ByVal Field As String) As String
    ' An empty alias means the column gets no name.
    Return SQLField(value, Field, "")
  End Function


  ''' <summary>
  ''' Vrátí SQL CASE operátor pro přemapování dat na požadované přeložené data. Použitelné pro SqlProvider modul.
  ''' Zohledňuje aktuální jazyk.
  ''' </summary>
  ''' <param name="value">Konstanta vyplněná daty názvy + hodnota</param>
  ''' <param name="Field">Sloupec pro převod na přeložené hodnoty</param>
  ''' <param name="FieldAlias">Alias sloupce když už nový název vyžaduje</param>
  ''' <returns>Vrací řetězec formátovaný do SQl podoby</returns>
  <Extension()>
  Public Function SQLField(ByVal value As [Enum], ByVal Field As String, ByVal FieldAlias As String) As String
    ' Translations are resolved with Session.Info.Language at build time.
    Return SQLField(value, Field, FieldAlias, Session.Info.Language)
  End Function


  ''' <summary>
  ''' Vrátí SQL CASE operátor pro přemapování dat na požadované přeložené data. Použitelné pro SqlProvider modul.
  ''' Zohledňuje předaný jazyk.
  ''' </summary>
  ''' <param name="value">Konstanta vyplněná daty názvy + hodnota</param>
  ''' <param name="Field">Sloupec pro převod na přeložené hodnoty</param>
  ''' <param name="FieldAlias">Alias sloupce když už nový název vyžaduje</param>
  ''' <param name="Lang">Jazyk řetězec</param>
  ''' <returns>Vrací řetězec formátovaný do SQl podoby</returns>
  <Extension()>
  Public Function SQLField(ByVal value As [Enum], ByVal Field As String, ByVal FieldAlias As String, ByVal Lang As NSCore.Culture.Languages) As String
    ' Each clause ends with a line break so the generated SQL stays readable when logged.
    Dim Q As String = "CASE " & vbCrLf

    ' Every member of the enum type is emitted, whatever the value of the instance passed in.
    ' Members sharing a value produce duplicate WHENs, and the first one wins.
    For Each iI In value.GetType().GetEnumValues()
      ' CInt throws an OverflowException for enum values outside the Int32 range. NULL is compared
      ' as -1, so it matches a member whose value is -1.
      Q &= "WHEN isnull(" & Field & ",-1)=" & CInt(iI) & " THEN '" & Culture.Translation.Translator.EnumItem(DirectCast(iI, [Enum]), Lang).Replace("'", "''") & "' " & vbCrLf
    Next

    ' NULL and codes not defined in the enum both show the translated "(není)" text.
    Q &= "ELSE '" & Culture.Translation.Translator.TranslateObject("(není)", Lang).Replace("'", "''") & "' " & vbCrLf

    ' FieldAlias must not be Nothing, because Length is read directly.
    If FieldAlias.Length > 0 Then
      Q &= "END as " & FieldAlias & vbCrLf
    Else
      Q &= "END " & vbCrLf
    End If
    Return Q
  End Function

End Module
