' Walks the public enums in matching loaded assemblies and, for each member carrying a
' DescriptionAttribute, passes its description to Translator.TranslateObject under the
' ENUMERATIONS group. It also counts the members it visits. CheckEnums is the only public entry
' point: it gathers enums with GetEnums and hands each one to CheckEnum. CheckEnum sends every
' value through CheckEnumItem in the current session language. Because CheckEnum rethrows, any
' exception from the scan or from a single enum is logged in CheckEnums and ends the whole pass.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Ixleza.ERP.Culture

Namespace Culture.Translation
    Public Class TextsController
        Implements IDisposable

        Private iCheckedItems As Integer = 0
        ''' <summary>
        ''' Counts members that have a DescriptionAttribute, including those with an empty
        ''' description. It is never reset, so it keeps growing over repeated CheckEnums calls on
        ''' one instance.
        ''' </summary>
        Public ReadOnly Property CheckedItems() As Integer
            Get
                Return iCheckedItems
            End Get
        End Property
        Private _CheckedItems As Integer = 0

        Public Sub CheckEnums()
            Try
                Dim Enums As List(Of System.Type) = GetEnums()
                For Each _Enumerator As System.Type In Enums
                    CheckEnum(_Enumerator)
                Next
            Catch ex As Exception
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        Private Sub CheckEnum(ByVal T As System.Type)
            Try
                If T.IsEnum Then
                    Dim EnumValues As System.Array = [Enum].GetValues(T)
                    Dim Translated As New List(Of String)
                    For Each _EnumValue As Object In EnumValues
                        CheckEnumItem(_EnumValue)
                    Next
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Private Sub CheckEnumItem(ByVal EnumConstant As [Enum])
            CheckEnumItem(EnumConstant, Session.Info.Language)
        End Sub

        Private Sub CheckEnumItem(ByVal EnumConstant As [Enum], ByVal Lang As Ixleza.ElvaLia.Culture.Languages)
            ' Looks up the field by the value's name. A value matching no single member, such as a
            ' combination of flags, gives a number or comma list here, finds no field and is
            ' skipped.
            Dim fi As System.Reflection.FieldInfo = EnumConstant.[GetType]().GetField(EnumConstant.ToString())
            If fi IsNot Nothing Then
                Dim attributes() As DescriptionAttribute = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), Global.System.ComponentModel.DescriptionAttribute())
                If attributes.Length > 0 Then
                    iCheckedItems += 1
                    If attributes(0).Description.Length > 0 Then
                        ' The key joins the enum type's simple name and the member name, e.g.
                        ' member Open of enum Status gives "Status.Open"; the description text is
                        ' passed along with it.
                        Translator.TranslateObject("ENUMERATIONS", fi.FieldType.Name.ToString & "." & EnumConstant.ToString, attributes(0).Description, Lang)
                    End If
                End If
            End If
        End Sub

        Private Function GetEnums() As List(Of System.Type)
            Dim Enums As New List(Of System.Type)
            Dim CL As System.Reflection.Assembly
            ' Scans only assemblies already loaded into the current AppDomain, so enums in
            ' assemblies not yet loaded are missed.
            For Each _CL As System.Reflection.Assembly In System.AppDomain.CurrentDomain.GetAssemblies
                CL = _CL
                Dim AName As System.Reflection.AssemblyName = CL.GetName
                ' The name match is case-insensitive through ToLower, and either substring is
                ' enough to qualify.
                If (AName.Name.ToLower.Contains("ixleza") Or AName.Name.ToLower.Contains("core.ui.controls")) Then
                    Dim Types() As System.Type = CL.GetTypes
                    For Each _Type As System.Type In Types
                        ' Type.IsPublic is False for nested types, so only top-level public enums
                        ' are collected.
                        If _Type.IsEnum And _Type.IsPublic Then
                            Enums.Add(_Type)
                        End If
                    Next
                End If
            Next
            Return Enums
        End Function

#Region " IDisposable Support "
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' No cleanup runs besides setting the flag, so repeated Dispose calls do nothing
            ' further.
            If Not Me.disposedValue Then
                Me.disposedValue = True
            End If
        End Sub

#Region " IDisposable Support "
        ' Do not change or add Overridable to these methods.
        ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region
#End Region
    End Class

End Namespace
