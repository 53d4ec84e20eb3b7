' Declares an interface whose implementers provide one parameterless Refresh method.
Namespace Culture

    Public Interface ICultureDependent
        Sub Refresh()
    End Interface

End Namespace
