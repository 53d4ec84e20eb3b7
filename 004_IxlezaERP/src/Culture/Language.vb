' Supplies language objects for the ERP and an image for each language, decoded from byte
' resources embedded in the application. LanguageFlag maps the language enum to one resource per
' listed language and turns it into an Image; any language without a mapping yields Nothing.
Imports Ixleza.ElvaLia.Culture

Namespace Culture
    Public Class Language
        Inherits Ixleza.ElvaLia.Culture.Language

        Public Sub New(Lang As Ixleza.ElvaLia.Culture.Languages)
            MyBase.New(Lang)
        End Sub

        ''' <summary>
        ''' Shadows hides the base property of the same name, so a call made through the base
        ''' Language type gets the base version, not this one. A new stream and Image are created on
        ''' every read.
        ''' </summary>
        Public Shared Shadows ReadOnly Property LanguageFlag(ByVal l As Ixleza.ElvaLia.Culture.Languages) As System.Drawing.Image
            Get
                Dim Flg As Byte() = Nothing
                ' Resource names do not always match the enum names: en reads the us resource and
                ' sl reads the si resource.
                Select Case l
                    Case Ixleza.ElvaLia.Culture.Languages.cs
                        Flg = My.Resources.cz
                    Case Ixleza.ElvaLia.Culture.Languages.sk
                        Flg = My.Resources.sk
                    Case Ixleza.ElvaLia.Culture.Languages.pl
                        Flg = My.Resources.pl
                    Case Ixleza.ElvaLia.Culture.Languages.en
                        Flg = My.Resources.us
                    Case Ixleza.ElvaLia.Culture.Languages.de
                        Flg = My.Resources.de
                    Case Ixleza.ElvaLia.Culture.Languages.hu
                        Flg = My.Resources.hu
                    Case Ixleza.ElvaLia.Culture.Languages.ar
                        Flg = My.Resources.ar
                    Case Ixleza.ElvaLia.Culture.Languages.bg
                        Flg = My.Resources.bg
                    Case Ixleza.ElvaLia.Culture.Languages.sl
                        Flg = My.Resources.si
                    Case Ixleza.ElvaLia.Culture.Languages.sr
                        Flg = My.Resources.sr
                    Case Ixleza.ElvaLia.Culture.Languages.fr
                        Flg = My.Resources.fr
                    Case Ixleza.ElvaLia.Culture.Languages.ru
                        Flg = My.Resources.ru
                    Case Ixleza.ElvaLia.Culture.Languages.lv
                        Flg = My.Resources.lv
                    Case Ixleza.ElvaLia.Culture.Languages.lt
                        Flg = My.Resources.lt
                    Case Ixleza.ElvaLia.Culture.Languages.hr
                        Flg = My.Resources.hr
                    ' A language not listed above falls through to Nothing, so callers must handle
                    ' a missing image.
                    Case Else
                        Flg = Nothing
                End Select

                If Flg IsNot Nothing Then
                    ' The stream must stay open for the lifetime of the returned Image.
                    Dim _MemoryStream As New System.IO.MemoryStream(Flg)
                    Return System.Drawing.Image.FromStream(_MemoryStream)
                Else
                    Return Nothing
                End If
            End Get
        End Property

    End Class
End Namespace
