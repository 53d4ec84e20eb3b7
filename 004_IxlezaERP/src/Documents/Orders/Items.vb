' Two field-only marker attributes tagging fields as received or issued items.
Namespace Documents.Orders

    <AttributeUsage(AttributeTargets.Field)>
    Public Class ReceivedItem : Inherits Attribute
    End Class

    <AttributeUsage(AttributeTargets.Field)>
    Public Class IssuedItem : Inherits Attribute
    End Class


End Namespace
