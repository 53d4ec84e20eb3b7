' Routes application exceptions to the UI or a log, and writes error reports either as text or as
' rows in GLOBAL_Error_Log. LogEx is the entry point. It may replace the exception with an
' SQLTriggerException when the message carries a trigger marker. It then sends the exception to
' the UI handler or to the plain logger, depending on SilentMode, SuppressUI and whether a UI is
' attached. When the SQL server is online, it also raises Beacon events. Report collects the same
' session, application and reflection details for both output forms.
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ElvaLia.Drawing
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Logs
Imports Ixleza.ElvaLia.[Interface]
Imports Ixleza.ERP.Config

Namespace Errors

'ERP aplications logger error function
Public Class Logger
  Inherits UIBase(Of ILogger)

  ''' <summary>
  ''' Shared process-wide; while True, every LogEx call skips the UI and goes to the plain logger.
  ''' </summary>
  Public Shared Property SilentMode As Boolean = False

  ''' <summary>
  ''' Shorthand that passes no additional info and allows the UI.
  ''' </summary>
  Public Shared Function LogEx(ByVal ex As Exception, method As Reflection.MethodBase) As Exception
    Return LogEx(ex, method, String.Empty, False)
  End Function

  ''' <summary>
  ''' Returns the exception that was actually logged, which is a new SQLTriggerException when the
  ''' message carries a trigger marker. Callers that rethrow should use the return value, not the
  ''' original.
  ''' </summary>
  Public Shared Function LogEx(ByVal ex As Exception, method As Reflection.MethodBase, AdditionalInfo As String, SuppressUI As Boolean) As Exception

    If SQLErr(ex.Message) Then
      ex = New SQLTriggerException(ex.Message, AdditionalInfo)
    End If

    ' All three conditions must hold for the UI path. For example, SilentMode False with
    ' SuppressUI True sends the exception to the plain logger even when a UI is attached.
    If Not SilentMode AndAlso Not SuppressUI AndAlso UI IsNot Nothing Then
      UI.ExceptionRaised(ex, method)
    Else
      Ixleza.ElvaLia.Logs.Logger.LogException(method.ToString, ex)
    End If

    ' Events are raised only while the SQL server reports online. Each error adds two events, text
    ' info and error info, with the method signature and the message.
    If Ixleza.ElvaLia.SQLClient.SQLServer.OnLine Then

      If TypeOf ex Is SQLTriggerException Then
        Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate._textinfo, "Chyba v : " & method.ToString & " " & CType(ex, SQLTriggerException).Message)
        Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate._errinfo, "Chyba v : " & method.ToString & " " & CType(ex, SQLTriggerException).Message)
      Else
        Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate._textinfo, "Chyba v : " & method.ToString & " " & ex.Message)
        Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate._errinfo, "Chyba v : " & method.ToString & " " & ex.Message)
      End If

    End If

    Return ex

  End Function

  ''' <summary>
  ''' True when the message contains either marker. Or evaluates both tests, and a message holding
  ''' "##ACCTR" matches only the second one.
  ''' </summary>
  Protected Shared Function SQLErr(err As String) As Boolean
    If err.Contains("##TR") Or err.Contains("##ACCTR") Then
      Return True
    Else
      Return False
    End If
  End Function

End Class
'ERP aplications error report
Public Class Report

  ''' <summary>
  ''' Builds the report with vbLf line breaks and tab-aligned labels, and formats the date with the
  ''' library's long date-time pattern. Session.Info is read at call time, so the report shows the
  ''' current connection and user.
  ''' </summary>
  Public Shared Function ErrorReportMessage(ByVal ex As Exception, ByVal Method As Reflection.MethodBase) As String

    Return "" & _
      "-------------------------------------------------------------------------------" & vbLf & _
      "---------------------------- ERR MESSAGE SOURCE -------------------------------" & vbLf & _
      "-------------------------------------------------------------------------------" & vbLf & _
      "Date: " & vbTab & vbTab & Date.Now.ToString(Ixleza.ElvaLia.Culture.DateTime.LongDateTime) & vbLf & _
      "Server: " & vbTab & vbTab & Session.Info.Database.Server & vbLf & _
      "DB: " & vbTab & vbTab & Session.Info.Database.Database & vbLf & _
      "Login: " & vbTab & vbTab & Session.Info.Database.User & vbLf & _
      "-------------------------------------------------------------------------------" & vbLf & _
      "Appname: " & vbTab & vbTab & Ixleza.ElvaLia.Application.Name & vbLf & _
      "Version: " & vbTab & vbTab & Ixleza.ElvaLia.Application.Version & vbLf & _
      "Station: " & vbTab & vbTab & Session.Info.Machine.MachineName & vbLf & _
      "Is RDP: " & vbTab & vbTab & Session.Info.Machine.IsRDPSession.ToString & vbLf & _
      "User: " & vbTab & vbTab & Session.Info.User.UserName & vbLf & _
      "-------------------------------------------------------------------------------" & vbLf & _
      "-------------------------------- EX MESSAGE -----------------------------------" & vbLf & _
      "-------------------------------------------------------------------------------" & vbLf & _
      ex.Message.ToString & vbLf & _
      "-------------------------------------------------------------------------------" & vbLf & _
      "------------------------------ EX MESSAGE DETAIL ------------------------------" & vbLf & _
      "-------------------------------------------------------------------------------" & vbLf & _
      ex.ToString & vbLf & _
      "-------------------------------------------------------------------------------" & vbLf & _
      "------------------------------- EX METHOD BASE --------------------------------" & vbLf & _
      "-------------------------------------------------------------------------------" & vbLf & _
      "Methos: " & vbTab & vbTab & Method.ToString & vbLf & _
      "Name: " & vbTab & vbTab & vbTab & Method.Name.ToString & vbLf & _
      "Refl. type: " & vbTab & vbTab & Method.ReflectedType.ToString & vbLf & _
      "Module: " & vbTab & vbTab & Method.Module.ToString & vbLf & _
      "Member type: " & vbTab & vbTab & Method.MemberType.ToString & vbLf & _
      "Attributes: " & vbTab & vbTab & Method.Attributes.ToString & vbLf & _
      "-------------------------------------------------------------------------------------------" & vbLf

  End Function

  ''' <summary>
  ''' Returns the Boolean outcome converted to the string "True" or "False". A disabled error log
  ''' counts as success. Any failure while building or running the insert is caught and reported as
  ''' "False", so this never throws to its caller.
  ''' </summary>
  Public Shared Function ErrorReportIntoDatabase(ByVal exception As Exception, ByVal Method As Reflection.MethodBase) As String

    Try
      If Not Config.Configuration(Of Config.[Global].Development.Options).O.ErrorLogEnabled Then
        Return True
      End If

      Using SQL As New SQLCommand

        ' The INSERT lists no columns, so the sixteen values must match the table's column order
        ' exactly. Each value is a quoted literal passed through SqlText, and the RDP flag is
        ' stored with an "Is RDP: " prefix.
        SQL.CommandText = "
  INSERT INTO     GLOBAL_Error_Log 
  VALUES      (   '" & SqlText(Date.Now.ToString(Ixleza.ElvaLia.Culture.DateTime.LongDateTime)) & "', 
                  '" & SqlText(Session.Info.Database.Server) & "', 
                  '" & SqlText(Session.Info.Database.Database) & "', 
                  '" & SqlText(Session.Info.Database.User) & "', 
                  '" & SqlText(Ixleza.ElvaLia.Application.Version) & "', 
                  '" & SqlText(Session.Info.Machine.MachineName) & "', 
                  '" & "Is RDP: " & SqlText(Session.Info.Machine.IsRDPSession.ToString) & "', 
                  '" & SqlText(Session.Info.User.UserName) & "', 
                  '" & SqlText(Method.ToString) & "', 
                  '" & SqlText(Method.Name.ToString) & "', 
                  '" & SqlText(Method.ReflectedType.ToString) & "', 
                  '" & SqlText(Method.Module.ToString) & "', 
                  '" & SqlText(Method.MemberType.ToString) & "', 
                  '" & SqlText(Method.Attributes.ToString) & "', 
                  '" & SqlText(exception.Message.ToString) & "', 
                  '" & SqlText(exception.ToString) & "' 
              ) "

        SQL.ExecuteNonQuery()

      End Using


      Return True

    Catch ex As Exception
      Return False
    End Try

  End Function

  ''' <summary>
  ''' Doubles each single quote so the value stays inside its SQL literal; for example, it's becomes
  ''' it''s. Nothing becomes an empty string.
  ''' </summary>
  Private Shared Function SqlText(ByVal value As String) As String
    If value Is Nothing Then
      Return String.Empty
    End If
    Return value.Replace("'", "''")
  End Function

End Class

End Namespace
