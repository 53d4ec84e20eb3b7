' Reports an exception together with a MethodBase for the method involved.
Imports System.Reflection

Namespace Errors
Public Interface ILogger

    Sub ExceptionRaised(ByVal ex As Exception, ByVal method As MethodBase)

End Interface
End Namespace
