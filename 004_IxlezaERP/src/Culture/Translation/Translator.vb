' Translates user-interface strings and enum descriptions into a chosen language, and writes
' source strings into XML translation files stored under TranslationLocation. TranslateObject
' looks at EnableTranslationMode. In the translating modes it calls LoadObject, which serves text
' from the LoadedFiles cache and loads a file through LoadTranslatorFile and GetFileFromDisc on
' its first miss. In capture mode it calls SaveObject, which writes the basic-language text to
' disk. Keys are the locator path plus the property name, passed through CorrectKey, and each key
' is used as an XML element name, so reads and writes must clean keys the same way. Setting
' ActiveLanguage changes the thread culture, updates the UI and then raises LanguageChange.
Imports Ixleza

Imports System.ComponentModel
Imports System.Globalization
Imports System.Reflection
Imports System.Threading

Namespace Culture.Translation
Public Class Translator
    Inherits UIBase(Of Culture.Translation.ITranslator)

#Region "Translator ini"

    '** === CORE ================================================================= **'
    '** Definice jak funguje translator.                                           **'

    ''' <summary>
    ''' callbacky eventů.
    ''' </summary>
    Public Class TranslateEventHandlerClass
        ''' <summary>
        ''' A VB event can only be raised inside its declaring class, so other code triggers it
        ''' through RaiseChange, which is Friend and so limited to this assembly.
        ''' </summary>
        Public Event LanguageChange(ByVal Lang As NSCore.Culture.Languages)
        Friend Sub RaiseChange(ByVal Lang As NSCore.Culture.Languages)
            RaiseEvent LanguageChange(Lang)
        End Sub
    End Class

    ''' <summary>
    ''' An empty string here means "use the default folder", which the TranslationLocation getter
    ''' works out.
    ''' </summary>
    Private Shared iTranslationLocation As String = ""
    ''' <summary>
    ''' Složka uložení souborů překladu
    ''' </summary>
    Public Shared Property TranslationLocation As String

        Get
            ' Assigning an empty string restores this default, which is the "LT" subfolder of the
            ' application directory.
            If iTranslationLocation.Length = 0 Then Return NSCore.Application.Directory & "\LT"
            Return iTranslationLocation
        End Get

        Set(ByVal value As String)
            iTranslationLocation = value
        End Set

    End Property

    ''' <summary>
    ''' Handler pro event LanguageChange
    ''' </summary>
    Public Shared TranslateEventHandler As New Culture.Translation.Translator.TranslateEventHandlerClass

    ''' <summary>
    ''' The numeric values are fixed, and _TranslateOnDemand is 9, not 5.
    ''' </summary>
    Public Enum TranslatorMode
        ''' <summary>
        ''' Zakáže všechny funkce translátoru.
        ''' </summary>
        _Disable = 0
        ''' <summary>
        ''' Překládá v režimu standart.
        ''' </summary>
        _Translate = 1
        ''' <summary>
        ''' Zobrazí ty co chybí v překladu.
        ''' </summary>
        _ShowUntranslated = 2
        ''' <summary>
        ''' Zobrazí ty co jsou přeloženy.
        ''' </summary>
        _ShowTranslated = 3
        ''' <summary>
        ''' Uloží prvky do překladu v režimu odchytávání
        ''' </summary>
        _WriteUntranslated = 4
        ''' <summary>
        ''' Načítá každý objekt zvlášť z překl. souboru.
        ''' </summary>
        _TranslateOnDemand = 9
    End Enum

    ''' <summary>
    ''' Translation is on by default, so TranslateObject goes through LoadObject unless the mode is
    ''' changed.
    ''' </summary>
    Private Shared _EnableTranslationMode As TranslatorMode = TranslatorMode._Translate

    ''' <summary>
    ''' Vrací a nastavuje režim překladu
    ''' </summary>
    Public Shared Property EnableTranslationMode As TranslatorMode
        Get
            Return _EnableTranslationMode
        End Get
        Set(ByVal value As TranslatorMode)
            _EnableTranslationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Starts at -1 so that assigning any other value runs the setter's side effects.
    ''' </summary>
    Private Shared iActiveLanguage As NSCore.Culture.Languages = CType(-1, NSCore.Culture.Languages)

    ''' <summary>
    ''' Aktivní char výchozího jazyka.
    ''' </summary>
    Public Shared Property ActiveLanguage As NSCore.Culture.Languages
        Get
            Return iActiveLanguage
        End Get
        Set(ByVal value As NSCore.Culture.Languages)
            ' Assigning the current value again does nothing, so LanguageChange handlers run only
            ' on a real change.
            If (iActiveLanguage <> value) Then
                iActiveLanguage = value
                ' The culture name is the enum member name; for example, cs becomes
                ' CultureInfo("cs").
                System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(value.ToString)
                ' The UI is optional. When it exists, it remembers the language, and
                ' LastUsedLanguage reads that value back.
                If UIBase(Of ITranslator).UI IsNot Nothing Then UIBase(Of ITranslator).UI.LastUsedLanguage = value
                ' The event is raised last, so handlers already see the new field value and the
                ' new thread culture.
                TranslateEventHandler.RaiseChange(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' informace o jazyce.
    ''' </summary>
    Public Shared ReadOnly Property ActiveLanguageInfo As Language
        Get
            ' Builds a new Language object on every read, so cache the result if it is needed
            ' repeatedly.
            Return New Language(ActiveLanguage)
        End Get
    End Property

    ''' <summary>
    ''' Source text is treated as already written in this language, so LoadObject and
    ''' LoadObjectOnDemand return DefaultText unchanged when asked for it.
    ''' </summary>
    Private Shared _BasicLanguage As NSCore.Culture.Languages = NSCore.Culture.Languages.cs
    ''' <summary>
    ''' Defaultní jazyk
    ''' </summary>
    Public Shared Property BasicLanguage As NSCore.Culture.Languages
        Get
            Return _BasicLanguage
        End Get
        Set(ByVal value As NSCore.Culture.Languages)
            _BasicLanguage = value
        End Set
    End Property

    Protected Shared iTranslateTime As Int64 = 0
    ''' <summary>
    ''' Čas za jak dlouho proběhl potaz
    ''' </summary>
    Public Shared ReadOnly Property TranslateTime As Int64
        Get
            Return iTranslateTime
        End Get
    End Property

    ''' <summary>
    ''' Fixed numeric codes for another language numbering. _NA (-1) marks a language with no
    ''' equivalent.
    ''' </summary>
    Public Enum LanguagesV8
        CZ = 0
        PL = 1
        SK = 2
        EN = 3
        NL = 4
        DE = 5
        HU = 6
        RU = 7
        ET = 8
        LV = 9
        LT = 10
        AR = 11
        FR = 12
        IT = 13
        PT = 14
        RO = 15
        ES = 16
        TR = 17
        _NA = -1
    End Enum
    ''' <summary>
    ''' Vrací jazyk pro V8.
    ''' </summary>
    Public Shared Function GetV8Language(ByVal lang As NSCore.Culture.Languages) As LanguagesV8
        ' The mapping goes by language name, not by numeric value; for example, sk maps to SK = 2,
        ' while de maps to DE = 5.
        Select Case lang
            Case Ixleza.ElvaLia.Culture.Languages.cs : Return LanguagesV8.CZ
            Case Ixleza.ElvaLia.Culture.Languages.pl : Return LanguagesV8.PL
            Case Ixleza.ElvaLia.Culture.Languages.en : Return LanguagesV8.EN
            Case Ixleza.ElvaLia.Culture.Languages.de : Return LanguagesV8.DE
            Case Ixleza.ElvaLia.Culture.Languages.sk : Return LanguagesV8.SK
            Case Ixleza.ElvaLia.Culture.Languages.hu : Return LanguagesV8.HU
            Case Ixleza.ElvaLia.Culture.Languages.nl : Return LanguagesV8.NL
            Case Ixleza.ElvaLia.Culture.Languages.ru : Return LanguagesV8.RU
            Case Ixleza.ElvaLia.Culture.Languages.et : Return LanguagesV8.ET
            Case Ixleza.ElvaLia.Culture.Languages.lv : Return LanguagesV8.LV
            Case Ixleza.ElvaLia.Culture.Languages.lt : Return LanguagesV8.LT
            Case Ixleza.ElvaLia.Culture.Languages.ar : Return LanguagesV8.AR
            Case Ixleza.ElvaLia.Culture.Languages.fr : Return LanguagesV8.FR
            Case Ixleza.ElvaLia.Culture.Languages.it : Return LanguagesV8.IT
            Case Ixleza.ElvaLia.Culture.Languages.pt : Return LanguagesV8.PT
            Case Ixleza.ElvaLia.Culture.Languages.ro : Return LanguagesV8.RO
            Case Ixleza.ElvaLia.Culture.Languages.es : Return LanguagesV8.ES
            Case Ixleza.ElvaLia.Culture.Languages.tr : Return LanguagesV8.TR
            ' Any language without a case above, including an undefined value, gives _NA.
            Case Else : Return LanguagesV8._NA

        End Select

    End Function

    ''' <summary>
    ''' Parsed translation files, keyed by file path. LoadTranslatorFile replaces an entry on
    ''' reload.
    ''' </summary>
    Private Shared _LoadedFiles As New SortedList(Of String, TranslatedFile)
    ''' <summary>
    ''' Soubory už nějspíše načtené.
    ''' </summary>
    Private Shared Property LoadedFiles As SortedList(Of String, TranslatedFile)
        Get
            Return _LoadedFiles
        End Get
        Set(ByVal value As SortedList(Of String, TranslatedFile))
            _LoadedFiles = value
        End Set
    End Property

