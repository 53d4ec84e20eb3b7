' Tags a field with the NotifiedDocument type it belongs to; the constructor requires that type,
' so the _NA initial value is always replaced.
Namespace Notifier
    <AttributeUsage(AttributeTargets.Field)>
    Public Class StatusAttribute
        Inherits Attribute

        Private _DocType As NotifiedDocument = Ixleza.ERP.Notifier.NotifiedDocument._NA

        Public ReadOnly Property DocType As NotifiedDocument
            Get
                Return _DocType
            End Get
        End Property

        Public Sub New(DocType As NotifiedDocument)
            _DocType = DocType
        End Sub
    End Class
End Namespace
