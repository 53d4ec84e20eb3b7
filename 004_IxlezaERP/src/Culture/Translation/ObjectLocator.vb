' Holds the assembly, dotted path and owner that identify a translatable object. From the assembly
' and owner it derives the name of the XML translation file under the translator's folder.
Namespace Culture.Translation
    Public Class ObjectLocator
        Public ReadOnly Property Assembly() As String
            Get
                Return _Assembly
            End Get
        End Property
        Private _Assembly As String = ""

        Public Property Path() As String
            Get
                Return iPath
            End Get
            Set(ByVal value As String)
                'Vpořádá path do správného formátu
                If value.StartsWith(".") Then
                    ' Strips only one leading dot: ".Form.Button" becomes "Form.Button", while
                    ' "..x" keeps one dot.
                    iPath = value.Substring(1, value.Length - 1)
                Else
                    iPath = value
                End If
            End Set
        End Property
        Private iPath As String = ""

        Public Property Owner() As String
            Get
                Return _Owner
            End Get
            Set(ByVal value As String)
                _Owner = value
            End Set
        End Property
        Private _Owner As String


        Public Sub New(ByVal Assembly As String, ByVal Path As String, ByVal Owner As String)
            Me.Owner = ""
            Me.Path = Path
            Me.Owner = Owner
            Me._Assembly = Assembly
        End Sub

        Public ReadOnly Property TranslationFilePath() As String
            Get
                ' Empty parts fall back to fixed placeholder names and doubled backslashes are
                ' collapsed. With location "C:\T\", assembly "Core" and an empty owner, the result
                ' is "C:\T\Translator.Core.VT_OWNER.xml"; Path plays no part in the name.
                Return (Translator.TranslationLocation & "\" & "Translator." & If(Assembly.Length > 0, Assembly, "VT_ASSEMBLY") & "." & If(Owner.Length > 0, Owner, "VT_OWNER") & ".xml").ToString.Replace("\\", "\")
            End Get
        End Property
    End Class
End Namespace
