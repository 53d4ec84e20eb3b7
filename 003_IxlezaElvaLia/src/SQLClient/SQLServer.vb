' Shared helpers that report whether a primary configuration is registered and query the server's
' version through SQLCommand.
Imports Ixleza.ElvaLia.SQLClient

Namespace SQLClient


Public Class SQLServer

    Public Shared ReadOnly Property OnLine() As Boolean
        Get
            ' Only checks that a primary configuration exists; no connection to the server is
            ' attempted.
            If SQLConfiguration.Configuration(DataSourceType.Primary) Is Nothing Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Tato vlastnost zjistí zda je SQLServer 2012 a vyšší
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property SQLServerVersionUpToOrEqual2012() As Boolean
        Get
            Try

                ' The text before the first dot of productversion is the major number, and the
                ' query returns 1 when it is 11 or more; any error propagates to the caller.
                Using cmd As New SQLCommand("SELECT CASE WHEN substring(convert(nvarchar,SERVERPROPERTY('productversion')),1, charindex('.', convert(nvarchar,SERVERPROPERTY('productversion')), 1) -1) >= 11 THEN 1 ELSE 0 END")
                    Return cmd.ScalarInt32 = 1
                End Using

            Catch ex As Exception
                Throw ex
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Vrací verzi SQL Serveru
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property SQLServerVersion() As String
        Get
            Try

                Dim Verze As String = ""
                Dim Level As String = ""
                ' One command is reused for two queries by changing its text; the level is
                ' appended after a space, and only when it is non-empty.
                Using cmd As New SQLCommand
                    cmd.CommandText = "SELECT SERVERPROPERTY('productversion') "
                    Verze = cmd.ScalarString.Trim
                    cmd.CommandText = "SELECT SERVERPROPERTY('productlevel') "
                    Level = cmd.ScalarString.Trim
                    If Level.Length > 0 Then Verze &= " " & Level
                End Using

                Return Verze

            Catch ex As Exception
                Throw ex
            End Try
        End Get
    End Property

End Class

End Namespace
