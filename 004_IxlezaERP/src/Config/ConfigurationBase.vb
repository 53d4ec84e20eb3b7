Imports System.ComponentModel
Imports System.Reflection
Imports Ixleza.ElvaLia

Namespace Config

    Public MustInherit Class ConfigurationBase
        Inherits UIBase(Of IConfigurationBase)

#Region "Variables"
        Private _EditMode As Boolean = False
#End Region

#Region "Constructor"
        Protected Sub New()
        End Sub
#End Region

#Region "Properties"
        <Browsable(False), InternalProperty()> _
        Public Property EditMode() As Boolean
            Get
                Return _EditMode
            End Get
            Set(value As Boolean)
                _EditMode = value
            End Set
        End Property
#End Region

#Region "Methods"
        Protected Sub SetReadOnlyProperty(ByVal propertyName As String, ByVal [readOnly] As Boolean)
            ' Flips the private isReadOnly field (<IsReadOnly>k__BackingField on Mono) of the
            ' ReadOnlyAttribute that TypeDescriptor holds for this type. TypeDescriptor keeps that metadata per type, so the change
            ' shows on every instance. An unknown propertyName makes the lookup Nothing and
            ' throws.
            Dim attr As ReadOnlyAttribute = TypeDescriptor.GetProperties(Me.GetType())(propertyName).Attributes(GetType(ReadOnlyAttribute))
            Dim fldReadOnly As FieldInfo = If(attr.GetType().GetField("isReadOnly", BindingFlags.NonPublic Or BindingFlags.Instance), attr.GetType().GetField("<IsReadOnly>k__BackingField", BindingFlags.NonPublic Or BindingFlags.Instance))
            fldReadOnly.SetValue(attr, [readOnly])
        End Sub

        ''' <summary>
        ''' Returns False when no UI is attached; otherwise the UI's own result.
        ''' </summary>
        Public Function Configure() As Boolean
            If UI IsNot Nothing Then
                Return UI.ConfigureUI(Me)
            Else
                Return False
            End If
        End Function


#End Region

    End Class

End Namespace
