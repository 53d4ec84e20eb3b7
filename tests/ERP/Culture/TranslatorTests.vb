' Saves translations into a fresh temporary TranslationLocation and reads them back through
' Translator. Translator keeps the location and the active language as shared state, and switching
' the language also switches the thread culture. Each test therefore restores the thread culture,
' deletes its folder and clears the location in Finally, so other tests are not affected.
Imports System.Threading
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ERP.Culture.Translation

Public Class TranslatorTests

    <Fact>
    Public Sub SavedTranslationIsLoadedBackFromItsXmlFile()
        Dim ThreadCulture As Globalization.CultureInfo = Thread.CurrentThread.CurrentCulture
        ' A folder named by a new GUID keeps runs apart; Finally deletes it with everything saved
        ' inside.
        Translator.TranslationLocation = Path.Combine(Path.GetTempPath, "ixleza-lt-" & Guid.NewGuid.ToString("N"))
        Try
            ' SaveObject stores the base-language text and SaveObjectOnDemand stores the Polish
            ' text for the same locator and object name.
            Translator.SaveObject(New ObjectLocator("TESTS", "TESTS", "TESTS"), "btnOk", "Uložit")
            Translator.SaveObjectOnDemand(New ObjectLocator("TESTS", "TESTS", "TESTS"), "btnOk", "Zapisz", Languages.pl)

            Translator.ActiveLanguage = Languages.pl
            ' Setting ActiveLanguage also sets the thread culture, which is why Finally puts the
            ' saved culture back.
            Assert.Equal("pl", Thread.CurrentThread.CurrentCulture.Name)
            Assert.Equal("Zapisz", Translator.TranslateObject("TESTS", "btnOk", "Uložit"))
            ' An object with no saved translation returns the text passed in unchanged.
            Assert.Equal("Save", Translator.TranslateObject("TESTS", "btnCancel", "Save"))
            Assert.Equal("Uložit", Translator.LoadObject(New ObjectLocator("TESTS", "TESTS", "TESTS"), "btnOk", "Uložit", Languages.cs))
            Assert.Equal("Otevřít", Ixleza.ERP.Texts.cmd_Open.Translate(Languages.cs))
        Finally
            Translator.ActiveLanguage = Translator.BasicLanguage
            Thread.CurrentThread.CurrentCulture = ThreadCulture
            Directory.Delete(Translator.TranslationLocation, True)
            Translator.TranslationLocation = ""
        End Try
    End Sub

    <Fact>
    Public Sub ASecondOnDemandSaveReplacesTheTranslation()
        Dim ThreadCulture As Globalization.CultureInfo = Thread.CurrentThread.CurrentCulture
        Translator.TranslationLocation = Path.Combine(Path.GetTempPath, "ixleza-lt-" & Guid.NewGuid.ToString("N"))
        Try
            ' Starts from the base language, so the result does not depend on a language another
            ' test left active.
            Translator.ActiveLanguage = Translator.BasicLanguage
            Translator.SaveObjectOnDemand(New ObjectLocator("TESTS", "TESTS", "TESTS"), "btnOk", "Zapisz", Languages.pl)
            Translator.SaveObjectOnDemand(New ObjectLocator("TESTS", "TESTS", "TESTS"), "btnOk", "Zachowaj", Languages.pl)
            ' After two on-demand saves for the same object and language, LoadObject returns the
            ' later text, so the second save replaces the first.
            Assert.Equal("Zachowaj", Translator.LoadObject(New ObjectLocator("TESTS", "TESTS", "TESTS"), "btnOk", "Uložit", Languages.pl))
        Finally
            Thread.CurrentThread.CurrentCulture = ThreadCulture
            Directory.Delete(Translator.TranslationLocation, True)
            Translator.TranslationLocation = ""
        End Try
    End Sub

End Class
