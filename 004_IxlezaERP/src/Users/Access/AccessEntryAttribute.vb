Namespace Users.Access

    ''' <summary>
    ''' The attribute has no properties, so applying it tells reflection only that it is present.
    ''' </summary>
    Public Class AccessEntryAttribute : Inherits Attribute

        Public Sub New()
            MyBase.new()
        End Sub

        Public Sub New(ByVal Parent As AccessEntries)
            MyBase.new()
        End Sub

    End Class

End Namespace