#End Region

#Region "Object Translator Actions"

    '** === OBJECTS =============================================================== **
    '** Definice akcí nad objekty. Přeložit, uložit.                               **

    ''' <summary>
    ''' Přeloží text v aktuálním jazyce.
    ''' </summary>
    Public Shared Function TranslateObject(ByVal Text As String) As String
        Return TranslateObject(Text, Translator.ActiveLanguage)
    End Function

    ''' <summary>
    ''' Přeloží text.
    ''' </summary>
    Public Shared Function TranslateObject(ByVal Text As String, ByVal Lang As NSCore.Culture.Languages) As String
        ' Empty or whitespace-only text returns "" at once; Nothing throws here, before the Try of
        ' the inner overload.
        If Text.Trim.Length = 0 Then Return ""
        Dim aKey As String = Text
        If aKey.Length > 0 Then

            ' The key is the text decomposed with FormD, so accented letters split into a base
            ' letter plus a mark. Everything except ASCII letters, digits and spaces is then
            ' dropped, and the result is trimmed, upper-cased, given underscores for spaces and
            ' cut to 80 characters. For example, "Uložit změny" becomes "ULOZIT_ZMENY". Texts that
            ' differ only in accents or punctuation share one key.
            aKey = NSCore.TypeExtensions.Left(System.Text.RegularExpressions.Regex.Replace(Text.ToString.Normalize(System.Text.NormalizationForm.FormD), "[^A-Za-z 0-9]*", String.Empty).Trim.ToUpper.Replace(" ", "_"), 80)

        End If
        ' All free texts share the UNIVERSAL_AUTO_KEY type name, so they are stored together.
        Return TranslateObject("UNIVERSAL_AUTO_KEY", aKey, Text, Lang)
    End Function

    ''' <summary>
    ''' Přeloží property objektu v určené property LoadedFiles.
    ''' </summary>
    Public Shared Function TranslateObject(ByVal Type As String, ByVal PropertyName As String, ByVal Text As String) As String
        Return TranslateObject(Type, PropertyName, Text, Translator.ActiveLanguage)
    End Function

    ''' <summary>
    ''' Přeloží property objektu.
    ''' </summary>
    Public Shared Function TranslateObject(ByVal Type As String, ByVal PropertyName As String, ByVal Text As String, ByVal Lang As NSCore.Culture.Languages) As String

        Try
            Select Case EnableTranslationMode
                Case TranslatorMode._ShowTranslated, TranslatorMode._Translate, TranslatorMode._ShowUntranslated, TranslatorMode._TranslateOnDemand
                    ' _TranslateOnDemand also takes the cached LoadObject path here, not
                    ' LoadObjectOnDemand.
                    Return LoadObject(New ObjectLocator(Type, Type, Type), PropertyName, Text, Lang)

                Case TranslatorMode._WriteUntranslated
                    ' In capture mode the text is recorded and then returned unchanged, so the
                    ' screen keeps showing the source text.
                    SaveObject(New ObjectLocator(Type, Type, Type), PropertyName, Text)
                    Return Text

                Case Else
                    Return Text
            End Select
        Catch ex As Exception
            ' Any failure returns the source text with a visible "[TE]" marker; for example,
            ' "Save" becomes "[TE]Save".
            Return "[TE]" & Text
        End Try

    End Function

    ''' <summary>
    ''' Stores Label under the BasicLanguage attribute of the record for the locator path plus
    ''' PropertyName, creating the folder, the file, the element and the attributes as needed.
    ''' </summary>
    Public Shared Sub SaveObject(ByVal Control As ObjectLocator, ByVal PropertyName As String, ByVal Label As String)
        Try

            ' Blank labels are never written.
            If Label.Trim.Length = 0 Then Return
            With Control
                ' Line breaks are stored as "#" and turned back into line breaks by
                ' GetFileFromDisc, so a literal "#" in a label comes back as a line break.
                Label = Label.Replace(vbCrLf, "#")
                .Path += "." & PropertyName

                ' Cleaned with CorrectKey so the path matches the key LoadObject builds and can
                ' serve as an element name.
                .Path = CorrectKey(.Path)
                ' An empty segment stops the save; for example, a Path of "Form." becomes
                ' "Form..Text".
                If .Path.Contains("..") Then Return

                If Not System.IO.Directory.Exists(TranslationLocation) Then
                    System.IO.Directory.CreateDirectory(TranslationLocation)
                End If

                Dim xmldoc As New System.Xml.XmlDocument, aRoot As System.Xml.XmlElement, aRecord As System.Xml.XmlElement
                ' With no resolver, loading never fetches external DTDs or entities.
                xmldoc.XmlResolver = Nothing

                '** New file
                If Not System.IO.File.Exists(Control.TranslationFilePath) Then

                    Dim xmlDeclaration As System.Xml.XmlDeclaration = xmldoc.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
                    xmldoc.AppendChild(xmlDeclaration)
                    Dim elements As System.Xml.XmlElement = xmldoc.CreateElement("Ixleza.ITranslation")
                    xmldoc.AppendChild(elements)

                    ' A new file is written at once with only its declaration and an empty root.
                    ' The code below then fills it in and saves it again.
                    xmldoc.Save(Control.TranslationFilePath)

                Else

                    xmldoc.Load(Control.TranslationFilePath)

                End If

                ' A file whose root is not Ixleza.ITranslation makes aRoot Nothing; the
                ' exception is caught and logged.
                aRoot = xmldoc.SelectSingleNode("Ixleza.ITranslation")
                ' The whole dotted key is one element name; for example, "Form1.Button1.Text"
                ' becomes <Form1.Button1.Text> directly under the root. A key that is not a valid
                ' XML name throws here, and the Catch logs it.
                If aRoot.SelectSingleNode(.Path) Is Nothing Then
                    Dim aElement As System.Xml.XmlElement = xmldoc.CreateElement(.Path)
                    aRoot.AppendChild(aElement)
                End If

                aRecord = aRoot.SelectSingleNode(.Path)

                '** New attrib
                If aRecord.Attributes("LastModify") Is Nothing Then

                    ' A new record gets its LastModify time stamp, written with CStr in the
                    ' current culture's format.
                    Dim attr As System.Xml.XmlAttribute = xmldoc.CreateAttribute("LastModify")
                    aRecord.Attributes.Append(attr)
                    aRecord.Attributes("LastModify").Value = CStr(Now)

                ElseIf ActiveLanguage = BasicLanguage Then

                    ' For an existing record, LastModify is renewed only when the active language
                    ' is the basic one and the stored basic text differs from Label, so saving the
                    ' same text twice leaves the stamp alone.
                    If Not aRecord.Attributes(BasicLanguage.ToString) Is Nothing AndAlso aRecord.Attributes(BasicLanguage.ToString).Value <> Label Then
                        aRecord.Attributes("LastModify").Value = CStr(Now)
                    End If

                End If

                ' Whichever branch runs, the basic-language attribute ends up equal to Label. Its
                ' two-letter name, such as "cs", is what GetFileFromDisc reads back.
                If aRecord.Attributes(BasicLanguage.ToString) Is Nothing Then

                    Dim attr As System.Xml.XmlAttribute = xmldoc.CreateAttribute(BasicLanguage.ToString)
                    aRecord.Attributes.Append(attr)
                    aRecord.Attributes(BasicLanguage.ToString).Value = Label

                Else

                    aRecord.Attributes(BasicLanguage.ToString).Value = Label

                End If

                ' The LoadedFiles cache is not refreshed here, so LoadObject keeps serving the
                ' cached copy of this file until the file is loaded again.
                xmldoc.Save(Control.TranslationFilePath)

            End With

        Catch ex As Exception
            ' The log entry includes the key being saved, to show which record failed.
            Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod, Control.Path, True)
        End Try

    End Sub

    ''' <summary>
    ''' Same as SaveObject, except that Label is written under the Lang attribute, there is no check
    ''' for "..", and the file is reloaded into the cache afterwards.
    ''' </summary>
    Public Shared Sub SaveObjectOnDemand(ByVal Control As ObjectLocator, ByVal PropertyName As String, ByVal Label As String, ByVal Lang As NSCore.Culture.Languages)
        Try

            If Label.Trim.Length = 0 Then Return
            With Control
                Label = Label.Replace(vbCrLf, "#")
                .Path += "." & PropertyName

                .Path = CorrectKey(.Path)

                If Not System.IO.Directory.Exists(TranslationLocation) Then
                    System.IO.Directory.CreateDirectory(TranslationLocation)
                End If

                Dim xmldoc As New System.Xml.XmlDocument, aRoot As System.Xml.XmlElement, aRecord As System.Xml.XmlElement
                xmldoc.XmlResolver = Nothing

                '** New file
                If Not System.IO.File.Exists(Control.TranslationFilePath) Then

                    Dim xmlDeclaration As System.Xml.XmlDeclaration = xmldoc.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
                    xmldoc.AppendChild(xmlDeclaration)
                    Dim elements As System.Xml.XmlElement = xmldoc.CreateElement("Ixleza.ITranslation")
                    xmldoc.AppendChild(elements)

                    xmldoc.Save(Control.TranslationFilePath)

                Else

                    xmldoc.Load(Control.TranslationFilePath)

                End If

                aRoot = xmldoc.SelectSingleNode("Ixleza.ITranslation")
                If aRoot.SelectSingleNode(.Path) Is Nothing Then
                    Dim aElement As System.Xml.XmlElement = xmldoc.CreateElement(.Path)
                    aRoot.AppendChild(aElement)
                End If

                aRecord = aRoot.SelectSingleNode(.Path)

                '** New attrib
                If aRecord.Attributes("LastModify") Is Nothing Then

                    Dim attr As System.Xml.XmlAttribute = xmldoc.CreateAttribute("LastModify")
                    aRecord.Attributes.Append(attr)
                    aRecord.Attributes("LastModify").Value = CStr(Now)

                ElseIf ActiveLanguage = BasicLanguage AndAlso Not aRecord.Attributes(Lang.ToString) Is Nothing Then

                    ' Here LastModify is renewed only when the Lang attribute already existed, the
                    ' active language is basic and the stored basic text differs from Label.
                    If Not aRecord.Attributes(BasicLanguage.ToString) Is Nothing AndAlso aRecord.Attributes(BasicLanguage.ToString).Value <> Label Then
                        aRecord.Attributes("LastModify").Value = CStr(Now)
                    End If

                End If

                ' The attribute is named after Lang, so a translation is written into a record
                ' that may not yet hold any basic text.
                If aRecord.Attributes(Lang.ToString) Is Nothing Then

                    Dim attr As System.Xml.XmlAttribute = xmldoc.CreateAttribute(Lang.ToString)
                    aRecord.Attributes.Append(attr)
                    aRecord.Attributes(Lang.ToString).Value = Label

                Else

                    aRecord.Attributes(Lang.ToString).Value = Label

                End If

                xmldoc.Save(Control.TranslationFilePath)

                ' Reloading puts the new value into LoadedFiles, so LoadObject sees it at once;
                ' the success result is ignored.
                LoadTranslatorFile(Control.TranslationFilePath)

            End With

        Catch ex As Exception
            Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Načte text objektu v aktuálním jazyce.
    ''' </summary>
    Public Shared Function LoadObject(ByVal Control As ObjectLocator, ByVal PropertyName As String, ByVal DefaultText As String) As String
        ' Uses ActiveLanguage. TranslateObject supplies its own Lang instead.
        Return LoadObject(Control, PropertyName, DefaultText, ActiveLanguage)
    End Function

    ''' <summary>
    ''' Načte text objektu.
    ''' </summary>
    Public Shared Function LoadObject(ByVal Control As ObjectLocator, ByVal PropertyName As String, ByVal DefaultText As String, ByVal Lang As NSCore.Culture.Languages) As String

        Dim start As Date = Now

        ' The basic language skips all file access and all diagnostic prefixes, even in the Show
        ' modes.
        If BasicLanguage = Lang Then Return DefaultText

        With Control

            ' Diagnostic prefixes: "I:" goes before every result in _ShowTranslated, and "NT:"
            ' goes before misses in _ShowUntranslated.
            Dim iInstance As String = If(EnableTranslationMode = TranslatorMode._ShowTranslated, "I:", "")
            Dim iNotInstance As String = If(EnableTranslationMode = TranslatorMode._ShowUntranslated, "NT:", "")

            .Path += "." & PropertyName
            .Path = CorrectKey(.Path)

            '** Load xml file only if is not cached
            If Not LoadedFiles.ContainsKey(Control.TranslationFilePath) Then
                ' A file that cannot be loaded is not cached, so every later call tries the disk
                ' again. In _ShowUntranslated, for example, a missing file turns "Save" into
                ' "CRF:Save".
                If Not LoadTranslatorFile(Control.TranslationFilePath) Then
                    iNotInstance = If(EnableTranslationMode = TranslatorMode._ShowUntranslated, "CRF:", "")
                    Return iInstance & iNotInstance & DefaultText
                End If
            End If

            If LoadedFiles.ContainsKey(Control.TranslationFilePath) Then

                If LoadedFiles(Control.TranslationFilePath).ContainsKey(.Path) Then

                    ' The translation is used only when this exact language is present. Otherwise
                    ' the default text is returned, with its prefixes.
                    If LoadedFiles(Control.TranslationFilePath)(.Path).ContainsKey(Lang) Then
                        Return iInstance & LoadedFiles(Control.TranslationFilePath)(.Path)(Lang)
                    Else
                        Return iInstance & iNotInstance & DefaultText
                    End If

                Else
                    Return iInstance & iNotInstance & DefaultText
                End If

            Else
                Return iInstance & iNotInstance & DefaultText
            End If

        End With

    End Function

    ''' <summary>
    ''' Načte text objektu.
    ''' </summary>
    Public Shared Function LoadObjectOnDemand(ByVal Control As ObjectLocator, ByVal PropertyName As String, ByVal DefaultText As String, ByVal Lang As NSCore.Culture.Languages, ByVal OnEmptyReturnOrigin As Boolean) As String

        ' Like LoadObject, except that it reads the file from disk on every call, bypasses
        ' LoadedFiles and never adds "NT:".
        If Lang = BasicLanguage Then Return DefaultText

        With Control

            Dim iInstance As String = If(EnableTranslationMode = TranslatorMode._ShowTranslated, "I:", "")
            Dim iNotInstance As String = If(EnableTranslationMode = TranslatorMode._ShowUntranslated, "NT:", "")

            .Path += "." & PropertyName
            .Path = CorrectKey(.Path)

            ' The file is parsed again on each call, so recent writes are seen without reloading
            ' the cache.
            Dim iTmpFile As TranslatedFile = GetFileFromDisc(Control.TranslationFilePath)

            If iTmpFile.Valid Then

                If iTmpFile.ContainsKey(.Path) Then

                    If iTmpFile(.Path).Count > 0 Then
                        If iTmpFile(.Path).ContainsKey(Lang) Then
                            Return iInstance & iTmpFile(.Path)(Lang)
                        Else
                            ' Every kind of miss returns DefaultText when OnEmptyReturnOrigin is
                            ' True, and "" otherwise.
                            Return If(OnEmptyReturnOrigin, DefaultText, "")
                        End If
                    Else
                        Return If(OnEmptyReturnOrigin, DefaultText, "")
                    End If

                Else
                    Return If(OnEmptyReturnOrigin, DefaultText, "")
                End If

            Else
                Return If(OnEmptyReturnOrigin, DefaultText, "")
            End If

        End With

    End Function

    ''' <summary>
    ''' Načte translator file
    ''' </summary>
    Protected Shared Function LoadTranslatorFile(ByVal File As String) As Boolean

        Try
            ' An invalid file returns False and leaves any existing cache entry in place. A valid
            ' one replaces the entry, which is how saved changes reach LoadObject.
            Dim TF As TranslatedFile = GetFileFromDisc(File)
            If TF.Valid Then
                If LoadedFiles.ContainsKey(File) Then LoadedFiles.Remove(File)
                LoadedFiles.Add(File, TF)

                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Stahuje data o File z disku.
    ''' </summary>
    Protected Shared Function GetFileFromDisc(ByVal File As String) As TranslatedFile

        ' r starts out invalid, so an early return or an exception hands the caller an unusable
        ' result instead of throwing.
        Dim r As New TranslatedFile(File)

        Try
            If Not System.IO.File.Exists(File) Then
                r.Valid = False
                Return r
            End If

            Dim xmldoc As New System.Xml.XmlDocument()
            xmldoc.XmlResolver = Nothing
            xmldoc.Load(File)

            '** Načte mi celý soubor
            Dim iRoot As System.Xml.XmlElement

            Dim ai As System.Xml.XmlNode

            ' A file without an Ixleza.ITranslation root leaves iRoot Nothing, and the loop
            ' throws; the Catch logs it and r stays invalid.
            iRoot = xmldoc.SelectSingleNode("Ixleza.ITranslation")

            For Each ai In iRoot.ChildNodes

                ' When several elements share a name, only the first one is read.
                If Not r.ContainsKey(ai.Name) Then

                    r.Add(ai.Name, New TranslatedItem)

                    Dim a As System.Xml.XmlAttribute
                    For Each a In ai.Attributes

                        ' Only attribute names of exactly two characters are taken as language
                        ' codes, so LastModify and other attributes are skipped.
                        If a.Name.ToString.Length = 2 Then

                            Dim La As NSCore.Culture.Languages = Ixleza.ElvaLia.Culture.Language.FromISO(a.Name.ToString)
                            Dim t As Translator.TranslatedItem = r.Item(ai.Name)

                            ' Reverses the "#" line-break encoding used by the save methods. For a
                            ' repeated language the first value is kept.
                            If Not t.ContainsKey(La) Then t.Add(La, a.Value.Replace("#", vbCrLf))

                        End If

                    Next

                End If

            Next

            ' Valid is set only after the whole file has been read, so any failure above leaves it
            ' False.
            r.Valid = True

            Return r

        Catch ex As Exception
            Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Return r

    End Function

    Protected Shared Function CorrectKey(ByVal k As String) As String
        ' Splits on every character outside the class and joins the pieces back together, which
        ' deletes those characters. The class also lists commas, so commas survive the split and
        ' are removed afterwards by Replace. For example, "Form 1.Save-Button,x" becomes
        ' "Form1.SaveButtonx". .NET \d also matches non-ASCII digits.
        Return String.Join(Nothing, System.Text.RegularExpressions.Regex.Split(k, "[^\d,0-9,A-Z,a-z,_,.]")).Replace(",", "")
    End Function

    ''' <summary>
    ''' One parsed translation file: element name mapped to a TranslatedItem. Valid tells callers
    ''' whether parsing succeeded, and Key holds the file path it was built for.
    ''' </summary>
    Protected Class TranslatedFile
        Inherits SortedList(Of String, TranslatedItem)
        Public Property Valid As Boolean = False
        Private iKey As String = ""

        Public Sub New(ByVal Key As String)
            iKey = Key
        End Sub

        Public ReadOnly Property Key As String
            Get
                Return iKey
            End Get
        End Property
    End Class

    ''' <summary>
    ''' One record: language mapped to its translated text.
    ''' </summary>
    Protected Class TranslatedItem
        Inherits SortedList(Of NSCore.Culture.Languages, String)
    End Class

