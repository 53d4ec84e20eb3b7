' Builds, only while the shared DebugEnabled switch is on, a text call stack of the program's own
' frames and records the innermost caller outside the command classes, so CallerMethod can report
' where a command came from. TraceCaller has to run first; until then, or when debugging is off,
' CallerMethod returns an empty string.
Namespace SQLClient

Public Class SQLCommandDebugInfo
    Public ReadOnly Property Enabled As Boolean
        Get
            Return SQLConfiguration.DebugEnabled
        End Get
    End Property
    Public ReadOnly Property CallerMethod As String
        Get
            Return iCallerMethod
        End Get
    End Property
    Private Protected iCallerMethod As String = ""
    Friend Sub TraceCaller()
        ' Clearing the field here keeps an older trace from being reported once debugging is
        ' switched off.
        If Enabled = False Then iCallerMethod = "" : Exit Sub
        Dim s As New System.Diagnostics.StackTrace()
        Dim CallStack As String = ""
        Dim Caller As String = ""
        ' Frames run innermost first. Only types whose name contains "Ixleza" or "Core." are
        ' listed.
        For Each f As System.Diagnostics.StackFrame In s.GetFrames
            Dim mb As System.Reflection.MethodBase = f.GetMethod
            If mb.ReflectedType.FullName.Contains("Ixleza") Or mb.ReflectedType.FullName.Contains("Core.") Then
                CallStack &= mb.ReflectedType.FullName & "." & mb.Name & vbCrLf
                ' Frames of types containing SQLCommand and get_DBValue getters are still listed
                ' but skipped as caller, so Caller becomes the innermost frame outside them,
                ' placed as the first line of the result.
                If mb.ReflectedType.FullName.Contains("SQLCommand") = False And (mb.ReflectedType.FullName & "." & mb.Name).Contains(".get_DBValue") = False Then
                    If Caller.Length = 0 Then Caller = mb.ReflectedType.FullName
                End If
            End If
        Next
        If Caller.Length > 0 Then
            CallStack = Caller & vbCrLf & CallStack
        End If
        iCallerMethod = CallStack
    End Sub

End Class

End Namespace
