Namespace SQLClient.Utils

Public Class SQLArray

    ''' <summary>
    ''' Creates SQL code which creates a Temporary IdTable Table and inserts ids into it
    ''' </summary>
    ''' <param name="List">List of integers</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Serialize(ByVal List As System.Collections.Generic.List(Of Integer)) As String

        Dim SQL As New System.Text.StringBuilder
        SQL.Append("CREATE TABLE #IdTable (ID int NOT NULL)" & vbCrLf)
        SQL.Append("CREATE CLUSTERED INDEX idxIdTable ON #IdTable (ID)" & vbCrLf)

        ' At most 1000 rows go into one INSERT, the SQL Server limit for a single VALUES list.
        Dim BlockSize As Integer = 1000
        ' BlockCount counts statements and is rounded up, so 2500 ids give rows of 1000, 1000 and
        ' 500. An empty list yields only the CREATE lines.
        Dim BlockCount As Integer = List.Count \ BlockSize
        If (List.Count Mod BlockSize) > 0 Then BlockCount += 1
        For i As Integer = 0 To BlockCount - 1
            SQL.Append("INSERT INTO #IdTable (ID) VALUES ")
            For j As Integer = 0 To BlockSize - 1
                Dim Index As Integer = i * BlockSize + j
                If Index >= List.Count Then Exit For
                SQL.Append("(" & List(Index) & "),")
            Next
            ' Drops the trailing comma of the last row.
            SQL.Length -= 1
            SQL.AppendLine("")
        Next

        Return SQL.ToString

    End Function

End Class

End Namespace