#End Region

#Region "UI"

    Public Shared ReadOnly Property LastUsedLanguage As NSCore.Culture.Languages
        Get
            ' Without a UI this falls back to cs, whatever BasicLanguage is set to.
            If UI Is Nothing Then Return NSCore.Culture.Languages.cs
            Return UI.LastUsedLanguage
        End Get
    End Property

#End Region

#Region "Enumerations"

    Public Shared Function EnumItem(ByVal EnumConstant As [Enum], ByVal Lang As NSCore.Culture.Languages) As String

        ' A value that is not a single named member has no field with that name; for example, an
        ' undefined value 7 gives "7", which is returned as it is.
        Dim aInfo As FieldInfo = EnumConstant.GetType.GetField(EnumConstant.ToString)

        If aInfo Is Nothing Then
            Return EnumConstant.ToString
        End If

        Dim attriButes As DescriptionAttribute() = DirectCast(aInfo.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())

        ' Only members with a Description attribute are translated, under type "ENUMERATIONS" with
        ' the key "EnumType.Member". The description is used as the default text.
        If attriButes.Length > 0 Then
            Return Translator.TranslateObject("ENUMERATIONS", aInfo.FieldType.Name.ToString & "." & EnumConstant.ToString, attriButes(0).Description, Lang)
        Else
            Return EnumConstant.ToString
        End If

    End Function

    Public Shared Function EnumItem(ByVal EnumConstant As [Enum]) As String
        ' Takes the language from Session.Info.Language, not from ActiveLanguage.
        Return EnumItem(EnumConstant, Session.Info.Language)
    End Function

    Public Shared Function EnumItems(ByVal T As Type) As String()
        Try

            ' A type that is not an enum gives an empty array.
            If Not T.IsEnum Then Return {}
            Dim values As Array = System.Enum.GetValues(T)
            Dim itm As Object
            Dim a As New List(Of String)

            For Each itm In values
                a.Add(EnumItem(itm))
            Next

            Return a.ToArray

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Sub FillEnumDictionary(ByRef dct As Dictionary(Of String, Integer), ByRef T As Type)

        Try
            dct.Clear()
            Dim values As Array = System.Enum.GetValues(T)
            Dim itm As Object
            Dim a As New List(Of String)

            For Each itm In values
                ' Maps translated text to numeric value. When two members share the same
                ' translated text, the first one is kept. EnumItem runs twice for each member, so
                ' each member is looked up twice.
                If Not dct.ContainsKey(EnumItem(itm)) Then dct.Add(EnumItem(itm), itm)
            Next

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#End Region

End Class
End Namespace
