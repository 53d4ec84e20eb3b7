' Provides attributes that label properties with a category, display name and description. The
' three System.ComponentModel subclasses treat their stored text as a key and return its
' translation from the ERP translator. LocalizedPropertyObsolete only stores the three strings
' given to it and translates nothing itself.
Imports System
Imports System.ComponentModel.Design
Imports System.ComponentModel

Namespace Culture.Translation
    ''' <summary>
    ''' Applies to properties only, at most once per property, and is inherited by overriding
    ''' properties.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property, AllowMultiple:=False, Inherited:=True)> Public Class LocalizedPropertyObsolete
        Inherits System.Attribute

        Private iDisplayName As String = ""
        Private iCategory As String = ""
        Private iDescription As String = ""

        Public Sub New(ByVal DisplayName As String, _
                       ByVal Category As String, _
                       ByVal Description As String)

            iDisplayName = DisplayName
            iCategory = Category
            iDescription = Description
        End Sub

        Public Property DisplayName() As String
            Get
                Return iDisplayName
            End Get
            Set(ByVal value As String)
                iDisplayName = value
            End Set
        End Property

        Public Property Category() As String
            Get
                Return iCategory
            End Get
            Set(ByVal value As String)
                iCategory = value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return iDescription
            End Get
            Set(ByVal value As String)
                iDescription = value
            End Set
        End Property
    End Class

    Public Class TCategoryObsolete
        Inherits System.ComponentModel.CategoryAttribute

        Public Sub New(ByVal categoryKey As String)
            MyBase.New(categoryKey)
        End Sub

        ''' <summary>
        ''' The base CategoryAttribute calls this when its Category text is read, and shows the
        ''' returned translation in place of the key passed to the constructor.
        ''' </summary>
        Protected Overrides Function GetLocalizedString(ByVal value As String) As String
            Return Ixleza.ERP.Culture.Translation.Translator.TranslateObject(value)
        End Function
    End Class

    Public Class TDisplayNameObsolete
        Inherits System.ComponentModel.DisplayNameAttribute
        Public Sub New(ByVal displayName As String)
            MyBase.New(displayName)
        End Sub

        Overrides ReadOnly Property DisplayName() As String
            Get
                ' Translates on every read, using the constructor text as the lookup key, so a
                ' change in the translator's result shows on the next read.
                Return Ixleza.ERP.Culture.Translation.Translator.TranslateObject(MyBase.DisplayName)
            End Get
        End Property
    End Class

    Public Class TDescriptionObsolete
        Inherits System.ComponentModel.DescriptionAttribute

        Public Sub New(ByVal descriptionKey As String)
            MyBase.New(descriptionKey)
        End Sub

        Public Overrides ReadOnly Property Description() As String
            Get
                ' Like the display name, the description key is translated each time it is read.
                Return Ixleza.ERP.Culture.Translation.Translator.TranslateObject(MyBase.Description)
            End Get
        End Property
    End Class
End Namespace
