' Describes one construct element for the notification designer: an element id, how its marker is
' inserted, and a prefix and postfix that wrap the id in its key. Key and display text are derived
' afresh on each read. Dispose empties the prefix and postfix, which changes the key from then on.
Imports System
Imports Ixleza.ERP.Culture

Namespace Notifier.Designer
    Public Class MarkerConstructElement : Implements IDisposable
        ''' <summary>
        ''' The -1 starting id is replaced by the constructor argument.
        ''' </summary>
        Private _ID As ConstructElementIDs = -1
        Private _MarkerInsertType As MarkerInsertTypes = MarkerInsertTypes.Directly
        Private _KeyPrefix As String = ""
        Private _KeyPostfix As String = ""

        Public ReadOnly Property ID As ConstructElementIDs
            Get
                Return _ID
            End Get
        End Property
        Public ReadOnly Property MarkerInsertType As MarkerInsertTypes
            Get
                Return _MarkerInsertType
            End Get
        End Property
        Public ReadOnly Property KeyPrefix As String
            Get
                Return _KeyPrefix
            End Get
        End Property
        Public ReadOnly Property KeyPostfix As String
            Get
                Return _KeyPostfix
            End Get
        End Property
        Public ReadOnly Property Key As String
            Get
                Return MakeKey(ID, KeyPrefix, KeyPostfix)
            End Get
        End Property

        Public Sub New(
                ByVal ID As ConstructElementIDs,
                ByVal MarkerInsertType As MarkerInsertTypes,
                ByVal KeyPrefix As String,
                ByVal KeyPostfix As String
            )
            Me._ID = ID
            Me._MarkerInsertType = MarkerInsertType
            Me._KeyPrefix = KeyPrefix
            Me._KeyPostfix = KeyPostfix
        End Sub
        Public Overrides Function ToString() As String
            ' Appending an empty string turns a Nothing translation into an empty string.
            Return Translation.Translator.EnumItem(ID) & ""
        End Function

        Public Shared Function MakeKey(
                ByVal ID As ConstructElementIDs,
                ByVal Prefix As String,
                ByVal Postfix As String
            ) As String
            ' Prefix "<", id member A and postfix ">" give <{A}>; under &, a Nothing prefix or
            ' postfix behaves like an empty one.
            Return Prefix & "{" & ID.ToString & "}" & Postfix
        End Function

        Private disposedValue As Boolean ' To detect redundant calls
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                ' After disposal, Key shrinks to just {ID} because both wrapping strings are
                ' emptied.
                Me._KeyPrefix = String.Empty
                Me._KeyPostfix = String.Empty
            End If
            Me.disposedValue = True
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
        End Sub

    End Class
End Namespace
