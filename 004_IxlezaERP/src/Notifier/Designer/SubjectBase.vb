' Holds, for one subject type, the marker sets used to fill notification texts, and keeps the
' variable and pattern definitions in step with the GLOBAL_Notifications tables. The constructor
' loads four sets in order: construct elements from the subclass, constants from an enum type, and
' variables and patterns from the database. ReInit then gives constants and variables their
' per-subject text, either from a caller's list or from the subclass and the stored variable
' texts. CompleteText replaces marker keys in a text stage by stage. The Add, Store, Archivate and
' Delete methods write to the database first and update the matching in-memory list only after
' that write returns.
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia.SQLClient
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Reflection
Imports System.Security.Cryptography
Imports Ixleza.ElvaLia.SQLParameter
Imports Ixleza.ElvaLia.SQLColumnTypes

Namespace Notifier.Designer
    ''' <summary>
    ''' Subclasses supply the construct elements, the per-subject constant texts and the
    ''' construct-element replacement step; everything else is shared here. Constants, variables and
    ''' patterns are keyed by each marker's Key string, which is the same string CompleteText
    ''' searches for inside a text.
    ''' </summary>
    Public MustInherit Class SubjectBase : Implements IDisposable

        ''' <summary>
        ''' Set once in the constructor before any loading. It scopes every query and insert below
        ''' and is one of the inputs MarkerBase.MakeKey uses to rebuild a marker key in SetText.
        ''' </summary>
        Public ReadOnly Property SubjectType As SubjectTypes = SubjectTypes._NA
        ''' <summary>
        ''' Keyed by element ID. AddConstructElement ignores a second element with an ID already
        ''' present, so the first one added wins.
        ''' </summary>
        Public ReadOnly Property ConstructElements As New SortedList(Of ConstructElementIDs, MarkerConstructElement)
        Public ReadOnly Property Constants As New SortedList(Of String, MarkerConstant)
        Public ReadOnly Property Variables As New SortedList(Of String, MarkerVariable)
        Public ReadOnly Property Patterns As New SortedList(Of String, MarkerPattern)

        ''' <summary>
        ''' SubjectType is assigned before the Load calls because each of them reads it.
        ''' LoadConstructElements is an overridable call made from this base constructor, so it runs
        ''' before the subclass's own field initialisers and constructor body.
        ''' </summary>
        Public Sub New(SubjectType As SubjectTypes, EnumTypeForConstants As Type)
            Me.SubjectType = SubjectType

            LoadConstructElements()
            LoadConstants(EnumTypeForConstants)
            LoadVariables()
            LoadPatterns()
        End Sub

        Public MustOverride Sub LoadConstructElements()


        ''' <summary>
        ''' ReInit calls this only when the caller passes no constant texts. SetConstantText is the
        ''' protected route an implementation has to write a constant's text.
        ''' </summary>
        Public MustOverride Sub FillConstantsBySubjectIDs(SubjectID As Integer, SubSubjectID As Integer)


        ''' <summary>
        ''' A non-empty Constants list replaces the subclass lookup entirely, while Nothing or an
        ''' empty list falls back to FillConstantsBySubjectIDs. Variables are refilled from the
        ''' stored texts of SubjectID in both cases.
        ''' </summary>
        Public Sub ReInit(SubjectID As Integer, SubSubjectID As Integer, Constants As SortedList(Of MarkerIDs, String))
            If Not Constants Is Nothing AndAlso Constants.Count > 0 Then
                FillConstantsByConstants(Constants)
            Else
                FillConstantsBySubjectIDs(SubjectID, SubSubjectID)
            End If
            FillVariablesBySubject(SubjectID)
        End Sub

        ''' <summary>
        ''' Duplicate IDs are skipped rather than raising, unlike the Add calls on the other three
        ''' lists.
        ''' </summary>
        Public Sub AddConstructElement(ConstructElement As MarkerConstructElement)
            If Not ConstructElements.ContainsKey(ConstructElement.ID) Then
                ConstructElements.Add(ConstructElement.ID, ConstructElement)
            End If
        End Sub

        Public Sub LoadConstants(EnumType As Type)
            Try
                ' Each value of EnumType is cast to MarkerIDs, so the enum passed in must use
                ' values that MarkerIDs accepts. Each value yields one constant with Text input
                ' type and no text yet. Any exception, such as a duplicate key, ends the loop
                ' without logging and keeps the constants added so far.
                For Each ConstantID In System.Enum.GetValues(EnumType)
                    Dim MarkerID As MarkerIDs = CType(ConstantID, MarkerIDs)
                    Dim MarkerIDString As String = MarkerID.ToString()
                    Dim Constant = New MarkerConstant(Me.SubjectType, MarkerInputTypes.Text, MarkerID)
                    Constants.Add(Constant.Key, Constant)
                Next
            Catch ex As Exception

            End Try
        End Sub

        Public Sub LoadVariables()
            Try
                Using cmd As New SQLCommand()
                    ' Only rows that are not archived are loaded, so a variable passed to
                    ' ArchivateVariable is absent after the next construction.
                    cmd.CommandText = " 
	SELECT		ID, 
				Name, 
				InputType 
	FROM		GLOBAL_Notifications_Variables		with (nolock) 
	WHERE		SubjectType = " & CInt(SubjectType) & " 
			AND Archived = 0 "
                    Do While cmd.Read()
                        Dim Variable As New MarkerVariable(Me.SubjectType, cmd.Reader("InputType", -1), cmd.Reader("ID", -1), cmd.Reader("Name", ""))

                        ' Add raises on a duplicate Key. The Catch below then logs it, and the
                        ' rows after it are not loaded.
                        Variables.Add(Variable.Key, Variable)
                    Loop
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod())
            End Try
        End Sub

        Public Sub LoadPatterns()
            Try
                Using cmd As New SQLCommand()
                    ' Mirrors LoadVariables and additionally reads each pattern's Text, which is
                    ' the replacement CompleteText inserts for the pattern's key.
                    cmd.CommandText = " 
	SELECT		ID, 
				Name, 
				Text, 
				InputType 
	FROM		GLOBAL_Notifications_Patterns		with (nolock) 
	WHERE		SubjectType = " & CInt(SubjectType) & " 
			AND Archived = 0 "
                    Do While cmd.Read()
                        Dim Pattern As New MarkerPattern(Me.SubjectType, cmd.Reader("InputType", -1), cmd.Reader("ID", -1), cmd.Reader("Name", ""), cmd.Reader("Text", ""))

                        Patterns.Add(Pattern.Key, Pattern)
                    Loop
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>
        ''' Each entry goes through SetText, which ignores IDs that have no constant in this
        ''' subject, so a list may carry extra entries without harm.
        ''' </summary>
        Public Sub FillConstantsByConstants(Constants As SortedList(Of MarkerIDs, String))
            Try
                For Each Constant In Constants
                    SetConstantText(Constant.Key, Constant.Value)
                Next
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod())
            End Try
        End Sub

        Public Sub FillVariablesBySubject(SubjectID As Integer)
            ' For SubjectID <= 0 nothing is read. Variables with no stored row for this subject
            ' are left with empty text.
            If SubjectID > 0 Then
                ' Clearing first keeps text read for a subject loaded earlier from carrying over
                ' to this one.
                For Each Variable In Variables.Values
                    Variable.Text = ""
                Next
                Try
                    Using cmd As New SQLCommand()
                        cmd.CommandText = " 
	SELECT		VariableID, 
				Text 
	FROM		GLOBAL_Notifications_VariableTexts		with (nolock) 
	WHERE		SubjectType = " & CInt(SubjectType) & " 
			AND SubjectID = " & SubjectID & " 
	 "
                        Do While cmd.Read()
                            ' Rows whose VariableID has no variable in the current list are
                            ' ignored by SetText.
                            SetVariableText(cmd.Reader("VariableID", -1), cmd.Reader("Text", ""))
                        Loop
                    End Using

                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod())
                End Try
            End If
        End Sub

        Public Sub StoreVariablesToSubject(SubjectID As Integer)
            If SubjectID > 0 Then
                Try
                    Using cmd As New SQLCommand()
                        cmd.CommandText = ""
                        For Each Variable In Variables.Values
                            cmd.CommandText &= " 
	IF EXISTS( SELECT * FROM GLOBAL_Notifications_VariableTexts with (nolock) WHERE SubjectType = " & CInt(Me.SubjectType) & " AND SubjectID = " & SubjectID & " AND VariableID = " & CInt(Variable.MarkerID) & " ) 
		BEGIN 
			UPDATE		GLOBAL_Notifications_VariableTexts 
			SET			Text = @Text" & CInt(Variable.MarkerID) & " 
			WHERE		SubjectType = " & CInt(Me.SubjectType) & " 
					AND SubjectID = " & SubjectID & " 
					AND VariableID = " & CInt(Variable.MarkerID) & " 
		END 
	ELSE 
		BEGIN 
			INSERT INTO	GLOBAL_Notifications_VariableTexts 
						(SubjectType, SubjectID, VariableID, Text) 
			VALUES		(" & CInt(Me.SubjectType) & ", " & SubjectID & ", " & CInt(Variable.MarkerID) & ", @Text" & CInt(Variable.MarkerID) & ") 
		END 
	 "
                            ' The parameter name must match the one written into the block above,
                            ' otherwise the batch refers to an undeclared parameter.
                            cmd.AddParameter("@Text" & CInt(Variable.MarkerID), SqlDbType.NVarChar, Variable.Text)
                        Next

                        cmd.ExecuteNonQuery()
                    End Using

                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod())
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Inserts a definition row named "No name" with Text input type. OUTPUT Inserted.ID
        ''' returns the new row ID, and that ID becomes the new marker's ID and part of its key. On
        ''' any failure the exception is logged and Nothing is returned, so callers must check the
        ''' result.
        ''' </summary>
        Public Function AddVariable() As MarkerVariable
            Try
                Using cmd As New SQLCommand()
                    Dim VariableName As String = "No name"
                    cmd.CommandText = " 
	INSERT INTO		GLOBAL_Notifications_Variables 
					(SubjectType, Name, InputType) 
	OUTPUT			Inserted.ID 
	VALUES			(" & CInt(Me.SubjectType) & ", @Name, " & CInt(MarkerInputTypes.Text) & ") 
	 "
                    cmd.AddParameter("@Name", SqlDbType.NVarChar, VariableName)
                    Dim VariableInsertedID As Integer = cmd.ScalarInt32(-1)

                    Dim Variable As New MarkerVariable(Me.SubjectType, MarkerInputTypes.Text, VariableInsertedID, VariableName)
                    Variables.Add(Variable.Key, Variable)
                    Return Variable
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod())
                Return Nothing
            End Try
        End Function

        Public Sub StoreVariable(Variable As MarkerVariable)
            ' Stores just this one variable's definition. The parameterless overload below stores
            ' all of them.
            StoreVariables(New List(Of MarkerVariable) From {Variable})
        End Sub

        Public Sub StoreVariable()
            StoreVariables(Variables.Values.ToList())
        End Sub

        Public Sub StoreVariables(Variables As List(Of MarkerVariable))
            Try
                Using cmd As New SQLCommand()
                    cmd.CommandText = ""
                    For Each Variable In Variables
                        cmd.CommandText &= " 
	IF EXISTS( SELECT * FROM GLOBAL_Notifications_Variables with (nolock) WHERE ID = " & CInt(Variable.MarkerID) & " ) 
		BEGIN 
			UPDATE		GLOBAL_Notifications_Variables 
			SET			Name = @Name" & CInt(Variable.MarkerID) & ", 
						InputType = " & CInt(Variable.MarkerInputType) & " 
			WHERE		ID = " & CInt(Variable.MarkerID) & " 
		END 
	ELSE 
		BEGIN 
			INSERT INTO	GLOBAL_Notifications_Variables 
						(SubjectType, Name, InputType) 
			VALUES		(" & CInt(Me.SubjectType) & ", @Name" & CInt(Variable.MarkerID) & ", " & CInt(Variable.MarkerInputType) & ") 
		END 
	 "
                        cmd.AddParameter("@Name" & CInt(Variable.MarkerID), SqlDbType.NVarChar, Variable.Name)
                    Next

                    cmd.ExecuteNonQuery()

                    For Each Variable In Variables
                        ' Each variable passed in must already be in Variables under its Key.
                        ' Otherwise this lookup throws after the database write has already gone
                        ' through, and the exception is only logged.
                        Me.Variables(Variable.Key).Name = Variable.Name
                        Me.Variables(Variable.Key).MarkerInputType = Variable.MarkerInputType
                    Next
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>
        ''' Marks the definition archived rather than removing it, so LoadVariables stops returning
        ''' it. Its stored per-subject texts are not touched here. The list entry is removed only if
        ''' the update did not throw.
        ''' </summary>
        Public Sub ArchivateVariable(Variable As MarkerVariable)
            Try
                Using cmd As New SQLCommand()
                    cmd.CommandText = " 
	UPDATE		GLOBAL_Notifications_Variables 
	SET			Archived = 1 
	WHERE		ID = " & CInt(Variable.MarkerID) & " 
	 "
                    cmd.ExecuteNonQuery()
                    Variables.Remove(Variable.Key)
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>
        ''' Removes the definition row itself. Rows in GLOBAL_Notifications_VariableTexts are not
        ''' touched by this statement.
        ''' </summary>
        Public Sub DeleteVariable(Variable As MarkerVariable)
            Try
                Using cmd As New SQLCommand()
                    cmd.CommandText = " 
	DELETE FROM	GLOBAL_Notifications_Variables 
	WHERE		ID = " & CInt(Variable.MarkerID) & " 
	 "
                    cmd.ExecuteNonQuery()
                    Variables.Remove(Variable.Key)
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>
        ''' Same flow as AddVariable. The inserted row sets no Text column, while the in-memory
        ''' pattern starts with an empty text.
        ''' </summary>
        Public Function AddPattern() As MarkerPattern
            Try
                Using cmd As New SQLCommand()
                    Dim PatternName As String = "No name"
                    cmd.CommandText = " 
	INSERT INTO		GLOBAL_Notifications_Patterns 
					(SubjectType, Name, InputType) 
	OUTPUT			Inserted.ID 
	VALUES			(" & CInt(Me.SubjectType) & ", @Name, " & CInt(MarkerInputTypes.Text) & ") 
	 "
                    cmd.AddParameter("@Name", SqlDbType.NVarChar, PatternName)
                    Dim PatternInsertedID As Integer = cmd.ScalarInt32(-1)

                    Dim Pattern As New MarkerPattern(Me.SubjectType, MarkerInputTypes.Text, PatternInsertedID, PatternName, "")
                    Patterns.Add(Pattern.Key, Pattern)
                    Return Pattern
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod())
                Return Nothing
            End Try
        End Function

        Public Sub StorePattern(Pattern As MarkerPattern)
            StorePatterns(New List(Of MarkerPattern) From {Pattern})
        End Sub

        Public Sub StorePatterns()
            StorePatterns(Patterns.Values.ToList())
        End Sub

        Public Sub StorePatterns(Patterns As List(Of MarkerPattern))
            Try
                Using cmd As New SQLCommand()
                    cmd.CommandText = ""
                    For Each Pattern In Patterns
                        cmd.CommandText &= " 
	IF EXISTS( SELECT * FROM GLOBAL_Notifications_Patterns with (nolock) WHERE ID = " & CInt(Pattern.MarkerID) & " ) 
		BEGIN 
			UPDATE		GLOBAL_Notifications_Patterns 
			SET			Name = @Name" & CInt(Pattern.MarkerID) & ", 
						Text = @Text" & CInt(Pattern.MarkerID) & ", 
						InputType = " & CInt(Pattern.MarkerInputType) & " 
			WHERE		ID = " & CInt(Pattern.MarkerID) & " 
		END 
	ELSE 
		BEGIN 
			INSERT INTO	GLOBAL_Notifications_Patterns 
						(SubjectType, Name, Text, InputType) 
			VALUES		(" & CInt(Me.SubjectType) & ", @Name" & CInt(Pattern.MarkerID) & ", @Text" & CInt(Pattern.MarkerID) & ", " & CInt(Pattern.MarkerInputType) & ") 
		END 
	 "
                        cmd.AddParameter("@Name" & CInt(Pattern.MarkerID), SqlDbType.NVarChar, Pattern.Name)
                        cmd.AddParameter("@Text" & CInt(Pattern.MarkerID), SqlDbType.NVarChar, Pattern.Text)
                    Next

                    cmd.ExecuteNonQuery()

                    For Each Pattern In Patterns
                        Me.Patterns(Pattern.Key).Name = Pattern.Name
                        Me.Patterns(Pattern.Key).Text = Pattern.Text
                        Me.Patterns(Pattern.Key).MarkerInputType = Pattern.MarkerInputType
                    Next
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>
        ''' Archived patterns are skipped by LoadPatterns from then on. The in-memory entry is
        ''' dropped only after the update succeeds.
        ''' </summary>
        Public Sub ArchivatePattern(Pattern As MarkerPattern)
            Try
                Using cmd As New SQLCommand()
                    cmd.CommandText = " 
	UPDATE		GLOBAL_Notifications_Patterns 
	SET			Archived = 1 
	WHERE		ID = " & CInt(Pattern.MarkerID) & " 
	 "
                    cmd.ExecuteNonQuery()
                    Patterns.Remove(Pattern.Key)
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>
        ''' Deletes the definition row outright and then drops the in-memory entry.
        ''' </summary>
        Public Sub DeletePattern(Pattern As MarkerPattern)
            Try
                Using cmd As New SQLCommand()
                    cmd.CommandText = " 
	DELETE FROM GLOBAL_Notifications_Patterns 
	WHERE		ID = " & CInt(Pattern.MarkerID) & " 
	 "
                    cmd.ExecuteNonQuery()
                    Patterns.Remove(Pattern.Key)
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>
        ''' Gives subclasses write access to a constant's text, addressed by MarkerID rather than by
        ''' key.
        ''' </summary>
        Protected Sub SetConstantText(MarkerID As MarkerIDs, Text As String)
            SetText(MarkerTypes.Constant, MarkerID, Text)
        End Sub

        Protected Sub SetVariableText(MarkerID As MarkerIDs, Text As String)
            SetText(MarkerTypes.Variable, MarkerID, Text)
        End Sub

        ''' <summary>
        ''' Rebuilds the key from subject type, marker type and ID, so the lookup finds a marker
        ''' only if MakeKey yields the same string it is stored under. A MarkerID with no matching
        ''' marker is ignored.
        ''' </summary>
        Private Sub SetText(MarkerType As MarkerTypes, MarkerID As MarkerIDs, Text As String)
            Try
                Dim MarkerKey = MarkerBase.MakeKey(Me.SubjectType, MarkerType, MarkerID)

                If MarkerType = MarkerTypes.Constant AndAlso Constants.ContainsKey(MarkerKey) Then
                    Constants(MarkerKey).Text = Text
                End If

                If MarkerType = MarkerTypes.Variable AndAlso Variables.ContainsKey(MarkerKey) Then
                    Variables(MarkerKey).Text = Text
                End If
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>
        ''' CompleteText calls this three times, once before each replacement stage, so from the
        ''' second call on it receives its own earlier output.
        ''' </summary>
        Public MustOverride Function CompleteTextConstructElements(Text As String) As String


        Public Function CompleteText(Text As String) As String
            ' With -1 for both IDs, ReInit is skipped and the texts already held are used.
            Return CompleteText(Text, -1, -1)
        End Function
        ''' <summary>
        ''' A positive SubjectID reloads texts through ReInit with no constant list, which means
        ''' constants come from FillConstantsBySubjectIDs. Replacement runs patterns, then
        ''' variables, then constants, so a pattern text may contain variable and constant keys that
        ''' later stages resolve. The reverse does not hold: a pattern key that first appears inside
        ''' a constant's text stays in the result.
        ''' </summary>
        Public Function CompleteText(Text As String, SubjectID As Integer, SubSubjectID As Integer) As String
            Try
                If SubjectID > 0 Then
                    ReInit(SubjectID, SubSubjectID, Nothing)
                End If

                Text = CompleteTextConstructElements(Text)

                Dim Replaced As Boolean = False
                ' Each pass repeats until no key is found, so nested markers resolve. If pattern
                ' A's text contains B's key, the first round inserts B's key and the next round
                ' replaces it. A text that contains its own key, or two texts that contain each
                ' other, stop after one round more than there are patterns.
                Dim PatternRounds As Integer = 0
                Do
                    Replaced = False
                    For Each Pattern In Patterns
                        If Text.Contains(Pattern.Key) Then
                            Text = Text.Replace(Pattern.Key, Pattern.Value.Text)
                            Replaced = True
                        End If
                    Next
                    PatternRounds += 1
                Loop While Replaced AndAlso PatternRounds <= Patterns.Count

                Text = CompleteTextConstructElements(Text)

                ' Repeats until a whole round finds no variable key, so a variable text that holds
                ' another variable's key is also resolved.
                Do
                    Replaced = False
                    For Each Variable In Variables
                        If Text.Contains(Variable.Key) Then
                            Text = Text.Replace(Variable.Key, Variable.Value.Text)
                            Replaced = True
                        End If
                    Next
                Loop While Replaced

                Text = CompleteTextConstructElements(Text)

                ' Same repetition for constants. This is the last stage, so keys that constant
                ' texts bring in for other marker kinds are not replaced.
                Do
                    Replaced = False
                    For Each Constant In Constants
                        If Text.Contains(Constant.Key) Then
                            Text = Text.Replace(Constant.Key, Constant.Value.Text)
                            Replaced = True
                        End If
                    Next
                Loop While Replaced

                Return Text
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod())
                ' Text has been reassigned after each stage, so on failure the caller gets
                ' whatever had been replaced up to that point.
                Return Text
            End Try
        End Function


#Region "IDisposable Support"
        Private disposedValue As Boolean ' Pour détecter les appels redondants

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' The flag makes a second Dispose call do nothing.
            If Not Me.disposedValue Then

                If Not ConstructElements Is Nothing Then
                    ' Construct elements are disposed individually before the list is cleared.
                    ' Constants are only cleared.
                    For Each ConstructElement In ConstructElements.Values
                        ConstructElement.Dispose()
                    Next
                    ConstructElements.Clear()
                End If

                If Not Constants Is Nothing Then
                    Constants.Clear()
                End If
            End If
            ' Set on every call, including calls after the first.
            Me.disposedValue = True
        End Sub

        ' Ce code est ajouté par Visual Basic pour permettre à l'appelant de disposer correctement un objet.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Ne changez pas ce code. Placez le code de nettoyage dans Dispose (disposing As Boolean) ci-dessus.
            Dispose(True)
        End Sub
#End Region

    End Class

End Namespace
