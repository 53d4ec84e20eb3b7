' Collects error and warning messages in two lists, plus a free-text log, and renders them as text
' blocks framed by dashed lines. HasErrorsOrWarnings tells a caller whether either list holds
' anything. ToStringErrorsAndWarnings renders only the two lists. ToString builds the same block
' and then appends Log on a new line. Both lists start empty and are exposed as plain mutable
' lists, so callers add entries to them directly.
Namespace Logistics.Logging
    Public Class LogClass

        Public Sub New()

        End Sub

        Public Property LogErrors As New List(Of String)

        Public Property LogWarnings As New List(Of String)

        Public Property Log As String = ""

        Public ReadOnly Property HasErrorsOrWarnings As Boolean
            Get
                ' True as soon as either list has an entry. For example, 0 errors and 2 warnings
                ' give 0 + 2 > 0, which is True.
                Return Me.LogErrors.Count + Me.LogWarnings.Count > 0
            End Get
        End Property

        Public Function ToStringErrorsAndWarnings() As String
            Dim Errors As String = String.Join(Environment.NewLine, LogErrors)
            Dim Warnings As String = String.Join(Environment.NewLine, LogWarnings)


            Dim RetInfo As String = ""

            ' Each non-empty list gets a header carrying its count, then one message per line,
            ' then a closing dashed line. For example, 3 errors give "... 3 ERRORS ...". When both
            ' lists are empty the result is an empty string.
            If LogErrors.Count > 0 Then
                RetInfo &= "--------------------------- " & LogErrors.Count & " ERRORS ---------------------------"
                For Each LE In LogErrors
                    RetInfo &= Environment.NewLine & LE
                Next
                RetInfo &= Environment.NewLine & "----------------------------------------------------------------"
            End If
            If LogWarnings.Count > 0 Then
                RetInfo &= "--------------------------- " & LogWarnings.Count & " WARNINGS -------------------------"
                For Each LW In LogWarnings
                    RetInfo &= Environment.NewLine & LW
                Next
                RetInfo &= Environment.NewLine & "----------------------------------------------------------------"
            End If

            Return RetInfo
        End Function

        Public Overrides Function ToString() As String
            Dim Errors As String = String.Join(Environment.NewLine, LogErrors)
            Dim Warnings As String = String.Join(Environment.NewLine, LogWarnings)


            Dim RetInfo As String = ""

            If LogErrors.Count > 0 Then
                RetInfo &= "--------------------------- " & LogErrors.Count & " ERRORS ---------------------------"
                For Each LE In LogErrors
                    RetInfo &= Environment.NewLine & LE
                Next
                RetInfo &= Environment.NewLine & "----------------------------------------------------------------"
            End If
            If LogWarnings.Count > 0 Then
                RetInfo &= "--------------------------- " & LogWarnings.Count & " WARNINGS -------------------------"
                For Each LW In LogWarnings
                    RetInfo &= Environment.NewLine & LW
                Next
                RetInfo &= Environment.NewLine & "----------------------------------------------------------------"
            End If

            ' Log is appended after a line break even when both lists are empty, so the output
            ' then starts with a newline.
            RetInfo &= Environment.NewLine & Log

            Return RetInfo
        End Function
    End Class

End Namespace
